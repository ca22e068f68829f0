/*
 * Holds an array of PG_BaseClass objects as an AllDataBaseClass record and exposes it through
 * PGClass so a property grid can list it.
 */
using System.Xml.Serialization;
using System.Windows.Forms;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.ComponentModel.Design;
using Dormebex.Resource;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Utils;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.Collection
{
    public class CollectionDataClass : AllDataBaseClass
    {
         private PG_BaseClass[] m_PGClass;

        [Browsable(true)]
         public PG_BaseClass[] PGClass
         {
             get { return m_PGClass; }
             set { m_PGClass = value; }

         }

        public CollectionDataClass() {}
    }

}
