/*
 * Defines a palette user control that supplies fixed configuration names to its base class and
 * builds its graphics when an item is selected. On selection it replaces the data object, then
 * initializes the dialog controller's graphics from the base's configuration file, path and string
 * table, and finally initializes the pictures of the active graphic.
 */
namespace Dormebex.QualeTraDlg {
    public class NP_VerlegedarstModif_UC : Dormebex.DordaVik.UserControls.Palette_UserControl {

        /// <summary>
        /// Erforderliche Designervariable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        public NP_VerlegedarstModif_UC() {
            InitializeComponent();
        }

        protected override string       SetConfigurationXMLFile()           => "VerlegedarstModif_SVG_config.xml"                     ;
        protected override string       SetConfigurationPath()              => "NP_VerlegedarstModif"                                 ;
        protected override string       SetIniFilesPath()                   => string.Empty                                           ;
        protected override string       SetRegistryKey()                    => "NP_VerlegedarstModif"                                 ;
        /// <summary>
        /// Returns the assembly that contains this class, so its string table is looked up there.
        /// </summary>
        protected override System.Reflection.Assembly SetAssemblyWithStringTable() => System.Reflection.Assembly.GetExecutingAssembly()     ;
        protected override string       SetStringTableName()                => "NP_VerlegedarstModif_StringTable"                     ;


        public override void SetActualSelectedItemToUC() {
            // A new data object is created on every call, so no state from an earlier selection is
            // carried over.
            base.DataClass = new Verlegedarst_Modif.PG_VerlegedarstModif();
            base.DLG_Ctrl.GrafikInitialisation(base.ConfigurationXMLFile,
                                                base.ConfigurationPath,
                                                base.StringTable);
            // Runs after GrafikInitialisation, so the pictures are set up only once the graphics
            // are configured.
            base.DLG_Ctrl.InitPictureInActiveGraphic_All();
        }

        /// <summary>
        /// Left empty, so no data class delegates are wired up.
        /// </summary>
        protected override void InitializeDataClassDelegates() {
        }

        /// <summary>
        /// The property only forwards to the base; it exists to carry XmlIgnore so Site is left out
        /// of XML serialization.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public override System.ComponentModel.ISite Site {
            get {
                return base.Site;
            }
            set {
                base.Site = value;
            }
        }

        /// <summary> 
        /// Verwendete Ressourcen bereinigen.
        /// </summary>
        /// <param name="disposing">True, wenn verwaltete Ressourcen gelöscht werden sollen; andernfalls False.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Vom Komponenten-Designer generierter Code

        /// <summary> 
        /// Erforderliche Methode für die Designerunterstützung.
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent() {
            this.SuspendLayout();
            // 
            // NP_VerlegedarstModif_UC
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Name = "NP_VerlegedarstModif_UC";
            this.ResumeLayout(false);

        }

        #endregion
    }
}
