/*
 * Models a grid-editable setting as a list of entries, each choosing one of five display modes
 * that behave like a radio group. The outer class only owns and resizes the entry array. Each
 * entry keeps five flags, and setting one to true clears the other four through their own setters.
 * Two entry events let listeners react when the Beliebige or Klappen mode is chosen. Two hidden
 * properties make grid rows read-only through named property commands and then raise a refresh
 * event.
 */
using Dormebex;
using Dormebex.SyvoLix.Descriptor;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Xml.Serialization;

namespace Dormebex.QualeTraDlg.Verlegedarst_Modif {

    /// <summary>
    /// Container whose only state is the entry array. The array starts empty and is replaced as a
    /// whole by Realloc_VerlegedarstModif_Data rather than resized in place.
    /// </summary>
    [GlobalizedType(BaseName="NP_VerlegedarstModif_StringTable")]
    public class PG_VerlegedarstModif : AllPG_Data {

       
        // Variablen
        PG_Verlegedarst_Modif[] m_verlege;


        [GlobalizedProperty(DisplayNameId = "VerlDarstModif_Text")]
        [Browsable(true)]
        [PropertyOrder(0)]
        public PG_Verlegedarst_Modif[] Verlege {
            get {
                return m_verlege;
            }

            set {
                m_verlege = value;
            }
        }

        /// <summary>
        /// The extension filter uses the "label|pattern" file-dialog format. The array starts empty
        /// rather than null, so readers of Verlege can iterate it before any reallocation.
        /// </summary>
        public PG_VerlegedarstModif() {
            FavoritFileExtension = "(*.dat)|*.dat";
            m_verlege = new PG_Verlegedarst_Modif[0];
        }
     
        /// <summary>
        /// Discards all existing entries and builds length fresh ones with all five flags false.
        /// For example, length 3 yields three new entries and the old contents are lost. Zero gives
        /// an empty array, and a negative length makes the array creation throw; otherwise the
        /// method returns true.
        /// </summary>
        public bool Realloc_VerlegedarstModif_Data (int length) {
            
            int l_i;

            m_verlege = new PG_Verlegedarst_Modif[length];

            // Filling every slot means no element is null, and each entry's constructor also
            // registers its property commands.
            for (l_i = 0; l_i < length; l_i++)
                m_verlege[l_i] = new PG_Verlegedarst_Modif ();

            return true;
        }




    }



    /// <summary>
    /// One entry. After any setter call at most one of the five Type_ flags is true, but all may be
    /// false because each flag can be set back to false.
    /// </summary>
    [GlobalizedType(BaseName="NP_VerlegedarstModif_StringTable")]
    public class PG_Verlegedarst_Modif : DordaVik.PG_Data.PG_BaseClass {

        #region Unterobjekte
        // Variablen
        bool alle, mittiges, beliebige, klappen, unsicht;
        [XmlIgnore]
        bool disklappen, disbuttons;

        // Events
        [XmlIgnore]
        public EventHandler ChangeToBeliebige;
        [XmlIgnore]
        public EventHandler ChangeToGeklappt;
        public override event OnPropertyGridViewRefreshDelegate OnPropertyGridViewRefresh;

        [GlobalizedProperty(DisplayNameId = "Alle_Text", DescriptionId="Alle_Text", CategoryId="VerlDarstModif_Text", CategoryOrder=1)]
        [Editor(typeof(Editor_RadioButton), typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(1)]
        public bool Type_Alle {
            get {
                return alle;
            }
            set {
                // The two checks together amount to storing value, and when the result is true the
                // other four flags are cleared. Clearing does not cascade: a setter called with
                // false on an already-false flag changes nothing and skips its own clearing block,
                // so the chain of calls ends.
                if (((alle) == false)) {
                    if ((value == true)) {
                        alle = value;
                    }

                }
                if (((alle == true) 
                            && (value == false))) {
                    alle = value;
                }
                if ((alle == true)) {
                    Type_Mittiges = false;
                    Type_Beliebige = false;
                    Type_Klappen = false;
                    Type_Unsicht = false;
                }
            }
        }
        
        [Editor(typeof(Editor_RadioButton), typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [PropertyOrder(2)]
        [GlobalizedProperty(DisplayNameId = "Mittiges_Text", DescriptionId="Mittiges_Text", CategoryId="VerlDarstModif_Text", CategoryOrder=1)]
        public bool Type_Mittiges {
            get {
                return mittiges;
            }
            set {
                if (((mittiges) == false)) {
                    if ((value == true)) {
                        mittiges = value;
                    }
                }
                if (((mittiges == true) 
                            && (value == false))) {
                    mittiges = value;
                } 
                if ((mittiges == true)) {
                    Type_Alle = false;
                    Type_Beliebige = false;
                    Type_Klappen = false;
                    Type_Unsicht = false;
                }
            }
        }

        [GlobalizedProperty(DisplayNameId = "Beliebige_Text", DescriptionId="Beliebige_Text", CategoryId="VerlDarstModif_Text", CategoryOrder=1)]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_RadioButton), typeof(UITypeEditor))]
        [PropertyOrder(3)]
        public bool Type_Beliebige {
            get {
                return beliebige;
            }
            set {
                if (((beliebige) == false)) {
                    if ((value == true)) {
                        beliebige = value;
                    }
                }
                if (((beliebige == true) 
                            && (value == false))) {
                    beliebige = value;
                }
                // The event fires before the other flags are cleared, so a handler still sees the
                // previous mode set. It also fires again when true is assigned to a flag that is
                // already true. For example, with alle true, assigning Type_Beliebige = true
                // raises ChangeToBeliebige while Type_Alle is still true and only then clears it.
                if ((beliebige == true)) {
                    if (ChangeToBeliebige != null) {
                        ChangeToBeliebige (this, EventArgs.Empty);
                    }

                    Type_Alle = false;
                    Type_Mittiges = false;
                    Type_Klappen = false;
                    Type_Unsicht = false;
                }
            }
        }

        [PropertyOrder(4)]
        [Editor(typeof(Editor_RadioButton), typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        [GlobalizedProperty(DisplayNameId = "Klappen_Text", DescriptionId="Klappen_Text", CategoryId="VerlDarstModif_Text", CategoryOrder=1)]
        public bool Type_Klappen {
            get {
                return klappen;
            }
            set {
                if (((klappen) == false)) {
                    if ((value == true)) {
                        klappen = value;
                    }
                }
                if (((klappen == true) 
                            && (value == false))) {
                    klappen = value;
                }
                // Follows the same order as the Beliebige setter: ChangeToGeklappt is raised
                // first, then the remaining flags are cleared.
                if ((klappen == true)) {
                    if (ChangeToGeklappt != null) {
                        ChangeToGeklappt (this, EventArgs.Empty);
                    }

                    Type_Alle = false;
                    Type_Mittiges = false;
                    Type_Beliebige = false;
                    Type_Unsicht = false;
                }
            }
        }

        [PropertyOrder(5)]
        [GlobalizedProperty(DisplayNameId = "Unsicht_Text", DescriptionId="Unsicht_Text", CategoryId="VerlDarstModif_Text", CategoryOrder=1)]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_RadioButton), typeof(UITypeEditor))]
        public bool Type_Unsicht {
            get {
                return unsicht;
            }
            set {
                if (((unsicht) == false)) {
                    if ((value == true)) {
                        unsicht = value;
                    }
                }
                if (((unsicht == true) 
                            && (value == false))) {
                    unsicht = value;
                }
                if ((unsicht == true)) {
                    Type_Alle = false;
                    Type_Mittiges = false;
                    Type_Beliebige = false;
                    Type_Klappen = false;
                }
            }
        }

        [Browsable(false)]
        public bool Disklappen {
            get {
                return disklappen;
            }
            // Hidden from the grid. After storing the flag it marks the Klappen command read-only,
            // then raises OnPropertyGridViewRefresh so subscribers can redraw with the new state.
            set {
                disklappen = value;
                DisableKlappen();
                if (OnPropertyGridViewRefresh != null) { OnPropertyGridViewRefresh (); }
            }
        }

        
        [Browsable(false)]
        public bool Disbuttons {
            get {
                return disbuttons;
            }
            set {
                disbuttons = value;
                // DisableAll makes Mittiges, Beliebige and Klappen read-only, while Alle and
                // Unsicht stay editable.
                DisableAll();
                if (OnPropertyGridViewRefresh != null) { OnPropertyGridViewRefresh (); }
            }
        }

        /// <summary>
        /// The flags already default to false. The call that matters is AddPropertyCommands,
        /// because DisableKlappen and DisableAll index PropertyCommands by name and need those
        /// entries to exist.
        /// </summary>
        public PG_Verlegedarst_Modif () {
            alle = false;
            mittiges = false;
            beliebige = false;
            klappen = false;
            unsicht = false;
            AddPropertyCommands();
        }
        #endregion

        
        #region Methoden

        /// <summary>
        /// Adds one command per radio property, keyed by the exact property name. DisableKlappen
        /// and DisableAll look entries up by these strings, so renaming a property means changing
        /// the matching string here and in those methods.
        /// </summary>
        private void AddPropertyCommands() {            
            PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("Type_Alle", true, false));
            PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("Type_Mittiges", true, false));
            PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("Type_Beliebige", true, false));
            PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("Type_Klappen", true, false));
            PropertyCommands.Add(new PropertyGrid.Commands.PropertyCommand("Type_Unsicht", true, false));
        }
        
        public void DisableKlappen() {
            PropertyCommands["Type_Klappen"].ReadOnly = true;
        }

        public void DisableAll () {
            PropertyCommands["Type_Mittiges"].ReadOnly = true;
            PropertyCommands["Type_Beliebige"].ReadOnly = true;
            PropertyCommands ["Type_Klappen"].ReadOnly = true;
        }
        #endregion

    }

}
