using System.ComponentModel;
using Dormebex.TypeConverters.FertCatalog;

namespace Dormebex.FertigteileGUI.Input_Einbauteil
{
   /// <summary>
   /// Built-in part input slot 4: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr4 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr4";

      public Input_Einbauteil_Nr4(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
         : base(uiEinbauteilDatei, uiEinbauteilEintrag)
      {
         if (m_htEintrag.ContainsKey(m_strConverter))
            m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
         else
            m_htEintrag.Add(m_strConverter, m_uiEinbauteilDatei);
      }

      [TypeConverter(typeof(Converter_EinbauteileDatei))]
      public override uint Datei
      {
         get { return m_uiEinbauteilDatei; }
         set
         {
            m_uiEinbauteilDatei = value;
            m_uiEinbauteilEintrag = m_uiEinbauteilDatei == 0 ? 0u : 1u;
            if (m_htEintrag.ContainsKey(m_strConverter))
               m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
            if (Itemchanged != null)
               Itemchanged();
         }
      }

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr4))]
      public override uint Eintrag
      {
         get { return m_uiEinbauteilEintrag; }
         set
         {
            m_uiEinbauteilEintrag = value;
            if (Itemchanged != null)
               Itemchanged();
         }
      }

      public void RemoveHashTab()
      {
         m_htEintrag.Clear();
      }
   }

   /// <summary>
   /// Built-in part input slot 5: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr5 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr5";

      public Input_Einbauteil_Nr5(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
         : base(uiEinbauteilDatei, uiEinbauteilEintrag)
      {
         if (m_htEintrag.ContainsKey(m_strConverter))
            m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
         else
            m_htEintrag.Add(m_strConverter, m_uiEinbauteilDatei);
      }

      [TypeConverter(typeof(Converter_EinbauteileDatei))]
      public override uint Datei
      {
         get { return m_uiEinbauteilDatei; }
         set
         {
            m_uiEinbauteilDatei = value;
            m_uiEinbauteilEintrag = m_uiEinbauteilDatei == 0 ? 0u : 1u;
            if (m_htEintrag.ContainsKey(m_strConverter))
               m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
            if (Itemchanged != null)
               Itemchanged();
         }
      }

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr5))]
      public override uint Eintrag
      {
         get { return m_uiEinbauteilEintrag; }
         set
         {
            m_uiEinbauteilEintrag = value;
            if (Itemchanged != null)
               Itemchanged();
         }
      }

      public void RemoveHashTab()
      {
         m_htEintrag.Clear();
      }
   }

   /// <summary>
   /// Built-in part input slot 6: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr6 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr6";

      public Input_Einbauteil_Nr6(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
         : base(uiEinbauteilDatei, uiEinbauteilEintrag)
      {
         if (m_htEintrag.ContainsKey(m_strConverter))
            m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
         else
            m_htEintrag.Add(m_strConverter, m_uiEinbauteilDatei);
      }

      [TypeConverter(typeof(Converter_EinbauteileDatei))]
      public override uint Datei
      {
         get { return m_uiEinbauteilDatei; }
         set
         {
            m_uiEinbauteilDatei = value;
            m_uiEinbauteilEintrag = m_uiEinbauteilDatei == 0 ? 0u : 1u;
            if (m_htEintrag.ContainsKey(m_strConverter))
               m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
            if (Itemchanged != null)
               Itemchanged();
         }
      }

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr6))]
      public override uint Eintrag
      {
         get { return m_uiEinbauteilEintrag; }
         set
         {
            m_uiEinbauteilEintrag = value;
            if (Itemchanged != null)
               Itemchanged();
         }
      }

      public void RemoveHashTab()
      {
         m_htEintrag.Clear();
      }
   }

   /// <summary>
   /// Built-in part input slot 7: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr7 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr7";

      public Input_Einbauteil_Nr7(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
         : base(uiEinbauteilDatei, uiEinbauteilEintrag)
      {
         if (m_htEintrag.ContainsKey(m_strConverter))
            m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
         else
            m_htEintrag.Add(m_strConverter, m_uiEinbauteilDatei);
      }

      [TypeConverter(typeof(Converter_EinbauteileDatei))]
      public override uint Datei
      {
         get { return m_uiEinbauteilDatei; }
         set
         {
            m_uiEinbauteilDatei = value;
            m_uiEinbauteilEintrag = m_uiEinbauteilDatei == 0 ? 0u : 1u;
            if (m_htEintrag.ContainsKey(m_strConverter))
               m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
            if (Itemchanged != null)
               Itemchanged();
         }
      }

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr7))]
      public override uint Eintrag
      {
         get { return m_uiEinbauteilEintrag; }
         set
         {
            m_uiEinbauteilEintrag = value;
            if (Itemchanged != null)
               Itemchanged();
         }
      }

      public void RemoveHashTab()
      {
         m_htEintrag.Clear();
      }
   }

   /// <summary>
   /// Built-in part input slot 8: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr8 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr8";

      public Input_Einbauteil_Nr8(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
         : base(uiEinbauteilDatei, uiEinbauteilEintrag)
      {
         if (m_htEintrag.ContainsKey(m_strConverter))
            m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
         else
            m_htEintrag.Add(m_strConverter, m_uiEinbauteilDatei);
      }

      [TypeConverter(typeof(Converter_EinbauteileDatei))]
      public override uint Datei
      {
         get { return m_uiEinbauteilDatei; }
         set
         {
            m_uiEinbauteilDatei = value;
            m_uiEinbauteilEintrag = m_uiEinbauteilDatei == 0 ? 0u : 1u;
            if (m_htEintrag.ContainsKey(m_strConverter))
               m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
            if (Itemchanged != null)
               Itemchanged();
         }
      }

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr8))]
      public override uint Eintrag
      {
         get { return m_uiEinbauteilEintrag; }
         set
         {
            m_uiEinbauteilEintrag = value;
            if (Itemchanged != null)
               Itemchanged();
         }
      }

      public void RemoveHashTab()
      {
         m_htEintrag.Clear();
      }
   }

}
