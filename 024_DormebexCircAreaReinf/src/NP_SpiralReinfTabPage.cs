/*
 * Groups the spiral cross-section and extended data into two property grid tab pages. The
 * constructor creates both objects, hooks each one's attribute event to a handler that calls
 * FillPrivateArray, then runs both handlers once so the array is filled before any event fires,
 * and finally registers one property command per page.
 */
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using System.ComponentModel;

namespace Dormebex.CircAreaReinf
{
    [GlobalizedType(BaseName= "NP_CircAreaPropStringTable")]
    public class NP_SpiralReinfTabPage : Dormebex.DordaVik.PG_Data.PropertyTabPagesBaseClass
    {
        #region private variablen
        private NP_SpiralCrossSectionData m_SpiralCrossSectionData;
        private NP_SpiralExtendedData m_SpiralExtendedData;
        #endregion

        #region Konstruktor
        public NP_SpiralReinfTabPage()
        {
            // Both objects must exist before the event subscriptions below, which dereference
            // them.
            m_SpiralCrossSectionData = new NP_SpiralCrossSectionData();
            m_SpiralExtendedData = new NP_SpiralExtendedData();
            //Attributzuweisung Register Abschnitt
            m_SpiralCrossSectionData.SetPropertyAttributes_CrossSection += new NP_SpiralCrossSectionData.SetPropertyAttributesDelegate_CrossSection(Set_Attributes_CrossSection);
            //Attributzuweisung Register Erw.
            m_SpiralExtendedData.SetPropertyAttributes_Extended += new NP_SpiralExtendedData.SetPropertyAttributesDelegate_Extended(Set_Attributes_Extended);
            //Attributzuweisung Register Abschnitt
            Set_Attributes_CrossSection();
            //Attributzuweisung Register Erw.
            Set_Attributes_Extended();
            // These command strings are the type names of the two pages, not the property names
            // SpiralCrossSectionData and SpiralExtendedData.
            base.PropertyCommands.Add(new PropertyCommand("NP_SpiralCrossSectionData", true, false));
            base.PropertyCommands.Add(new PropertyCommand("NP_SpiralExtendedData", true, false));
        }
        #endregion

        #region properties zum sichtbarmachen
        [PropertyOrder(0)]//TabPage1
        [GlobalizedPropertyAttribute(DisplayNameId = "IDS_TABPAGE_CROSS_SECTION")]
        [PropertySvg(ActiveSvgFile = "Active_Grafic")]
        [Browsable(true)]
        public NP_SpiralCrossSectionData SpiralCrossSectionData
        {
            get { return m_SpiralCrossSectionData; }
            // Only stores the reference: an object assigned here is not subscribed to, so its
            // attribute event will not call FillPrivateArray.
            set { m_SpiralCrossSectionData = value; }
        }


        [PropertyOrder(1)]//TabPage2
        [GlobalizedPropertyAttribute(DisplayNameId = "IDS_TABPAGE_EXTENDED")]
        [PropertySvg(ActiveSvgFile = "Active_Grafic")]
        [Browsable(true)]
        public NP_SpiralExtendedData SpiralExtendedData
        {
            get { return m_SpiralExtendedData; }
            set { m_SpiralExtendedData = value; }
        }
        #endregion
        #region Set Property Attributes
        /// <summary>
        /// Both handlers do the same work; separate methods let each event keep its own delegate
        /// type.
        /// </summary>
        private void Set_Attributes_CrossSection()
        {
            FillPrivateArray();
        }
        private void Set_Attributes_Extended()
        {
            FillPrivateArray();
        }
        #endregion
    }
}
