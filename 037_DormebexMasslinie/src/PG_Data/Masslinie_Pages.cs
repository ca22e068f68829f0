/*
 * Pairs one dimension-line settings object with one laying-text settings object and exposes them
 * as MasslinieInput and VerlegetextInput, at property order 0 and 1 in category IDS_PAGES. The
 * constructor that takes an item name chooses both concrete classes, so the pair matches the
 * selected type. NPMasslinieUC reads both properties when saving last state and replaces them with
 * the objects it reads back when restoring it.
 */
using System.ComponentModel;
using Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Masslinie.StringTables;
using Dormebex.PropertyGrid.Types;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Masslinie.Editors;
using Dormebex.Masslinie.TypeConverters;
using System.Xml.Serialization;
using System.Windows.Forms.Design;

namespace Dormebex.Masslinie.PG_Data
{
   /// <summary>
   /// PropertyTabPage
   /// </summary>
   [GlobalizedTypeAttribute(BaseName = "NPMasslinieStringTable")]
   public  class  Masslinie_Pages : PropertyTabPagesBaseClass
   {
            #region Member
            private MasslinieBase   m_masslinie;
            private VerlegetextBase m_verlegetext;
            #endregion
            #region Constructors

            public Masslinie_Pages() : base()
            {
               m_masslinie			   = new MasslinieAB();
               m_verlegetext			= new VerlegetextABD();
            }

            /// <summary>
            /// This constructor has no explicit base call, but C# still runs the parameterless base
            /// constructor, just as the other constructor does explicitly.
            /// </summary>
            public Masslinie_Pages(string selectedItem)
            {
               // Item names map to classes as follows: A and B give MasslinieAB with
               // VerlegetextABD, C gives MasslinieC with VerlegetextC, D gives MasslinieD with
               // VerlegetextABD, and E gives MasslinieE with VerlegetextE. Matching is
               // case-sensitive, so "masslinientyp_c" falls through to default.
               switch (selectedItem)
               {
                  case "Masslinientyp_A":
                  case "Masslinientyp_B":
                     m_masslinie			   = new MasslinieAB();
                     m_verlegetext			= new VerlegetextABD();
                     break;

                  case "Masslinientyp_C":
                     m_masslinie			   = new MasslinieC();
                     m_verlegetext			= new VerlegetextC();
                     break;

                  case "Masslinientyp_D":
                     m_masslinie			   = new MasslinieD();
                     m_verlegetext			= new VerlegetextABD();
                     break;

                  case "Masslinientyp_E":
                     m_masslinie			   = new MasslinieE();
                     m_verlegetext			= new VerlegetextE();
                     break;

                  // Any other name, including null, gets the same pair as types A and B, so
                  // neither field is left null. A null string in a switch matches only the default
                  // case.
                  default:
                     m_masslinie			   = new MasslinieAB();
                     m_verlegetext			= new VerlegetextABD();
                     break;
               }
            }
            #endregion
          #region Properties

          [GlobalizedPropertyAttribute
                ( 
                      CategoryId = "IDS_PAGES"
                  ,   DisplayNameId = "IDS_MASSLINIE"
                  ,   DescriptionId = "IDS_MASSLINIE_DESC"
                  ,   CategoryOrder=1
                )]
          [PropertyOrderAttribute(0)]

          [System.ComponentModel.BrowsableAttribute(true)]
          public  MasslinieBase   MasslinieInput
          {
             get { return m_masslinie;	}
             // The setter accepts any subclass or null. NPMasslinieUC's Read_LastState assigns the
             // object it read back through this property.
             set { m_masslinie = value;	}
          }

          [GlobalizedPropertyAttribute
            ( 
                  CategoryId = "IDS_PAGES"
                  ,  DisplayNameId = "IDS_VERLEGETEXT"
               ,  DescriptionId = "IDS_VERLEGETEXT_DESC"
               ,  CategoryOrder=1
            )]
          [PropertyOrderAttribute(1)]
          [System.ComponentModel.BrowsableAttribute(true)]
          public VerlegetextBase VerlegetextInput
          {
             get { return m_verlegetext; }
             set { m_verlegetext = value;	}
          }
          #endregion
       }
}
