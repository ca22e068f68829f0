using System.ComponentModel;
using Dormebex.TypeConverters.FertCatalog;

namespace Dormebex.FertigteileGUI.Input_Einbauteil
{
   /// <summary>
   /// Entry list of the built-in parts of the file an Input_Fixture last named.
   /// </summary>
   public class Converter_EinbauteileEintrag_Fixture : Converter_EinbauteileEintrag
   {
      public Converter_EinbauteileEintrag_Fixture()
      {
         Refresh((uint)Input_Einbauteil.m_htEintrag["Converter_EinbauteileEintrag_Fixture"]);
      }
   }

   /// <summary>
   /// A built-in part (fixture) chosen from the precast catalogue: file and entry.
   /// </summary>
   [TypeConverter(typeof(Input_EinbauteilConverter))]
   public class Input_Fixture : Input_Einbauteil
   {
      private string m_strConverter = "Converter_EinbauteileEintrag_Fixture";

      public Input_Fixture()
         : this(0, 0)
      {
      }

      public Input_Fixture(uint uiEinbauteilDatei, uint uiEinbauteilEintrag)
         : base(uiEinbauteilDatei, uiEinbauteilEintrag)
      {
         m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
      }

      [TypeConverter(typeof(Converter_EinbauteileDatei))]
      public override uint Datei
      {
         get { return m_uiEinbauteilDatei; }
         set
         {
            m_uiEinbauteilDatei = value;
            // An entry belongs to one file: file 0 gives entry 0, any other file entry 1.
            m_uiEinbauteilEintrag = m_uiEinbauteilDatei == 0 ? 0u : 1u;
            m_htEintrag[m_strConverter] = m_uiEinbauteilDatei;
         }
      }

      [TypeConverter(typeof(Converter_EinbauteileEintrag_Fixture))]
      public override uint Eintrag
      {
         get { return m_uiEinbauteilEintrag; }
         set { m_uiEinbauteilEintrag = value; }
      }
   }
}
