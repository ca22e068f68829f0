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

   /// <summary>
   /// Built-in part input slot 9: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr9 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr9";

      public Input_Einbauteil_Nr9(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr9))]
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
   /// Built-in part input slot 10: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr10 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr10";

      public Input_Einbauteil_Nr10(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr10))]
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
   /// Built-in part input slot 11: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr11 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr11";

      public Input_Einbauteil_Nr11(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr11))]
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
   /// Built-in part input slot 12: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr12 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr12";

      public Input_Einbauteil_Nr12(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr12))]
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
   /// Built-in part input slot 13: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr13 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr13";

      public Input_Einbauteil_Nr13(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr13))]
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
   /// Built-in part input slot 14: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr14 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr14";

      public Input_Einbauteil_Nr14(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr14))]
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
   /// Built-in part input slot 15: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr15 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr15";

      public Input_Einbauteil_Nr15(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr15))]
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
   /// Built-in part input slot 16: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr16 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr16";

      public Input_Einbauteil_Nr16(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr16))]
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
   /// Built-in part input slot 17: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr17 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr17";

      public Input_Einbauteil_Nr17(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr17))]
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
   /// Built-in part input slot 18: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr18 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr18";

      public Input_Einbauteil_Nr18(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr18))]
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
   /// Built-in part input slot 19: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr19 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr19";

      public Input_Einbauteil_Nr19(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr19))]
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
   /// Built-in part input slot 20: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr20 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr20";

      public Input_Einbauteil_Nr20(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr20))]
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
   /// Built-in part input slot 21: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr21 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr21";

      public Input_Einbauteil_Nr21(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr21))]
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
   /// Built-in part input slot 22: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr22 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr22";

      public Input_Einbauteil_Nr22(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr22))]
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
   /// Built-in part input slot 23: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr23 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr23";

      public Input_Einbauteil_Nr23(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr23))]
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
   /// Built-in part input slot 24: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr24 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr24";

      public Input_Einbauteil_Nr24(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr24))]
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
   /// Built-in part input slot 25: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr25 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr25";

      public Input_Einbauteil_Nr25(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr25))]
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
   /// Built-in part input slot 26: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr26 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr26";

      public Input_Einbauteil_Nr26(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr26))]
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
   /// Built-in part input slot 27: file and entry, the entry list of its own converter.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr27 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr27";

      public Input_Einbauteil_Nr27(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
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

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr27))]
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
