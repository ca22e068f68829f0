using Dormebex.Interfaces;
using System;

namespace Dormebex.PropertyGrid.Attribut
    {
    /// <summary>
    /// Ermöglicht das Setzen des Typen einer Resource.
    /// 
    /// Dies ist notwendig, wenn nur die Id angegebn wird aber nicht der Typ,
    /// da dann der Typ im PEditor nicht gesetzt sind.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Property)]
    public class PropertyGrResourcesTypeAttribute : Attribute
        {
        /// <summary>
        /// Holds the resource type that an attribute declares when a class or property gives only a
        /// resource ID.
        /// </summary>
        private GrResourcesType m_ResourceType;

        /// <summary>
        /// The type is fixed when the attribute is declared. The setter lets code change it at run
        /// time on this attribute instance.
        /// </summary>
        public PropertyGrResourcesTypeAttribute(GrResourcesType resourceType)
            {
            m_ResourceType = resourceType;
            }

        public GrResourcesType GrResourceType
            {
            get
                {
                return m_ResourceType;
                }
            set
                {
                m_ResourceType = value;
                }
            }
        }
    }
