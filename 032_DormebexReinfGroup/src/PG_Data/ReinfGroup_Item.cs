/*
 * Holds three property-grid values: a text for the Groupieren row, a name limited to 32 characters
 * and a label number. Setting the name or the number raises ValueChangeEvent. The constructor
 * registers the three properties in display order and attaches a button to the Groupieren row. A
 * click on that button goes through OnSelect and raises PressedSelectEvent. The read-only setters
 * look their commands up by property name, so those strings must match the names registered in the
 * constructor.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms.Design;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Delegates;
using Dormebex.DordaVik;
using Dormebex.DordaVik.PG_Data;
using System.Windows.Forms;

namespace Dormebex.ReinfGroup.PG_Data {
    [GlobalizedType(BaseName = "NP_ReinfGroup_StringTable")]
	public class ReinfGroup_Item : PG_BaseClass {

        public event ValueChangedEventHandler ValueChangeEvent;
        public event PressedSelectEventHandler PressedSelectEvent;

        private string		    		m_strName;
        private string        			m_strGroupieren;
        private int        				m_iLabelNumber;

        #region Get/Set
        
        [GlobalizedProperty(CategoryId = "IDS_PROPERTIES", DisplayNameId = "IDS_GRUPPIEREN", DescriptionId = "IDS_GRUPPIEREN_DESC", CategoryOrder = 1)]
        [PropertyOrder(0)]
        [Category("IDS_PROPERTIES")]
        public string Groupieren
        {
            get { return m_strGroupieren; }
            // Unlike StrName and IntLabelNumber, this setter raises no ValueChangeEvent.
            set { m_strGroupieren = value; }
        }

        [Browsable(true)]
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "IDS_PROPERTIES", DisplayNameId = "IDS_NAME", DescriptionId = "IDS_NAME_DESC", CategoryOrder = 1)]
        public string StrName
        {
            get { 
                return m_strName; 
            }
            set {
                string tmp = value;
                // The value must be non-null, because Length is read before anything else. Longer
                // names are cut, so a 40-character string keeps only its first 32 characters.
                if(tmp.Length > 32)
                {
                    m_strName = tmp.Substring(0,32);
                }
                else
                    m_strName = tmp;

                EventArgs vcArgs = new EventArgs();
                // Fires on every assignment, even when the value is unchanged, and handlers see
                // the stored, possibly shortened name.
                if (ValueChangeEvent != null)
                    ValueChangeEvent(this, vcArgs);
            }
        }

        [Browsable(true)]
        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "IDS_PROPERTIES", DisplayNameId = "IDS_LABEL_NUMBER", DescriptionId = "IDS_LABEL_NUMBER_DESC", CategoryOrder = 1)]
        public int IntLabelNumber
        {
            get { return m_iLabelNumber; }
            set
            {
                // No range check is made, so zero or negative numbers are stored as given and the
                // event still fires.
                m_iLabelNumber = value;
                EventArgs vcArgs = new EventArgs();
                if (ValueChangeEvent != null)
                    ValueChangeEvent(this, vcArgs);
            }
        }
        #endregion Get/Set

		public ReinfGroup_Item()
		{
            //initialisierung
            m_strGroupieren = "";
            m_iLabelNumber = 1;
            m_strName = "Montage Gruppe 1";

            //Ab hier wird die Reihenfolge wie in der Propertie_Grid-Control festgelegt (dies ist per Dialogbox editierbar)
            base.PropertyCommands.Add(new PropertyCommand("Groupieren", true, false));
            base.PropertyCommands.Add(new PropertyCommand("StrName", true, false));
            base.PropertyCommands.Add(new PropertyCommand("IntLabelNumber", true, false));

            //Select-Button im PropertyGrd
            UITypeEditorExCommand up = new UITypeEditorExCommand("Groupieren");
            // Width handed over with the Groupieren button. Clicking that button calls OnSelect on
            // this instance.
            int iText_Breite = 30;
            up.AddButton(iText_Breite, new Property_Edit(this.OnSelect));
            base.UITypeEditorExCommands.Add(up);

        }

        public void SetGroupInputReadOnly(bool bReadOnly)
        {
            // The key must equal one of the names added in the constructor. Each of these three
            // setters toggles exactly one of those entries.
            base.PropertyCommands["Groupieren"].ReadOnly = bReadOnly;
        }

        public void SetNameReadOnly(bool bReadOnly)
        {
            base.PropertyCommands["StrName"].ReadOnly = bReadOnly;
        }

        public void SetNumberReadOnly(bool bReadOnly)
        {
            base.PropertyCommands["IntLabelNumber"].ReadOnly = bReadOnly;
        }


        public virtual void OnSelect(Object sender, Property_Edit_EventArgs e)
        {
            if (PressedSelectEvent != null)
            {
                EventArgs vcArgs = new EventArgs();
                PressedSelectEvent(this, vcArgs);
            }
        }

        public bool HasSelectEvent()
        {
            // True as soon as at least one handler is attached to PressedSelectEvent.
            if (PressedSelectEvent == null)
                return false;
            else
                return true;
        }

        

	}
}
