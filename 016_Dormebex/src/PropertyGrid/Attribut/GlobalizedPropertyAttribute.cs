/*
 * Attribute for properties that stores resource keys for the display name, description, category
 * and read-only state, along with a base name, a category order, a same-display-name number and a
 * local-string-table flag. The class only holds values. Its two static SetAttributes overloads
 * walk a property's attribute collection and overwrite keys on every GlobalizedPropertyAttribute
 * they find. This lets a caller retarget the attributes already attached to a property rather than
 * build new ones. The first overload sets the display-name, description and category keys, and the
 * second sets the read-only key.
 */
using System;
using System.ComponentModel;

namespace Dormebex.PropertyGrid.Attribut
    {
    [AttributeUsage(AttributeTargets.Property)]
    public class GlobalizedPropertyAttribute : Attribute
        {
        private string baseName;
        private string displayNameId;
        private string descriptionId;
        private string categoryId;
        private string isReadOnlyId;

        /// <summary>
        /// Both integers stay 0 when a usage does not set them by named argument.
        /// </summary>
        private int categoryOrder;
        private int samedisplayname;

        /// <summary>
        /// Stays false unless a usage sets LocalStringTable = true.
        /// </summary>
        private bool localStringTable = false;          // stringtable im SVG

        public string BaseName
            {
            get
                {
                return baseName;
                }
            set
                {
                baseName = value;
                }
            }

        public string DisplayNameId
            {
            get
                {
                return displayNameId;
                }
            set
                {
                displayNameId = value;
                }
            }

        public string DescriptionId
            {
            get
                {
                return descriptionId;
                }
            set
                {
                descriptionId = value;
                }
            }

        public string CategoryId
            {
            get
                {
                return categoryId;
                }
            set
                {
                categoryId = value;
                }
            }

        public int CategoryOrder
            {
            get
                {
                return categoryOrder;
                }
            set
                {
                categoryOrder = value;
                }
            }


        public int SameDisplayName
            {
            get
                {
                return samedisplayname;
                }
            set
                {
                samedisplayname = value;
                }
            }

        public string IsReadOnlyId
            {
            get
                {
                return isReadOnlyId;
                }
            set
                {
                isReadOnlyId = value;
                }
            }

        public bool LocalStringTable
            {
            get
                {
                return localStringTable;
                }
            set
                {
                localStringTable = value;
                }
            }

        /// <summary>
        /// Every matching attribute in the collection is changed, not just the first, and an empty
        /// collection changes nothing. A null argument means "keep the current key": for example,
        /// ("Name", null, null) replaces only DisplayNameId. An empty string is not null, so it
        /// does overwrite the key.
        /// </summary>
        public static void SetAttributes(AttributeCollection Attributes, string displayNameId_string, string descriptionId_string, string categoryId_string)
            {
            foreach (Attribute attrib in Attributes)
                {
                if (attrib is GlobalizedPropertyAttribute)
                    {
                    if (displayNameId_string != null)
                        (attrib as GlobalizedPropertyAttribute).DisplayNameId = displayNameId_string;
                    if (descriptionId_string != null)
                        (attrib as GlobalizedPropertyAttribute).DescriptionId = descriptionId_string;
                    if (categoryId_string != null)
                        (attrib as GlobalizedPropertyAttribute).CategoryId = categoryId_string;
                    }
                }
            }

        /// <summary>
        /// Only the exact, case-sensitive strings "yes" and "no" are stored. Null, "Yes", "true" or
        /// any other text leaves the existing IsReadOnlyId unchanged. The field is written
        /// directly, which has the same effect as the setter because the setter only assigns.
        /// </summary>
        public static void SetAttributes(AttributeCollection Attributes, string readOnly)
            {
            foreach (Attribute attrib in Attributes)
                {
                if (attrib is GlobalizedPropertyAttribute)
                    {
                    if (readOnly != null)
                        {
                        if (readOnly == "yes" || readOnly == "no")
                            (attrib as GlobalizedPropertyAttribute).isReadOnlyId = readOnly;
                        }
                    }
                }
            }
        }
    }
