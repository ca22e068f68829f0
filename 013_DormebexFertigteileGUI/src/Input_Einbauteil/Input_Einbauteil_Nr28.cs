/*
 * Keeps a file number (Datei) and an entry number (Eintrag) for display in a property grid, and
 * copies the file number into the inherited table m_htEintrag under the key naming the Nr28 entry
 * converter. Each property setter raises Itemchanged. Setting Datei also resets Eintrag.
 */
using System.ComponentModel;
using Dormebex.TypeConverters.FertCatalog;

namespace Dormebex.FertigteileGUI.Input_Einbauteil
{
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Einbauteil_Nr28 : Input_Einbauteil
   {
      public delegate void OnItemchanged();
      public event OnItemchanged Itemchanged;
      /// <summary>
      /// Key under which the file number is kept in m_htEintrag; it names the same converter that
      /// the Eintrag property uses.
      /// </summary>
      private string m_strConverter = "Converter_EinbauteileEintrag_Nr28";

      public Input_Einbauteil_Nr28(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
         : base(uiEinbauteilDatei, uiEinbauteilEintrag)
      {
         // The key may already be in the table, so it is overwritten there instead of being added
         // again.
         if (m_htEintrag.ContainsKey(m_strConverter))
         {
            m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
         }
         else
         {
            m_htEintrag.Add(m_strConverter, m_uiEinbauteilDatei);
         }
      }

      ~Input_Einbauteil_Nr28()
      {
      }

      [TypeConverter(typeof(Converter_EinbauteileDatei))]
      public override uint Datei
      {
         get { return m_uiEinbauteilDatei; }
         set
         {
            m_uiEinbauteilDatei = value;
            // A new file resets the entry: 0 clears it to 0, and any other value, such as 5,
            // selects entry 1.
            if (this.m_uiEinbauteilDatei == 0)
            {
               m_uiEinbauteilEintrag = 0;
            }
            else
            {
               m_uiEinbauteilEintrag = 1;
            }
            // The table is only updated while the key exists, so after RemoveHashTab the file
            // number is no longer mirrored.
            if (m_htEintrag.ContainsKey(m_strConverter))
            {
               m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
            }
            if (Itemchanged != null)
            {
               Itemchanged();
            }
         }
      }
        
      [TypeConverter(typeof(Converter_EinbauteileEintrag_Nr28))]
      public override uint Eintrag
      {
         get { return m_uiEinbauteilEintrag; }
         set
         {
            m_uiEinbauteilEintrag = value;
            if (Itemchanged != null)
            {
               Itemchanged();
            }
         }
      }

      /// <summary>
      /// Clears the whole inherited table, not only the Nr28 key.
      /// </summary>
      public void RemoveHashTab()
      {
         m_htEintrag.Clear();
      }
   }
}
