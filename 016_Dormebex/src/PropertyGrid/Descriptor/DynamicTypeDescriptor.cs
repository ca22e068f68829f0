/*
 * Acts as a custom type descriptor, so a property grid shows this object's properties through
 * rules held in command collections instead of plain reflection. EndInit fills the property,
 * category and validation command collections from the reflected properties while they are still
 * empty, and callers or subclasses can change those commands afterwards, for example to hide a
 * property or a whole category. GetProperties(Attribute[]) then reads the commands to drop hidden
 * properties, wraps the rest in DynamicPropertyDescriptor objects carrying description, display
 * name, order, converter settings and editor, and returns them through the inherited Sort. Every
 * lookup of reflected metadata passes true for noCustomTypeDesc, so it reads the class itself and
 * never re-enters this object's own descriptor methods.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;
using System.Reflection;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Utils;
using System.Resources;

namespace Dormebex.PropertyGrid.Descriptor
{
    /// <summary>
    /// Definiert die Type Desskription
    /// </summary>
    public class DynamicTypeDescriptor : PropertySorter, ICustomTypeDescriptor, ISupportInitialize
    {
        /// <summary>
        /// Last property set built by either GetProperties overload; the parameterless overload
        /// builds it only while it is null, so after a call with attributes it returns that
        /// filtered, command-driven set instead of a fresh unfiltered one.
        /// </summary>
        private PropertyDescriptorCollection dynamicProps;
        /// <summary>
        /// Backing fields for the command collections below; each is created on first access
        /// through its property, not in the constructor.
        /// </summary>
        private PropertyCommands _PropertyCommands;
        private CategoryCommands _CategoryCommands;
        private PropertyValidationCommands _PropertyValidationCommands;
        private DisplayNameCommands _DisplayNameCommands;
        private UITypeEditorExCommands _UITypeEditorExCommands;
        private SvgCommands _SvgCommands;
        /// <summary>
        /// Stays null until assigned through the ResourceManager property; nothing here creates it.
        /// </summary>
        private ResourceManager _ResourceManager;

        /// <summary>
        /// Definiert die Property Commands 
        /// </summary>
        [Browsable(false)]
        [XmlIgnore()]
        [Category("Property Control")]
        public PropertyCommands PropertyCommands
        {
            get
            {
                // Lazy creation means this getter never returns null, which EndInit and
                // GetProperties rely on when they read Count or index the collection without a
                // null check.
                if (_PropertyCommands == null)
                {
                    _PropertyCommands = new PropertyCommands();
                }

                return _PropertyCommands;
            }
        }

        /// <summary>
        /// Definiert die Category Commands 
        /// </summary>
        [XmlIgnore()]
        [Category("Property Control")]
        [Browsable(false)]
        public CategoryCommands CategoryCommands
        {
            get
            {
                // Same lazy pattern; FillCatCommColl and the category visibility check in
                // GetProperties share this one instance.
                if (_CategoryCommands == null)
                {
                    _CategoryCommands = new CategoryCommands();
                }

                return _CategoryCommands;
            }
        }

        /// <summary>
        /// Definiert die Property Validation Commands 
        /// </summary>
        [Category("Property Control")]
        [Browsable(false)]
        [XmlIgnore()]
        public PropertyValidationCommands PropertyValidationCommands
        {
            get
            {
                if (_PropertyValidationCommands == null)
                {
                    _PropertyValidationCommands = new PropertyValidationCommands();
                }

                return _PropertyValidationCommands;
            }
        }

        /// <summary>
        /// Definiert die Display Name Commands 
        /// </summary>
        [XmlIgnore()]
        [Category("Property Control")]
        [Browsable(false)]
        public DisplayNameCommands DisplayNameCommands
        {
            get
            {
                if (_DisplayNameCommands == null)
                {
                    _DisplayNameCommands = new DisplayNameCommands();
                }

                return _DisplayNameCommands;
            }
        }

        /// <summary>
        /// Definiert die User Type Editor Ex Commands 
        /// </summary>
        [Category("Property Control")]
        [Browsable(false)]
        [XmlIgnore()]
        public UITypeEditorExCommands UITypeEditorExCommands
        {
            get
            {
                if (_UITypeEditorExCommands == null)
                {
                    _UITypeEditorExCommands = new UITypeEditorExCommands();
                }

                return _UITypeEditorExCommands;
            }
        }

        /// <summary>
        /// Definiert die Svg Commands 
        /// </summary>
        [XmlIgnore()]
        [Browsable(false)]
        [Category("Property Control")]
        public SvgCommands SvgCommands
        {
            get
            {
                if (_SvgCommands == null)
                {
                    _SvgCommands = new SvgCommands();
                }

                return _SvgCommands;
            }
        }

        /// <summary>
        /// Definiert den Resource Manager 
        /// </summary>
        [XmlIgnore()]
        [Category("Property Control")]
        [Browsable(false)]
        public ResourceManager ResourceManager
        {
            get
            {
                // Unlike the command collections, this is not created on demand and may return
                // null.
                return _ResourceManager;
            }

            set
            {
                _ResourceManager = value; ;
            }
        }

        /// <summary>
        /// Definiert die Type Description
        /// </summary>
        public DynamicTypeDescriptor()
        {

        }
        
        /// <summary>
        /// Under the System.ComponentModel ShouldSerialize naming convention, returning true
        /// reports PropertyCommands as always changed from its default; the two methods below do
        /// the same for their collections.
        /// </summary>
        public bool ShouldSerializePropertyCommands()
        {
            return true;

        }

        public bool ShouldSerializeCategoryCommands()
        {
            return true;
        }

        public bool ShouldSerializePropertyValidationCommands()
        {
            return true;
        }


        /// <summary>
        /// Zuweisung der Property Validation Commands
        /// </summary>
        protected void FillPropValidCommColl()
        {
            // Passing true reads the plain reflected properties, so this class's own filtering
            // GetProperties is not called back into.
            PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this, true);

            PropertyValidationCommand validationCommand;

            foreach (PropertyDescriptor pd in pdc)
            {
                // Design-time-only and non-browsable properties, as well as the "Property Control"
                // members, get no command; EndInit calls this only while the collection is empty.
                if (!pd.DesignTimeOnly && pd.IsBrowsable)
                {
                    if (pd.Category != "Property Control")
                    {
                        validationCommand = new PropertyValidationCommand(pd.Name);
                        PropertyValidationCommands.Add(validationCommand);
                    }
                }
            }
        }

        /// <summary>
        /// Zuweisung der Property Commands
        /// </summary>
        protected void FillPropCommColl()
        {
            PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this, true);

            PropertyCommand propertyCommand;

            foreach (PropertyDescriptor pd in pdc)
            {
                if (!pd.DesignTimeOnly && pd.IsBrowsable)
                {
                    if (pd.Category != "Property Control")
                    {
                        // IsBrowsable is always true here because of the filter above, so each new
                        // command starts browsable; IsReadOnly is copied from the reflected
                        // property.
                        propertyCommand = new PropertyCommand(pd.Name, pd.IsBrowsable, pd.IsReadOnly);
                        PropertyCommands.Add(propertyCommand);
                    }
                }

            }

           
        }

        /// <summary>
        /// Zuweisung der Category Commands 
        /// </summary>
        protected void FillCatCommColl()
        {
            PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this, true);

            CategoryCommand categoryCommand;

            foreach (PropertyDescriptor pd in pdc)
            {
                if (!pd.DesignTimeOnly && pd.IsBrowsable)
                {
                    if (pd.Category != "Property Control")
                    {
                        // Every category starts visible; because many properties share one
                        // category, Contains is checked so Add runs only when no matching entry is
                        // found.
                        categoryCommand = new CategoryCommand(pd.Category, true);

                        if (!this.CategoryCommands.Contains(categoryCommand))
                        {
                            this.CategoryCommands.Add(categoryCommand);
                        }
                    }
                }

            }
        }


        /// <summary>
        /// Initialisierung der Commandv
        /// </summary>
        public virtual void BeginInit()
        {

        }

        /// <summary>
        /// Ende der Initialisierung der Commands
        /// </summary>
        public virtual void EndInit()
        {
            // Each collection is filled only when empty, so commands already present before
            // EndInit, for example added by a subclass, are kept, and a second EndInit call adds
            // nothing.
            if (this.PropertyCommands.Count == 0)
            {
                FillPropCommColl();
            }

            if (this.CategoryCommands.Count == 0)
            {
                FillCatCommColl();
            }

            if (this.PropertyValidationCommands.Count == 0)
            {
                FillPropValidCommColl();
            }


        }




        #region IDispatch Members

        /// <summary>
        /// Gibt die Commands des Properties wieder
        /// </summary>
        /// <returns></returns>
        public PropertyCommand[] GetPropertyCommands()
        {
            // Unlike FillPropCommColl, this covers every reflected property, including
            // non-browsable and "Property Control" ones, and builds new commands on each call
            // without touching PropertyCommands; the array has one entry per property, in
            // collection order.
            PropertyDescriptorCollection col = TypeDescriptor.GetProperties(this,true);
            PropertyCommand[] specs = new PropertyCommand[col.Count];
            for (int i=0;i<col.Count;i++)
            {
                specs[i] = new PropertyCommand(col[i].Name, col[i].IsBrowsable,col[i].IsReadOnly);
            }

            return specs;
        }

        #endregion

        #region ICustomTypeDescriptor Members

        /// <summary>
        /// Gibt den Klassenamen der Description wieder
        /// </summary>
        /// <returns></returns>
        public virtual string GetClassName()
        {

            // The true argument makes TypeDescriptor answer from the type's metadata instead of
            // calling this ICustomTypeDescriptor implementation, which would recurse without end;
            // the same holds for each pass-through method below.
            return TypeDescriptor.GetClassName(this, true);
        }

        /// <summary>
        /// Gibt die Attribute wieder
        /// </summary>
        /// <returns></returns>
        public virtual AttributeCollection GetAttributes()
        {
            return TypeDescriptor.GetAttributes(this, true);
        }

        /// <summary>
        /// Gibt den Component Namen wieder
        /// </summary>
        /// <returns></returns>
        public virtual string GetComponentName()
        {
            return TypeDescriptor.GetComponentName(this, true);
        }

        /// <summary>
        /// Gibt den Converter wieder
        /// </summary>
        /// <returns></returns>
        public virtual TypeConverter GetConverter()
        {
            return TypeDescriptor.GetConverter(this, true);
        }

        /// <summary>
        /// Gibt den Standard Event wieder
        /// </summary>
        /// <returns></returns>
        public virtual EventDescriptor GetDefaultEvent()
        {
            return TypeDescriptor.GetDefaultEvent(this, true);
        }

        /// <summary>
        /// Gibt die Standard Property wieder
        /// </summary>
        /// <returns></returns>
        public virtual PropertyDescriptor GetDefaultProperty()
        {
            return TypeDescriptor.GetDefaultProperty(this, true);
        }

        /// <summary>
        /// Gibt den Editor wieder
        /// </summary>
        /// <param name="editorBaseType"></param>
        /// <returns></returns>
        public virtual object GetEditor(Type editorBaseType)
        {
            // The editor for the whole object comes from reflection; per-property editors are set
            // on the DynamicPropertyDescriptor instances built in GetProperties.
            return TypeDescriptor.GetEditor(this, editorBaseType, true);
        }
        

        /// <summary>
        /// Gibt die Events wieder
        /// </summary>
        /// <param name="attributes"></param>
        /// <returns></returns>
        public virtual EventDescriptorCollection GetEvents(Attribute[] attributes)
        {
            return TypeDescriptor.GetEvents(this, attributes, true);
        }

       

        /// <summary>
        /// Gibt die Events wieder
        /// </summary>
        /// <returns></returns>
        public virtual EventDescriptorCollection GetEvents()
        {
            return TypeDescriptor.GetEvents(this, true);
        }

        /// <summary>
        /// Gibt die Properties wieder
        /// </summary>
        /// <param name="attributes"></param>
        /// <returns></returns>
        public virtual PropertyDescriptorCollection GetProperties(Attribute[] attributes)
        {
            // The caller's attribute filter, which a PropertyGrid usually supplies, is applied by
            // TypeDescriptor before any command rule runs.
            PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this, attributes, true);
            // A new collection replaces the cached one on each call, so property or category
            // commands changed since the last call take effect the next time the grid asks.
            dynamicProps = new PropertyDescriptorCollection(null);

            // Zuweisung nach "Category" und "DisplayName"
            string propTypeDescrPDName; 
            string propDescr;
            string propDisplayName;
            string propNameID;
            DynamicPropertyDescriptor propertyDescriptor;


            // Zuweisen der Command Eigenschaften
            // Category 
            // Description 
            // Displayname
            // ReadOnly
            // Visible

            foreach (PropertyDescriptor pd in pdc)
            {
                 // Properties in the "Erweiterbare Objekt" category are shown only when a matching
                 // property command exists and is visible; a missing command hides them, the
                 // opposite of the default for other categories.
                 if (pd.Category== "Erweiterbare Objekt")
                {
                    
                        // The command is looked up under the name NameFuerTypeDescription derives
                        // from pd.Name, not under pd.Name itself.
                        propTypeDescrPDName = PropertyCommands.NameFuerTypeDescription(pd.Name);
                        if ((PropertyCommands[propTypeDescrPDName] != null) && (PropertyCommands[propTypeDescrPDName].Visible)
                        )
                        {
                            propDescr = PropertyCommands[propTypeDescrPDName].Beschreibung;
                           
                            propDisplayName = PropertyCommands[propTypeDescrPDName].NameText;
                            propNameID = PropertyCommands[propTypeDescrPDName].NameID;
                            propertyDescriptor = null;

                            // A non-null LVMenuList gives the descriptor a ListViewMenu_Editor,
                            // which is filled with the list further down, after construction.
                            if (PropertyCommands[propTypeDescrPDName].LVMenuList != null)
                            {
                                Dormebex.BeltaNo.KonverterBase.ListViewMenu_Editor lc = new Dormebex.BeltaNo.KonverterBase.ListViewMenu_Editor();
                                
                                

                                // Erstelle eine PropertyDescription mit interntem ID
                                propertyDescriptor = new DynamicPropertyDescriptor(this, pd, propDescr, propDisplayName, propNameID, lc);
                            }
                            else
                            {
                                // Erstelle eine PropertyDescription mit interntem ID
                                propertyDescriptor = new DynamicPropertyDescriptor(this, pd, propDescr, propDisplayName, propNameID, null);
                            }

                            // A PropertyOrder of -1 or below leaves Prorder as the constructor set
                            // it; 0 or more overrides it.
                            if (PropertyCommands[propTypeDescrPDName].PropertyOrder > -1)
                            {
                                propertyDescriptor.Prorder = PropertyCommands[propTypeDescrPDName].PropertyOrder;
                            }


                            // A non-empty PDMenuName requires the descriptor's converter to be an
                            // FNameConverter, since the cast throws InvalidCastException for any
                            // other converter; the menu entries come from PDMenuList, not from
                            // PDMenuName.
                            if (PropertyCommands[propTypeDescrPDName].PDMenuName != string.Empty)
                            {
                                ((Dormebex.BeltaNo.KonverterBase.FNameConverter)(propertyDescriptor.Converter)).InitString(PropertyCommands[propTypeDescrPDName].PDMenuList);

                            }

                            // Only an Fdouble converter takes UmrandStelle here; a
                            // Converter_Dimension receives it below as DecimalPlaces instead.
                            if ((propertyDescriptor.Converter is Dormebex.BeltaNo.KonverterBase.Fdouble))
                            {
                                ((Dormebex.BeltaNo.KonverterBase.Fdouble)(propertyDescriptor.Converter)).UmrandungStelle = PropertyCommands[propTypeDescrPDName].UmrandStelle;
                            }


                            // DecimalPlaces
                            // for dimension
                            if (propertyDescriptor.Converter is Dormebex.TypeConverters.Converter_Dimension)
                            {
                                // The absolute value is used, so an UmrandStelle of -2 and one of
                                // 2 both give 2 decimal places.
                                propertyDescriptor.DecimalPlaces =(UInt16)(Math.Abs(PropertyCommands[propTypeDescrPDName].UmrandStelle));

                            }


                            if (PropertyCommands[propTypeDescrPDName].LVMenuList != null)
                            {

                                // GetEditor(null) is expected to return the ListViewMenu_Editor
                                // passed to the constructor above; any other editor type makes
                                // this cast throw.
                                Dormebex.BeltaNo.KonverterBase.ListViewMenu_Editor ppp = (Dormebex.BeltaNo.KonverterBase.ListViewMenu_Editor)propertyDescriptor.GetEditor(null);
                                ppp.InitListViewMenu(PropertyCommands[propTypeDescrPDName].LVMenuList);

                            }




                            // Reached only when the command exists and is visible, so hidden or
                            // uncommanded properties of this category never enter the collection.
                            dynamicProps.Add(propertyDescriptor);
                        }
                    }
                else if (pd.Category != "Property Control")
                {
                    // --> CategoryCommand vorhanden ?

                    if ((PropertyCommands[pd.Name] == null ||
                     PropertyCommands[pd.Name].Visible))
                    {
                        // Other properties are shown by default: they are hidden only when their
                        // own property command, or the command for their category, exists with
                        // Visible false; "Property Control" members never reach this branch.
                        if ((CategoryCommands[pd.Category] == null ||
                            CategoryCommands[pd.Category].Visible))
                        {
                            // The description defaults to empty when no property command exists;
                            // display name and name ID are always empty in this branch.
                            propDescr = string.Empty;

                            if (PropertyCommands[pd.Name] != null)
                            {
                                propDescr = PropertyCommands[pd.Name].Beschreibung;
                            }
                            
                            // Erstelle eine PropertyDescription mit internetm ID
                            propertyDescriptor = new DynamicPropertyDescriptor(this, pd, propDescr, string.Empty, string.Empty, null);

                            if (PropertyCommands[pd.Name] != null)
                            {
                                // Same order rule as above: only values of 0 or more override
                                // Prorder.
                                if (PropertyCommands[pd.Name].PropertyOrder > -1)
                                {
                                    propertyDescriptor.Prorder = PropertyCommands[pd.Name].PropertyOrder;
                                }
                            }
                            
                            dynamicProps.Add(propertyDescriptor);
                        }
                    }
                }
            }

            // Nach Category und DisplayName geordnet
            return Sort(dynamicProps);
        }
        
        /// <summary>
        /// Gibt die Properties wieder
        /// </summary>
        /// <returns></returns>
        public virtual PropertyDescriptorCollection GetProperties()
        {

            // Builds an unfiltered wrapper around every reflected property only when nothing is
            // cached; otherwise it reuses dynamicProps, which may hold the filtered set from the
            // attribute overload.
            if (this.dynamicProps == null)
            {
                PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this, true);

                // Zuweisung nach "Category" und "DisplayName"

                dynamicProps = new PropertyDescriptorCollection(null);


                foreach (PropertyDescriptor pd in pdc)
                {
                    // No command rules apply here: each descriptor gets an empty description,
                    // display name and ID, and no editor.
                    dynamicProps.Add(new DynamicPropertyDescriptor(this, pd, string.Empty, string.Empty, string.Empty, null));

                }
            }

            // Nach Category und DisplayName geordnet
            return Sort(dynamicProps);
        }


        /// <summary>
        /// Gibt das Property Owner wieder
        /// </summary>
        /// <param name="pd"></param>
        /// <returns></returns>
        public virtual object GetPropertyOwner(PropertyDescriptor pd)
        {
            // Returning this makes the grid read and write every descriptor's value on this object
            // itself.
            return this;
        }


        #endregion
    }
}
