using System.ComponentModel;
using Dormebex.DordaVik.PG_Data;
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.FertigteileGUI.PG_Data
{
    /// <summary>
    /// The inner (innenliegende) reinforcement's parameters: its steel grades.
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [GlobalizedType(BaseName = "IxsaVexStringTable")]
    public class PG_InnenliegendeBewehrungParam_Data : PG_BaseClass
    {
        private PG_SteelGradeAddresses m_SteelGradeAdresses = new PG_SteelGradeAddresses();

        public PG_InnenliegendeBewehrungParam_Data()
        {
            PropertyCommands.Add(new PropertyCommand("SteelGradeAdresses", true, false));
        }

        [PropertyOrder(0)]
        [GlobalizedProperty(DisplayNameId = "IDS_STAHLGUETE", DescriptionId = "IDS_STAHLGUETE_DESC")]
        public PG_SteelGradeAddresses SteelGradeAdresses
        {
            get { return m_SteelGradeAdresses; }
            set { m_SteelGradeAdresses = value; }
        }
    }

    /// <summary>
    /// Further reinforcement parameters of PG_All_Reinforcement_Data (NextReinf): they follow its
    /// layer mode and precast type and hold the inner reinforcement's parameters.
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [GlobalizedType(BaseName = "IxsaVexStringTable")]
    public class PG_Next_Reinforcement_Data : PG_BaseClass
    {
        private NmWaReinforceModeGUI m_ReinfMode;
        private Interfaces.FertigteilType m_fertigteiltype;
        private PG_InnenliegendeBewehrungParam_Data m_InnenliegendeBewehrungParam = new PG_InnenliegendeBewehrungParam_Data();

        public PG_Next_Reinforcement_Data()
        {
            PropertyCommands.Add(new PropertyCommand("InnenliegendeBewehrungParam", true, false));
        }

        [Browsable(false)]
        public NmWaReinforceModeGUI ReinfMode
        {
            get { return m_ReinfMode; }
            set { m_ReinfMode = value; }
        }

        [Browsable(false)]
        public Interfaces.FertigteilType Fertigteiltype
        {
            get { return m_fertigteiltype; }
            set { m_fertigteiltype = value; }
        }

        [PropertyOrder(0)]
        [GlobalizedProperty(DisplayNameId = "IDS_INNENLIEGENDE_BEWEHRUNG", DescriptionId = "IDS_INNENLIEGENDE_BEWEHRUNG_DESC")]
        public PG_InnenliegendeBewehrungParam_Data InnenliegendeBewehrungParam
        {
            get { return m_InnenliegendeBewehrungParam; }
            set { m_InnenliegendeBewehrungParam = value; }
        }
    }
}
