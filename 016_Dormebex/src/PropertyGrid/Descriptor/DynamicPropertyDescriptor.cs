using System;
using System.ComponentModel;
using System.Reflection;
using System.Resources;
using System.Drawing.Design;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;

using Dormebex.Interfaces;

namespace Dormebex.PropertyGrid.Descriptor
{
    /// <summary>
    /// Informationen ³ber eine Instanz einer Datenklasse, welche von DynamicTypeDescriptor abgeleitet ist.
    /// Die Klasse DynamicTypeDescriptor unterst³tzt die Nutzung der Properties der Instanzen im PropertyGrid.
    /// </summary>
    public class DynamicPropertyDescriptor : PropertyDescriptor
    {
        /// <summary>
        /// basePropertyDescriptor der zugrunde liegende PropertyDescriptor der Datenklasse
        /// </summary>
        private PropertyDescriptor basePropertyDescriptor;

        /// <summary>
        /// instance Info ³ber die Instanz, in der die dynamischen Eigenschaften enthalten sind.
        /// </summary>
        private DynamicTypeDescriptor instance;

        /// <summary>
        /// displayName der (stark) typisierte Displayname eines entsprechenden DisplayNameCommandos bzw. abgeleiteten PropertyDescriptors aus der Datenklasse.
        /// </summary>
        private string displayName;

        /// <summary>
        /// displayNameResourceName der stark typisierte Displayname eines GlobalizedPropertyAttributes aus der Datenklasse.
        /// </summary>
        private string displayNameResourceName;

        /// <summary>
        /// descriptionResourceName die stark typisierte Beschreibung der Eigenschaft
        /// </summary>
        private string descriptionResourceName;

        /// <summary>
        /// categoryResourceName die stark typisierte Kategorie eines Displayitems eines entsprechenden GlobalizedPropertyAttributes aus der Datenklasse
        /// </summary>
        private string categoryResourceName;

        /// <summary>
        /// categoryOrder die Nummer der Displaykategorie 
        /// </summary>
        private int categoryOrder;

        /// <summary>
        /// localStringTable das LocalStringTable-Flag eines GlobalizedPropertyAttributes aus der Datenklasse
        /// </summary>
        private bool localStringTable;

        /// <summary>
        /// rm  Resourcennamen der Datenklasse
        /// </summary>
        private ResourceManager rm;

        /// <summary>
        /// samedisplayname die Anzahl der SPACE-Zeichen hinter einem DisplayName
        /// Wird der gleiche DisplayName als Eigenschaftsname verwendet, kann dies zu einer Fehlersituation im PropertyGrid f³hren.
        /// </summary>
        private int samedisplayname;

        /// <summary>
        /// prorder die Zeilenposition im PropertyGrid
        /// </summary>
        private int prorder;

        /// <summary>
        /// beschr die Beschreibung einer Property
        /// </summary>
        private string beschr;

        /// <summary>
        /// dnametext der DisplayName einer Property
        /// </summary>
        private string dnametext;

        /// <summary>
        /// dnameid die ID des DisplayName einer Property
        /// </summary>
        private string dnameid;

        /// <summary>
        /// svgfile der aktive SVG-Drawingfilename einer Property
        /// </summary>
        private string svgfile;

        /// <summary>
        /// svgEditable svgFile ist in placeEditor editierbar
        /// </summary>
        private bool svgeditable;

        /// <summary>
        /// id die ElementId im aktiven SVG-Drawingfile einer Property
        /// </summary>
        private string id;

        /// <summary>
        /// decimalplaces die Anzahl der Nachkommastellen bei double-Eigenschaften
        /// </summary>
        private int decimalplaces;

        /// <summary>
        /// minintvalue der minimale Wert bei integer-Eigenschaften
        /// </summary>
        private int minintvalue;

        /// <summary>
        /// maxintvalue der maximale Wert bei integer-Eigenschaften
        /// </summary>
        private int maxintvalue;

        /// <summary>
        /// stepintvalue die Schrittweite bei der Auswahl von Integer-Werten
        /// </summary>
        private int stepintvalue;

        /// <summary>
        /// textactiv_svgID  die SVGId im aktiven SVGFile wo die Elementvariable vorhanden ist
        /// </summary>
        private string textactiv_svgID;

        /// <summary>
        /// textactiv_textID  ID der Elementvariablen
        /// </summary>
        private string textactiv_textID;

        /// <summary>
        /// textactiv_ManualControl - Direktedit im Zeichnungsfenster ist sinnvoll - true / sinnlos - false
        /// </summary>
        private bool textactiv_ManualControl;

        /// <summary>
        /// checkbox_svgID  die SVGId im aktiven SVGFile wo die Elementvariable vorhanden ist
        /// </summary>
        private string checkbox_svgID;

        /// <summary>
        /// checkbox_boxID  ID der Checkboxgruppe
        /// </summary>
        private string checkbox_boxID;

        /// <summary>
        /// grResourceType - zus. GRObjekt f³r Bibliotheksoutput
        /// </summary>
        private GrResourcesType grResourceType;

        /// <summary>
        /// editorType der Editor, der vom PropertyGrid verwendet wird
        /// </summary>
        private UITypeEditor editorType;

        /// <summary>
        /// minanglevalue der minimale Winkel in [deg]
        /// </summary>
        private double minanglevalue;

        /// <summary>
        /// maxanglevalue der maximale Winkel in [deg]
        /// </summary>
        private double maxanglevalue;

        /// <summary>
        /// stepanglevalue die Schrittbreite in [deg] zwischen den einzelnen Werten
        /// </summary>
        private double stepanglevalue;

        /// <summary>
        /// b_dynamicName gibt an, ob der Name aus der Klasse gelesen wird (false) oder 
        /// ob als Name der DisplayName verwendet wird (true)
        /// </summary>
        private bool b_dynamicName;

        /// <summary>
        /// Konstruktor
        /// </summary>
        /// <param name="instance"></param>
        /// <param name="basePropertyDescriptor"></param>
        /// <param name="descr"></param>
        /// <param name="dispn"></param>
        /// <param name="dispid"></param>
        /// <param name="eType"></param>
        public DynamicPropertyDescriptor(DynamicTypeDescriptor instance, PropertyDescriptor basePropertyDescriptor, string descr, string dispn, string dispid, UITypeEditor eType) 
            : base (basePropertyDescriptor)
        {
            this.instance = instance;
            this.basePropertyDescriptor = basePropertyDescriptor;

            string baseName = null;
            displayName = null;
            displayNameResourceName = null;
            descriptionResourceName = null;
            categoryResourceName = null;
            categoryOrder = 0;
            samedisplayname = 0;
            // -1 means no explicit row position. A PropertyOrderAttribute overrides it.
            Prorder = -1;
            beschr = descr;
            dnametext = dispn;
            dnameid = dispid;
            svgfile = String.Empty;
            id = String.Empty;
            svgeditable = false;
            decimalplaces = 0;
            minintvalue = 0;
            // Default integer range 0–10 in steps of 1 and default angle range 0–270° in steps of
            // 90. These apply when no min/max attribute is present.
            maxintvalue = 10;
            stepintvalue = 1;
            textactiv_svgID = String.Empty;
            textactiv_textID = String.Empty;
            textactiv_ManualControl = false;
            checkbox_svgID = String.Empty;
            checkbox_boxID = String.Empty;
            grResourceType = default(GrResourcesType);
            minanglevalue = 0.0;
            maxanglevalue = 270.0;
            stepanglevalue = 90;

            if (eType != null)
                this.editorType = eType;
            else
                this.editorType = null; 

            // Matching uses the exact attribute type, so subclasses of these attributes are
            // ignored. If an attribute type occurs more than once, the last one read wins.
            foreach (Attribute a in basePropertyDescriptor.Attributes) {
                Type t = a.GetType();
                if (t.Equals(typeof(Dormebex.PropertyGrid.Attribut.DisplayNameAttribute))) {
                    this.displayName = ((Dormebex.PropertyGrid.Attribut.DisplayNameAttribute) a).DisplayName;
                }
                else if (t.Equals(typeof(GlobalizedPropertyAttribute))) {
                    this.displayNameResourceName = ((GlobalizedPropertyAttribute) a).DisplayNameId;
                    this.descriptionResourceName = ((GlobalizedPropertyAttribute) a).DescriptionId;
                    this.categoryResourceName    = ((GlobalizedPropertyAttribute) a).CategoryId;
                    baseName = ((GlobalizedPropertyAttribute) a).BaseName;
                    this.categoryOrder = ((GlobalizedPropertyAttribute) a).CategoryOrder;
                    this.samedisplayname = ((GlobalizedPropertyAttribute) a).SameDisplayName;
                    this.localStringTable = ((GlobalizedPropertyAttribute) a).LocalStringTable;
                }
                else if (t.Equals(typeof(Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute))) {
                    this.prorder = ((Dormebex.PropertyGrid.Attribut.PropertyOrderAttribute)a).Order;
                }
                else if (t.Equals(typeof(PropertySvgAttribute)))
                {
                    this.id = ((PropertySvgAttribute)a).SvgId;
                    this.svgfile = ((PropertySvgAttribute)a).ActiveSvgFile;
                    this.svgeditable = ((PropertySvgAttribute)a).SvgEditable;
                }
                else if (t.Equals(typeof(PropertyTextActiveAttribute))) {
                    this.textactiv_svgID = ((PropertyTextActiveAttribute)a).SvgFileID;
                    this.textactiv_textID = ((PropertyTextActiveAttribute)a).ActiveTextID;
                    this.textactiv_ManualControl = ((PropertyTextActiveAttribute)a).TextManualControl;
                }
                else if (t.Equals(typeof(PropertyCheckBoxAttribute))) {
                    this.checkbox_svgID = ((PropertyCheckBoxAttribute)a).SvgFileID;
                    this.checkbox_boxID = ((PropertyCheckBoxAttribute)a).CheckBoxID;
                }
                else if (t.Equals(typeof(PropertyDecPlacesAttribute))) {
                    this.decimalplaces = ((PropertyDecPlacesAttribute)a).DecimalPlaces;
                }
                else if (t.Equals(typeof(PropertyMinMaxIntegerAttribute))) {
                    this.minintvalue = ((PropertyMinMaxIntegerAttribute)a).MinIntValueAtt;
                    this.maxintvalue = ((PropertyMinMaxIntegerAttribute)a).MaxIntValueAtt;
                    this.stepintvalue = ((PropertyMinMaxIntegerAttribute)a).StepIntValueAtt;
                }
                else if (t.Equals(typeof(PropertyGrResourcesTypeAttribute))) {
                    this.grResourceType = ((PropertyGrResourcesTypeAttribute)a).GrResourceType;
                }
                else if (t.Equals(typeof(PropertyMinMaxAngleAttribute))) {
                    this.minanglevalue = ((PropertyMinMaxAngleAttribute)a).MinAngleValueAtt;
                    this.maxanglevalue = ((PropertyMinMaxAngleAttribute)a).MaxAngleValueAtt;
                    this.stepanglevalue = ((PropertyMinMaxAngleAttribute)a).StepAngleValueAtt;
                }
            }
            // A resource manager on the instance takes priority. In that case only explicitly
            // given resource ids are used, and no default keys are derived.
            if (instance.ResourceManager != null) {
                rm = instance.ResourceManager;
            }
            else {
                // Base name lookup order: the property's GlobalizedPropertyAttribute, then the
                // type's GlobalizedTypeAttribute, then Namespace.TypeName.
                if (baseName == null) {
                    foreach (Attribute a in basePropertyDescriptor.ComponentType.GetCustomAttributes(true)) {
                        if (a.GetType().Equals(typeof(GlobalizedTypeAttribute))) {
                            baseName = ((GlobalizedTypeAttribute) a).BaseName;
                        }
                    }
                    if (baseName == null) {
                        baseName = basePropertyDescriptor.ComponentType.Namespace + "." +
                                   basePropertyDescriptor.ComponentType.Name;
                    }
                }
                Assembly assembly = basePropertyDescriptor.ComponentType.Assembly;
                // A ResourceManager is created only if "<baseName>.resources" is embedded in the
                // type's assembly. Otherwise rm stays null and all localized lookups fall back to
                // the base descriptor.
                if (assembly.GetManifestResourceInfo(baseName + ".resources") != null) {
                    rm = new ResourceManager(baseName, assembly);
                    // Missing ids default to "<DisplayName>.DisplayName",
                    // "<DisplayName>.Description" and "<Category>.Category" of the base
                    // descriptor, e.g. "Width.DisplayName".
                    if (this.displayNameResourceName == null) {
                        this.displayNameResourceName = basePropertyDescriptor.DisplayName + ".DisplayName";
                    }
                    if (this.descriptionResourceName == null) {
                        this.descriptionResourceName = basePropertyDescriptor.DisplayName + ".Description";
                    }
                    if (this.categoryResourceName == null) {
                        this.categoryResourceName = basePropertyDescriptor.Category + ".Category";
                    }                
                }
                else {
                    rm = null;
                }
            }
        }

        /// <summary>
        /// Konstruktor
        /// </summary>
        /// <param name="dtd"></param>
        /// <param name="pname"></param>
        /// <param name="att"></param>
        public DynamicPropertyDescriptor(DynamicTypeDescriptor dtd, string pname, Attribute[] att)
            : base(pname, att)
        {
            this.instance = dtd;
            // Descriptors built this way have no base descriptor. Every member that forwards to
            // basePropertyDescriptor relies on one being present.
            this.basePropertyDescriptor = null;

            displayName = pname;
            displayNameResourceName = null;
            descriptionResourceName = null;
            categoryResourceName = null;
            categoryOrder = 0;
            samedisplayname = 0;
            Prorder = -1;
            beschr = String.Empty;
            dnametext = String.Empty;
            dnameid = String.Empty;
            svgfile = String.Empty;
            svgeditable = false;
            id = String.Empty;
            decimalplaces = 0;
            minintvalue = 0;
            maxintvalue = 10;
            stepintvalue = 1;
            textactiv_svgID = String.Empty;
            textactiv_textID = String.Empty;
            textactiv_ManualControl = false;
            checkbox_svgID = String.Empty;
            checkbox_boxID = String.Empty;
            grResourceType = default(GrResourcesType);
            minanglevalue = 0.0;
            maxanglevalue = 270.0;
            stepanglevalue = 90;
        }

        /// <summary>
        /// Methode gibt an, ob die Eigenschaft zurückgesetzt werden kann.
        /// Ruft die entsprechende Methode des implementierten PropertyDescriptors auf.
        /// </summary>
        /// <param name="component"> PropertyGrid</param>
        /// <returns>true wenn die aktuelle Eigenschaft in der Datenklasse zurückgesetzt werden kann</returns>
        public override bool CanResetValue(object component)
        {
            // The component passed in is ignored. Every value operation acts on the wrapped
            // instance.
            return basePropertyDescriptor.CanResetValue(Instance);
        }

        /// <summary>
        /// Methode gibt den Typ der Datenklasse wieder.
        /// Ruft die entsprechende Methode des implementierten PropertyDescriptors auf.
        /// </summary>
        /// <returns></returns>
        public override Type ComponentType {
            get {
                return basePropertyDescriptor.ComponentType;
            }
        }

        /// <summary>
        /// Methode liefert den Eigenschaftswert zurück.
        /// Ruft die entsprechende Methode des implementierten PropertyDescriptors auf.
        /// </summary>
        /// <param name="component"> PropertyGrid</param>
        /// <returns>die aktuelle Eigenschaft, die der Wert der Datenklasse wiedergibt</returns>
        public override object GetValue(object component)
        {
            return basePropertyDescriptor.GetValue(Instance);
        }

        /// <summary>
        /// Methode gibt den Editortyp einer dynamischen Eigenschaft wieder
        /// Wird dieser im PropertyDescriptor gesetzt, wir dieser zurückgegeben.
        /// Falls nicht wird der Editortyp des implementierten PropertyDescriptors aufgerufen.
        /// </summary>
        /// <param name="editorBaseType"> Die PropertyGrid-BaseType</param>
        /// <returns>der Typ des Attributeditors</returns>
        public override object GetEditor(Type editorBaseType) {
            // A constructor-supplied editor replaces whatever editor the base descriptor would
            // supply.
            if (this.editorType != null) {
                return this.editorType;
            }
            else
                return basePropertyDescriptor.GetEditor(editorBaseType);            
        }

        /// <summary>
        /// Methode gibt die Beschreibung der Eigenschaft wieder
        /// wenn erMöglicht Direktzugriff, sonst ³ber Resource Manager
        /// Wenn dies auch nicht geht wird die vom  implementierten PropertyDescriptor aufgerufen.
        /// Ruft die entsprechende Methode des implementierten PropertyDescriptors auf.
        /// </summary>
        /// <returns>die Displaybeschreibung</returns>
        public override string Description {
            get {
                string description;
                // An empty beschr counts as unset. A null beschr skips the resource lookup and
                // goes straight to the base description.
                if (beschr != String.Empty)
                    description = beschr;
                else
                if(this.rm != null && this.descriptionResourceName != null){
                    description = this.rm.GetString(this.descriptionResourceName);
                }
                else{
                    description = null;
                }

                if (description != null) {
                    return description;
                }
                return basePropertyDescriptor.Description;
            }
        }

        public override string Name {
            get {
                // With DynamicName set, Name returns the display name including any trailing
                // spaces. Validate then looks up validation commands under that name.
                if (this.b_dynamicName) {
                    return this.DisplayName;
                }
                return base.Name;
            }
        }

        /// <summary>
        /// Methode gibt die aktuelle Kategorie wieder
        /// wenn ein resource manager verf³gbar ist und eine keyval vorhanden ist, wird diese geladen 
        /// die Nr. bestimmt die Rangstufe in PropertyGrid
        /// Wenn dies auch nicht geht wird die vom  implementierten PropertyDescriptor aufgerufen.
        /// Ruft die entsprechende Methode des implementierten PropertyDescriptors auf.
        /// </summary>
        /// <returns>die Kategorie in der die Eigenschaft im PropertyGrid dargestellt werden soll</returns>
        public override string Category {
            get {
                string category = null;
                string tag = String.Empty;
                if (this.rm == null) {
                    category = null;
                }
                else {
                    // Each order step prefixes a tab, because PropertyGrid sorts categories by
                    // name and a tab sorts before printable characters. Example: order 2 and
                    // category "Maße" gives "\t\t Maße". Without rm the order is ignored.
                    if (categoryOrder > 0) {
                        for (int i = 0; i < categoryOrder; i++) {
                            tag += "\t";
                        }                 
                    }
                    // The separating space is added only together with a resource name. An order
                    // above zero with no resource id gives a category made of tabs only. A missing
                    // resource string leaves just the tabs and the space.
                    if (this.categoryResourceName != null) {
                        tag += " ";
                        tag += this.rm.GetString(this.categoryResourceName);                
                    }
                    if (tag.Length != 0)
                        category = tag;
                }      
                          
                if (category != null) {
                    return category;
                }
                return basePropertyDescriptor.Category;
            }
        }

        /// <summary>
        /// Methode gibt den aktuellen zu verwendenden Dipsplayname wieder
        /// (wenn ein DisplayNameCommand f³r den aktuellen PropertyDescriptor vorhanden ist, wird der zuzuweisende Displayname aus dem Command zur³ckgegeben)
        ///  wenn ein resource manager zur Verf³gung steht, versucht die Methode diesen aufzurufen.
        /// Wenn dies auch nicht geht wird die vom  implementierten PropertyDescriptor aufgerufen.
        /// Ruft die entsprechende Methode des implementierten PropertyDescriptors auf.
        /// </summary>
        /// <returns>zu verwendenden Displayname im PropertyGrid</returns>
        public override string DisplayName {
            get {
                // A registered display-name command always wins, and it is looked up by the
                // programmatic name. Next come the direct text, the resource string, the attribute
                // value, and finally the base descriptor's name.
                IDisplayNameCommand displayCommand = this.instance.DisplayNameCommands[base.Name];
                if (displayCommand != null) {
                    return displayCommand.DisplayName;
                }

                string displayName;
                // An empty dnametext counts as unset. A null dnametext skips the resource lookup
                // and falls through to the attribute name.
                if (dnametext != String.Empty)
                    displayName = dnametext;
                else
                if (this.rm != null && this.displayNameResourceName != null) {
                    displayName = this.rm.GetString(this.displayNameResourceName);
                }
                else {
                    displayName = null;
                }
                if (displayName == null) {
                    displayName = this.displayName;
                }
                if (displayName == null) {
                    displayName = basePropertyDescriptor.DisplayName;
                }
                // Trailing spaces keep visually equal display names distinct for PropertyGrid.
                // Example: SameDisplayName = 2 turns "Länge" into "Länge  ".
                if (samedisplayname > 0) {
                    string anhang = String.Empty;
                    for (int i = 0; i < samedisplayname; i++)
                    {
                        anhang += " ";                  
                    }
                    displayName += anhang;
                }
                return displayName;
            }
        }

        /// <summary>
        /// Methode gibt die Read-Only-Eigenschaft der aktuellen PropertyGrid-Zeile wieder.
        /// Ruft die entsprechende Methode der abgeleiteten Datenklasse auf.
        /// </summary>
        /// <returns>true wenn die komplette Zeile nur lesend im PropertyGrid angezeigt werden soll.</returns>
        public override bool IsReadOnly {
            get {
                // Read-only commands are keyed by DnameID when one is set, otherwise by the
                // programmatic name.
                string key = base.Name;
                if (this.DnameID != String.Empty)
                    key = this.DnameID;

                PropertyCommand pv = instance.PropertyCommands[key];
                if (pv != null) {
                    return pv.ReadOnly;
                }
                return basePropertyDescriptor.IsReadOnly;
            }
        }

        /// <summary>
        /// Methode gibt die Rangfolge wieder wie die entsprechende Zeile im PropertyGrid angeordnet wird.
        /// </summary>
        /// <returns>die Zeilenposition im PropertyGrid</returns>
        public int Prorder {
            get {
                return prorder;
            }
            set {
                prorder = value;
            }
        }

        /// <summary>
        /// Methode gibt den CategoryOrder einer Eigenschaft wieder,
        /// </summary>
        /// <returns>den Kategorienamen im PropertyGrd</returns>
        public int CategoryOrder {
            get {
                return categoryOrder;
            }
        }

        /// <summary>
        /// Methode gibt den samedisplayname einer Eigenschaft wieder,
        /// </summary>
        /// <returns>den Zeilennamen im PropertyGrd</returns>
        public int SameDisplayName {
            get {
                return samedisplayname;
            }
        }

        /// <summary>
        /// Methode gibt die ActiveSvgFile-Eigenschaft der aktuellen PropertyGrid-Zeile wieder,
        /// Ruft die entsprechende Methode der abgeleiteten Datenklasse auf.
        /// oder den Wert des einzelnen Properties.
        /// </summary>
        /// <returns>die ActiveSvgFile der PropertyGrid-Zeile.</returns>
        public string ActiveSvgFile {
            get {
                // A registered SVG command overrides the stored file name. The setter only changes
                // the local value, which stays hidden while a command exists.
                ISvgCommand sCommand = this.instance.SvgCommands[base.Name];
                if (sCommand != null) {
                    return sCommand.DrawingId;
                }
                return this.svgfile;
            }
            set {
                this.svgfile = value;
            }
        }

        /// <summary>
        /// Methode gibt die ElementId der ActiveSvgFile der aktuellen PropertyGrid-Zeile wieder,
        /// Ruft die entsprechende Methode der abgeleiteten Datenklasse auf.
        /// oder den Wert des einzelnen Properties.
        /// </summary>
        /// <returns>die ElementId der ActiveSvgFile der PropertyGrid-Zeile.</returns>
        public string SvgID {
            get {
                // Same override rule as ActiveSvgFile: the command's element id wins over the
                // stored one.
                ISvgCommand sCommand = this.instance.SvgCommands[base.Name];
                if (sCommand != null) {
                    return sCommand.ElementId;
                }
                return this.id;
            }
            set {
                this.id = value;
            }
        }

        /// <summary>
        /// The property's own name, also where Name gives the display name (DynamicName): the key
        /// of its commands.
        /// </summary>
        public string PropertyName {
            get {
                return base.Name;
            }
        }

        /// <summary>
        /// Methode gibt an, ob als Name der DisplayName verwendet wird.
        /// </summary>
        /// <returns>DynamicName</returns>
        public bool DynamicName {
            get {
                return this.b_dynamicName;
            }
            set {
                this.b_dynamicName = value;
            }
        }

        /// <summary>
        /// Methode gibt die Eigenschaft SvgEditable der aktuellen PropertyGrid-Zeile wieder,
        /// Ruft die entsprechende Methode der abgeleiteten Datenklasse auf.
        /// oder den Wert des einzelnen Properties.
        /// </summary>
        /// <returns>Eigenschaft SvgEditable der aktuellen PropertyGrid-Zeile.</returns>
        public bool SvgEditable {
            get {
                // Same override rule: the command's EditInPlace wins over the stored flag.
                ISvgCommand sCommand = this.instance.SvgCommands[base.Name];
                if (sCommand != null) {
                    return sCommand.EditInPlace;
                }
                return this.svgeditable;
            }
            set {
                this.svgeditable = value;
            }
        }
        /// <summary>
        /// Methode gibt die Dname-ID der aktuellen PropertyGrid-Zeile wieder,
        /// oder den Wert des einzelnen Properties.
        /// </summary>
        /// <returns>Dname-ID der aktuellen PropertyGrid-Zeile.</returns>
        public string DnameID { 
            get {
                return this.dnameid;
            }
            set {
                this.dnameid = value;
            }
        }

        /// <summary>
        /// Methode gibt den Wert für Komma(Punkt)stellen der aktuellen PropertyGrid-Zeile zurück.
        /// </summary>
        public int DecimalPlaces {
            get {
                return this.decimalplaces;
            }
            set {
                this.decimalplaces = value;
            }
        }

        /// <summary>
        /// Methode gibt den MinIntValue der aktuellen PropertyGrid-Zeile wieder.
        /// </summary>
        /// <returns>MinIntValue .</returns>
        public int MinIntValue {
            get {
                return this.minintvalue;
            }
            set {
                this.minintvalue = value;
            }
        }
        /// <summary>
        /// Methode gibt den MaxIntValue der aktuellen PropertyGrid-Zeile wieder.
        /// </summary>
        /// <returns>MaxIntValue .</returns>
        public int MaxIntValue {
            get {
                return this.maxintvalue;
            }
            set {
                this.maxintvalue = value;
            }
        }

        /// <summary>
        /// Methode gibt den StepIntValue der aktuellen PropertyGrid-Zeile wieder.
        /// </summary>
        /// <returns>StepIntValue .</returns>
        public int StepIntValue {
            get {
                return this.stepintvalue;
            }
            set {
                this.stepintvalue = value;
            }
        }

        /// <summary>
        /// Methode gibt den minAngleValue der aktuellen PropertyGrid-Zeile wieder.
        /// </summary>
        /// <returns>minAngleValue .</returns>
        public double MinAngleValue {
            get {
                return this.minanglevalue;
            }
            set {
                this.minanglevalue = value;
            }
        }
        /// <summary>
        /// Methode gibt die maxAngleValue der aktuellen PropertyGrid-Zeile wieder.
        /// </summary>
        /// <returns>maxAngleValue .</returns>
        public double MaxAngleValue {
            get {
                return this.maxanglevalue;
            }
            set {
                this.maxanglevalue = value;
            }
        }

        /// <summary>
        /// Methode gibt den stepAngleValue der aktuellen PropertyGrid-Zeile wieder.
        /// </summary>
        /// <returns>stepAngleValue .</returns>
        public double StepAngleValue {
            get {
                return this.stepanglevalue;
            }
            set {
                this.stepanglevalue = value;
            }
        }
        /// <summary>
        /// Methode gibt die TextActiv_svgID der aktuellen PropertyGrid-Zeile wieder.
        /// </summary>
        /// <returns>TextActiv_svgID .</returns>
        public string TextActiv_svgID { 
            get {
                return this.textactiv_svgID;
            }
            set {
                this.textactiv_svgID = value;
            }
        }
        /// <summary>
        /// Methode gibt die TextActiv_TextID der aktuellen PropertyGrid-Zeile wieder.
        /// </summary>
        /// <returns>TextActiv_TextID .</returns>
        public string TextActiv_TextID { 
            get {
                return this.textactiv_textID;
            }
            set {
                this.textactiv_textID = value;
            }
        }

        /// <summary>
        /// Methode gibt die TextActiv_ManualControl der aktuellen PropertyGrid-Zeile wieder.
        /// </summary>
        public bool TextActiv_ManualControl {
            get {
                return this.textactiv_ManualControl;
            }
            set {
                this.textactiv_ManualControl = value;
            }
        }

        /// <summary>
        /// Methode gibt die CheckBox_svgID der aktuellen PropertyGrid-Zeile wieder.
        /// </summary>
        /// <returns>CheckBox_svgID .</returns>
        public string CheckBox_svgID { 
            get {
                return this.checkbox_svgID;
            }
            set {
                this.checkbox_svgID = value;
            }
        }

        /// <summary>
        /// Methode gibt die CheckBox_boxID der aktuellen PropertyGrid-Zeile wieder.
        /// </summary>
        /// <returns>CheckBox_boxID .</returns>
        public string CheckBox_boxID { 
            get {
                return this.checkbox_boxID;
            }
            set {
                this.checkbox_boxID = value;
            }
        }

        public GrResourcesType GrResourceType {
            get {
                return this.grResourceType;
            }
            set {
                this.grResourceType = value;
            }
        }

        /// <summary>
        /// Propertyget-Methode gibt die Instanz der Klasse wieder.
        /// </summary>
        /// <returns>die Datenklasse</returns>
        public DynamicTypeDescriptor Instance {
            get {
                return instance;
            }
        }

        /// <summary>
        /// Methode gibt den Typ des Properties wieder.
        /// Ruft die entsprechende Methode des implementierten PropertyDescriptors auf.
        /// </summary>
        /// <returns>den PropertyType der PropertyGrid-Spalten 0/ 1 </returns>
        public override Type PropertyType {
            get {
                return basePropertyDescriptor.PropertyType;
            }
        }

        /// <summary>
        /// Methode setzt den Wert der gew³nschten Eigenschaft zur³ck.
        /// Ruft die entsprechende Methode des implementierten PropertyDescriptors auf.
        /// </summary>
        /// <param name="component"> PropertyGrid</param>
        public override void ResetValue(object component)
        {
            basePropertyDescriptor.ResetValue(Instance);
        }

        /// <summary>
        /// Methode gibt zur³ck, wie der Wert einer Eigenschaft serialisiert werden soll.
        /// </summary>
        /// <returns>false f³r einen Editor/ mehrere Editoren</returns>
        public override bool ShouldSerializeValue(object component)
        {
            // Always false, so PropertyGrid never shows the value as changed from default (not
            // bold).
            return false;
        }

        /// <summary>
        /// The value that the last SetValue replaced: the old value of a change in the grid, which
        /// Mono's grid does not hand in its PropertyValueChanged event.
        /// </summary>
        internal object ReplacedValue;

        /// <summary>
        /// Methode ³bergibt einen Wert einer Eigenschaften an die Datenklasse.
        /// Ruft die entsprechende Methode des implementierten PropertyDescriptors auf.
        /// </summary>
        /// <param name="component"> PropertyGrid</param>
        /// <param name="value"> Wert der Eigenschaft und der Datenklasse</param>
        public override void SetValue(object component, object value)
        {
            ReplacedValue = basePropertyDescriptor.GetValue(Instance);
            basePropertyDescriptor.SetValue(Instance, value);
        }

        /// <summary>
        /// AttributArray-Funktion der abgeleiteten Klasse
        /// </summary>
        protected override Attribute[] AttributeArray 
        {
            get 
            {
                // Existing Category and Description attributes are replaced with the resolved
                // texts. Two more are appended, so both are present even if the base had none.
                Attribute[] newAttributes = new Attribute[base.AttributeArray.Length + 2];
                for (int i = 0; i < base.AttributeArray.Length; i++) 
                {
                    newAttributes[i] = base.AttributeArray[i];

                    if (newAttributes[i] is CategoryAttribute) {
                        newAttributes[i] = new CategoryAttribute(Category);
                    }
                    if (newAttributes[i] is DescriptionAttribute) {
                        newAttributes[i] = new DescriptionAttribute(Description);
                    }
                }

                newAttributes[base.AttributeArray.Length] = new CategoryAttribute(Category);
                newAttributes[base.AttributeArray.Length + 1] = new DescriptionAttribute(Description);

                return newAttributes;
            }
            set 
            {
                base.AttributeArray = value;
            }
        }

        /// <summary>
        /// Validates a value is valid given the <see cref="PropertyDescriptor"/> of a
        /// DynamicObject.
        /// 
        /// This will consult the registered commands to see if a value is valid and throws an exception
        /// accordingly. Note that no exception is thrown when the component is not a DynamicObject or
        /// when the descriptor is null.
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="context"></param>
        /// <returns></returns>
        public static object Validate(object obj, ITypeDescriptorContext context) {
            // Without a context the value is returned unchanged.
            return context != null ? Validate(obj, context.PropertyDescriptor) : obj;
        }

        /// <summary>
        /// Validates a value is valid given the <see cref="PropertyDescriptor"/> of a
        /// DynamicObject.
        /// 
        /// This will consult the registered commands to see if a value is valid and throws an exception
        /// accordingly. Note that no exception is thrown when the component is not a DynamicObject or
        /// when the descriptor is null.
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="descriptor"></param>
        /// <returns></returns>
        public static object Validate(object obj, PropertyDescriptor descriptor) {
            // Only DynamicPropertyDescriptor carries validation commands. For any other descriptor
            // the value passes unchanged.
            if (descriptor != null && descriptor is DynamicPropertyDescriptor) {
                DynamicPropertyDescriptor dpd = (DynamicPropertyDescriptor)descriptor;

                IValidationCommand vc = dpd.Instance.PropertyValidationCommands[dpd.Name];
                    
                if (vc != null) {
                    FailureArgs args = new FailureArgs();

                    if (!vc.isValid(obj, args)) {
                        // The failure details filled in by the command are turned into the thrown
                        // exception. A valid value is returned as is.
                        throw args.FromFailureException();
                    }
                }
            }

            return obj;
        }
    }
}
