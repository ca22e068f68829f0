/*
 * Holds the anchor settings of one element so they can be edited in a property grid and stored as
 * XML. The settings form twelve groups, and each group is a bool that switches an anchor on, plus
 * a wall object and a column object of type PG_InputFixtureLage_Data. The constructor builds every
 * pair object, registers one PropertyCommand per property name and then calls SetVisibility.
 * SetVisibility hides all thirty-six entries and shows again only the groups that suit the current
 * FtElementType, and a group's pair only while its bool is true. Setting FtElementType or any bool
 * calls SetVisibility again, and the bool setters then raise OnExpandGridItem.
 */
using Dormebex.DordaVik;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using System.ComponentModel;
using System.Xml.Serialization;
using Dormebex.UITypeEditors;
using Dormebex.TypeConverters;
using Dormebex.Interfaces;
using Dormebex.FertigteileGUI.PG_Data;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
	/// <summary>
	/// Every browsable property follows one numbering scheme. Group k, counted from 0, has its bool
	/// at PropertyOrder 3k, its _Wall at 3k+1 and its _Column at 3k+2, and all three share
	/// CategoryOrder k+1. The bool setters pass exactly these numbers to OnExpandGridItem. So
	/// inserting, removing or reordering a group means renumbering the attributes and the event
	/// arguments of every later group together.
	/// </summary>
	[GlobalizedType(BaseName="WallPanelGUIStringTable")]
	public class PG_WandTafelEBT_Data:PG_BaseClass
	{

		#region Delegates and Events (EventHandler)
		/// <summary>
		/// Raised only from the twelve bool setters, twice per assignment. The arguments are the
		/// CategoryOrder and PropertyOrder of the group's _Wall property and then of its _Column
		/// property. The constructor and the SetTheEBT_Data_* methods write fields directly, and
		/// the FtElementType setter raises nothing, so none of them fire it.
		/// </summary>
		public override event OnExpandGridItemDelegate OnExpandGridItem;	// OnExpandGridItemEvent
		#endregion

		/// <summary>
		/// Decides which element family's groups SetVisibility offers. The constructor never
		/// assigns it, so a new instance keeps the enum's default value until FtElementType is set.
		/// If that default is not one of the four values SetVisibility tests, every entry stays
		/// hidden.
		/// </summary>
		NmFtElementType			m_FtElementType;
		
		/// <summary>
		/// Standard family, which runs through the _Main group at field 55 and is offered only for
		/// ftWdormeRiok and ftStanchion. In each group the bool only steers what SetVisibility
		/// shows. The _Wall and _Column objects exist from construction on and keep their contents
		/// whether the bool is true or false.
		/// </summary>
		bool							m_bLowerAnchorStdEle;
		PG_InputFixtureLage_Data	m_LowerAnchorStdEle_Wall;
		PG_InputFixtureLage_Data	m_LowerAnchorStdEle_Column;

		/// <summary>
		/// The Inside and Edge groups here get EinbauteilLage 1 in the constructor, while the lower
		/// group above gets 3.
		/// </summary>
		bool							m_bUpperAnchorStdEleColInside;
		PG_InputFixtureLage_Data	m_UpperAnchorStdEleColInside_Wall;
		PG_InputFixtureLage_Data	m_UpperAnchorStdEleColInside_Column;

		bool							m_bUpperAnchorStdEleColEdge;
		PG_InputFixtureLage_Data	m_UpperAnchorStdEleColEdge_Wall;
		PG_InputFixtureLage_Data	m_UpperAnchorStdEleColEdge_Column;

		/// <summary>
		/// The five Uppermost groups from here on all get EinbauteilLage 2 in the constructor, for
		/// both the wall and the column object.
		/// </summary>
		bool							m_bUppermostAnchorStdEleColFacade;
		PG_InputFixtureLage_Data	m_UppermostAnchorStdEleColFacade_Wall;
		PG_InputFixtureLage_Data	m_UppermostAnchorStdEleColFacade_Column;

		bool							m_bUppermostAnchorStdEleColEdgeTooth;
		PG_InputFixtureLage_Data	m_UppermostAnchorStdEleColEdgeTooth_Wall;
		PG_InputFixtureLage_Data	m_UppermostAnchorStdEleColEdgeTooth_Column;

		/// <summary>
		/// Differs from m_bUpperAnchorStdEleColEdge at field 33 only by "most". The two are
		/// separate groups with their own fields, category ids and PropertyCommand names, so a slip
		/// between the two names would silently address the wrong entry.
		/// </summary>
		bool							m_bUppermostAnchorStdEleColEdge;
		PG_InputFixtureLage_Data	m_UppermostAnchorStdEleColEdge_Wall;
		PG_InputFixtureLage_Data	m_UppermostAnchorStdEleColEdge_Column;
		
		bool							m_bUppermostAnchorStdEleColMainTooth;
		PG_InputFixtureLage_Data	m_UppermostAnchorStdEleColMainTooth_Wall;
		PG_InputFixtureLage_Data	m_UppermostAnchorStdEleColMainTooth_Column;

		bool							m_bUppermostAnchorStdEleColMain;
		PG_InputFixtureLage_Data	m_UppermostAnchorStdEleColMain_Wall;
		PG_InputFixtureLage_Data	m_UppermostAnchorStdEleColMain_Column;

		/// <summary>
		/// Base family, offered only when FtElementType is ftBaseElem. It is copied only by
		/// SetTheEBT_Data_BaseElem.
		/// </summary>
		bool							m_bLowerAnchorBaseEle;
		PG_InputFixtureLage_Data	m_LowerAnchorBaseEle_Wall;
		PG_InputFixtureLage_Data	m_LowerAnchorBaseEle_Column;

		bool							m_bUpperAnchorBaseEle;
		PG_InputFixtureLage_Data	m_UpperAnchorBaseEle_Wall;
		PG_InputFixtureLage_Data	m_UpperAnchorBaseEle_Column;

		/// <summary>
		/// Curtain family, offered only when FtElementType is ftCurtainEle. It is copied only by
		/// SetTheEBT_Data_CurtainElem.
		/// </summary>
		bool							m_bLowerAnchorCurtainEle;
		PG_InputFixtureLage_Data	m_LowerAnchorCurtainEle_Wall;
		PG_InputFixtureLage_Data	m_LowerAnchorCurtainEle_Column;

		bool							m_bUpperAnchorCurtainEle;
		PG_InputFixtureLage_Data	m_UpperAnchorCurtainEle_Wall;
		PG_InputFixtureLage_Data	m_UpperAnchorCurtainEle_Column;

		/// <summary>
		/// Hidden from the grid by Browsable(false), so code must set it. No grid entry ever
		/// changes it.
		/// </summary>
		[Browsable(false)]
		public NmFtElementType FtElementType{
			get{ return m_FtElementType; }
			// Storing the value before SetVisibility matters, because SetVisibility reads the
			// field. The bools are left alone, so switching the type and back brings back the
			// pairs that were enabled for the earlier family. This setter raises no
			// OnExpandGridItem.
			set{ m_FtElementType = value; SetVisibility();}
		}
		//@EA StdEle (Einbauteil über Achsmass für Wandtafel oder Stütze)

		[PropertyOrderAttribute(0)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_UNTEN", CategoryOrder=1, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bLowerAnchorStdEle")]
		public bool bLowerAnchorStdEle{
			// Group 0: PropertyOrder 0, CategoryOrder 1.
			get{ return m_bLowerAnchorStdEle; }
			// The field is written before SetVisibility, which reads it to decide whether
			// LowerAnchorStdEle_Wall and LowerAnchorStdEle_Column show. The setter does not
			// compare old and new values. Assigning the same value again still refreshes
			// visibility and raises both events, and so does assigning false.
			set{ m_bLowerAnchorStdEle = value;
				SetVisibility();
				// Raising a field-like event with no subscribers would throw
				// NullReferenceException, so the calls are skipped when nobody listens.
				if( OnExpandGridItem!=null )
				{
					// For example, (1, 1) and (1, 2) are CategoryOrder 1 with PropertyOrder 1 for
					// LowerAnchorStdEle_Wall, and PropertyOrder 2 for LowerAnchorStdEle_Column.
					OnExpandGridItem(1, 1);
					OnExpandGridItem(1, 2);
				}
			}
		}
		/// <summary>
		/// ReadOnly(true) stops the grid from replacing the object reference itself. The setter
		/// stays public because XmlSerializer only restores read/write public properties. A load
		/// therefore swaps out the object the constructor built, together with its preset
		/// EinbauteilLage.
		/// </summary>
		[PropertyOrderAttribute(1)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_UNTEN", CategoryOrder=1, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("LowerAnchorStdEle_Wall")]
		public PG_InputFixtureLage_Data LowerAnchorStdEle_Wall{
			get{ return m_LowerAnchorStdEle_Wall; }
			// Any value is stored as given, null included. A null here makes the SetTheEBT_Data_*
			// methods throw when they call SetTheEBT_Data on this field or read it from orig.
			set{ m_LowerAnchorStdEle_Wall = value;}
		}
		[PropertyOrderAttribute(2)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_UNTEN", CategoryOrder=1, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("LowerAnchorStdEle_Column")]
		public PG_InputFixtureLage_Data LowerAnchorStdEle_Column{
			get{ return m_LowerAnchorStdEle_Column; }
			set{ m_LowerAnchorStdEle_Column = value;}
		}
		/// <summary>
		/// Group 1: the bool is at PropertyOrder 3, the pair at 4 and 5, all under CategoryOrder 2.
		/// </summary>
		[PropertyOrderAttribute(3)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBEN_INNEN", CategoryOrder=2, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bUpperAnchorStdEleColInside")]
		public bool bUpperAnchorStdEleColInside{
			get{ return m_bUpperAnchorStdEleColInside; }
			set{ m_bUpperAnchorStdEleColInside = value;
				SetVisibility();
				if( OnExpandGridItem!=null )
				{
					// These arguments are CategoryOrder 2 with PropertyOrder 4 and 5 of the two
					// properties below. They must move together with those attributes.
					OnExpandGridItem(2, 4);
					OnExpandGridItem(2, 5);
				}
			}
		}
		[PropertyOrderAttribute(4)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBEN_INNEN", CategoryOrder=2, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UpperAnchorStdEleColInside_Wall")]
		public PG_InputFixtureLage_Data UpperAnchorStdEleColInside_Wall{
			get{ return m_UpperAnchorStdEleColInside_Wall; }
			set{ m_UpperAnchorStdEleColInside_Wall = value;}
		}
		[PropertyOrderAttribute(5)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBEN_INNEN", CategoryOrder=2, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UpperAnchorStdEleColInside_Column")]
		public PG_InputFixtureLage_Data UpperAnchorStdEleColInside_Column{
			get{ return m_UpperAnchorStdEleColInside_Column; }
			set{ m_UpperAnchorStdEleColInside_Column = value;}
		}
		/// <summary>
		/// Group 2: the bool is at PropertyOrder 6, the pair at 7 and 8, CategoryOrder 3.
		/// </summary>
		[PropertyOrderAttribute(6)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBEN_ECK", CategoryOrder=3, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bUpperAnchorStdEleColEdge")]
		public bool bUpperAnchorStdEleColEdge{
			get{ return m_bUpperAnchorStdEleColEdge; }
			set{ m_bUpperAnchorStdEleColEdge = value;
				SetVisibility();
				if( OnExpandGridItem!=null )
				{
					// (3, 7) and (3, 8) follow 3k+1 and 3k+2 for k = 2, with CategoryOrder k+1 =
					// 3.
					OnExpandGridItem(3, 7);
					OnExpandGridItem(3, 8);
				}
			}
		}
		[PropertyOrderAttribute(7)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBEN_ECK", CategoryOrder=3, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UpperAnchorStdEleColEdge_Wall")]
		public PG_InputFixtureLage_Data UpperAnchorStdEleColEdge_Wall{
			get{ return m_UpperAnchorStdEleColEdge_Wall; }
			set{ m_UpperAnchorStdEleColEdge_Wall = value;}
		}
		[PropertyOrderAttribute(8)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBEN_ECK", CategoryOrder=3, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UpperAnchorStdEleColEdge_Column")]
		public PG_InputFixtureLage_Data UpperAnchorStdEleColEdge_Column{
			get{ return m_UpperAnchorStdEleColEdge_Column; }
			set{ m_UpperAnchorStdEleColEdge_Column = value;}
		}
		/// <summary>
		/// Group 3: the bool is at PropertyOrder 9, the pair at 10 and 11, CategoryOrder 4.
		/// </summary>
		[PropertyOrderAttribute(9)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_FASSADE", CategoryOrder=4, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bUppermostAnchorStdEleColFacade")]
		public bool bUppermostAnchorStdEleColFacade{
			get{ return m_bUppermostAnchorStdEleColFacade; }
			set{ m_bUppermostAnchorStdEleColFacade = value;
				SetVisibility();
				if( OnExpandGridItem!=null )
				{
					// Worked case for k = 3: CategoryOrder 3+1 = 4, wall 3·3+1 = 10, column 3·3+2
					// = 11.
					OnExpandGridItem(4, 10);
					OnExpandGridItem(4, 11);
				}
			}
		}
		[PropertyOrderAttribute(10)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_FASSADE", CategoryOrder=4, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UppermostAnchorStdEleColFacade_Wall")]
		public PG_InputFixtureLage_Data UppermostAnchorStdEleColFacade_Wall{
			get{ return m_UppermostAnchorStdEleColFacade_Wall; }
			set{ m_UppermostAnchorStdEleColFacade_Wall = value;}
		}
		[PropertyOrderAttribute(11)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_FASSADE", CategoryOrder=4, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UppermostAnchorStdEleColFacade_Column")]
		public PG_InputFixtureLage_Data UppermostAnchorStdEleColFacade_Column{
			get{ return m_UppermostAnchorStdEleColFacade_Column; }
			set{ m_UppermostAnchorStdEleColFacade_Column = value;}
		}
		/// <summary>
		/// Group 4: the bool is at PropertyOrder 12, the pair at 13 and 14, CategoryOrder 5.
		/// </summary>
		[PropertyOrderAttribute(12)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_ECK_ZAHN", CategoryOrder=5, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bUppermostAnchorStdEleColEdgeTooth")]
		public bool bUppermostAnchorStdEleColEdgeTooth{
			get{ return m_bUppermostAnchorStdEleColEdgeTooth; }
			set{ m_bUppermostAnchorStdEleColEdgeTooth = value;
				SetVisibility();
				if( OnExpandGridItem!=null )
				{
					// (5, 13) and (5, 14) match UppermostAnchorStdEleColEdgeTooth_Wall and
					// UppermostAnchorStdEleColEdgeTooth_Column.
					OnExpandGridItem(5, 13);
					OnExpandGridItem(5, 14);
				}
			}
		}
		[PropertyOrderAttribute(13)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_ECK_ZAHN", CategoryOrder=5, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UppermostAnchorStdEleColEdgeTooth_Wall")]
		public PG_InputFixtureLage_Data UppermostAnchorStdEleColEdgeTooth_Wall{
			get{ return m_UppermostAnchorStdEleColEdgeTooth_Wall; }
			set{ m_UppermostAnchorStdEleColEdgeTooth_Wall = value;}
		}
		[PropertyOrderAttribute(14)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_ECK_ZAHN", CategoryOrder=5, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UppermostAnchorStdEleColEdgeTooth_Column")]
		public PG_InputFixtureLage_Data UppermostAnchorStdEleColEdgeTooth_Column{
			get{ return m_UppermostAnchorStdEleColEdgeTooth_Column; }
			set{ m_UppermostAnchorStdEleColEdgeTooth_Column = value;}
		}
		/// <summary>
		/// Group 5: the bool is at PropertyOrder 15, the pair at 16 and 17, CategoryOrder 6. This
		/// is the Uppermost counterpart of group 2 and is independent of it.
		/// </summary>
		[PropertyOrderAttribute(15)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_ECK", CategoryOrder=6, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bUppermostAnchorStdEleColEdge")]
		public bool bUppermostAnchorStdEleColEdge{
			get{ return m_bUppermostAnchorStdEleColEdge; }
			set{ m_bUppermostAnchorStdEleColEdge = value;
				SetVisibility();
				if( OnExpandGridItem!=null )
				{
					// (6, 16) and (6, 17). Group 2's setter uses (3, 7) and (3, 8), so mixing up
					// the two similarly named groups shows up as the wrong numbers here.
					OnExpandGridItem(6, 16);
					OnExpandGridItem(6, 17);
				}
			}
		}
		[PropertyOrderAttribute(16)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_ECK", CategoryOrder=6, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UppermostAnchorStdEleColEdge_Wall")]
		public PG_InputFixtureLage_Data UppermostAnchorStdEleColEdge_Wall{
			get{ return m_UppermostAnchorStdEleColEdge_Wall; }
			set{ m_UppermostAnchorStdEleColEdge_Wall = value;}
		}
		[PropertyOrderAttribute(17)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_ECK", CategoryOrder=6, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UppermostAnchorStdEleColEdge_Column")]
		public PG_InputFixtureLage_Data UppermostAnchorStdEleColEdge_Column{
			get{ return m_UppermostAnchorStdEleColEdge_Column; }
			set{ m_UppermostAnchorStdEleColEdge_Column = value;}
		}
		/// <summary>
		/// Group 6: the bool is at PropertyOrder 18, the pair at 19 and 20, CategoryOrder 7.
		/// </summary>
		[PropertyOrderAttribute(18)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_STUTZE_ZAHN", CategoryOrder=7, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bUppermostAnchorStdEleColMainTooth")]
		public bool bUppermostAnchorStdEleColMainTooth{
			get{ return m_bUppermostAnchorStdEleColMainTooth; }
			set{ m_bUppermostAnchorStdEleColMainTooth = value;
				SetVisibility();
				if( OnExpandGridItem!=null )
				{
					// (7, 19) and (7, 20) address UppermostAnchorStdEleColMainTooth_Wall and
					// UppermostAnchorStdEleColMainTooth_Column.
					OnExpandGridItem(7, 19);
					OnExpandGridItem(7, 20);
				}
			}
		}
		[PropertyOrderAttribute(19)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_STUTZE_ZAHN", CategoryOrder=7, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UppermostAnchorStdEleColMainTooth_Wall")]
		public PG_InputFixtureLage_Data UppermostAnchorStdEleColMainTooth_Wall{
			get{ return m_UppermostAnchorStdEleColMainTooth_Wall; }
			set{ m_UppermostAnchorStdEleColMainTooth_Wall = value;}
		}
		[PropertyOrderAttribute(20)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_STUTZE_ZAHN", CategoryOrder=7, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UppermostAnchorStdEleColMainTooth_Column")]
		public PG_InputFixtureLage_Data UppermostAnchorStdEleColMainTooth_Column{
			get{ return m_UppermostAnchorStdEleColMainTooth_Column; }
			set{ m_UppermostAnchorStdEleColMainTooth_Column = value;}
		}
		/// <summary>
		/// Group 7, the last standard group: the bool is at PropertyOrder 21, the pair at 22 and
		/// 23, CategoryOrder 8.
		/// </summary>
		[PropertyOrderAttribute(21)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_STUTZE", CategoryOrder=8, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bUppermostAnchorStdEleColMain")]
		public bool bUppermostAnchorStdEleColMain{
			get{ return m_bUppermostAnchorStdEleColMain; }
			set{ m_bUppermostAnchorStdEleColMain = value;
				SetVisibility();
				if( OnExpandGridItem!=null )
				{
					// (8, 22) and (8, 23). The next category, the base family, starts at 9, so
					// these are the highest standard-family numbers.
					OnExpandGridItem(8, 22);
					OnExpandGridItem(8, 23);
				}
			}
		}
		[PropertyOrderAttribute(22)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_STUTZE", CategoryOrder=8, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UppermostAnchorStdEleColMain_Wall")]
		public PG_InputFixtureLage_Data UppermostAnchorStdEleColMain_Wall{
			get{ return m_UppermostAnchorStdEleColMain_Wall; }
			set{ m_UppermostAnchorStdEleColMain_Wall = value;}
		}
		[PropertyOrderAttribute(23)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_WANDTAFEL_OBERSTER_STUTZE", CategoryOrder=8, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UppermostAnchorStdEleColMain_Column")]
		public PG_InputFixtureLage_Data UppermostAnchorStdEleColMain_Column{
			get{ return m_UppermostAnchorStdEleColMain_Column; }
			set{ m_UppermostAnchorStdEleColMain_Column = value;}
		}
		//@EB _Base (Einbauteil über Sockelblatt)
		[PropertyOrderAttribute(24)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_SOCKEL_UNTEN", CategoryOrder=9, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bLowerAnchorBaseEle")]
		public bool bLowerAnchorBaseEle{
			// Group 8: the bool is at PropertyOrder 24, the pair at 25 and 26, CategoryOrder 9.
			// Its pair shows only when FtElementType is ftBaseElem and this bool is true.
			get{ return m_bLowerAnchorBaseEle; }
			set{ m_bLowerAnchorBaseEle = value;
				SetVisibility();
				if( OnExpandGridItem!=null )
				{
					// (9, 25) and (9, 26) follow the same 3k+1 and 3k+2 rule for k = 8.
					OnExpandGridItem(9, 25);
					OnExpandGridItem(9, 26);
				}
			}
		}
		[PropertyOrderAttribute(25)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_SOCKEL_UNTEN", CategoryOrder=9, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("LowerAnchorBaseEle_Wall")]
		public PG_InputFixtureLage_Data LowerAnchorBaseEle_Wall{
			get{ return m_LowerAnchorBaseEle_Wall; }
			set{ m_LowerAnchorBaseEle_Wall = value;}
		}
		[PropertyOrderAttribute(26)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_SOCKEL_UNTEN", CategoryOrder=9, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("LowerAnchorBaseEle_Column")]
		public PG_InputFixtureLage_Data LowerAnchorBaseEle_Column{
			get{ return m_LowerAnchorBaseEle_Column; }
			set{ m_LowerAnchorBaseEle_Column = value;}
		}
		[PropertyOrderAttribute(27)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_SOCKEL_OBEN", CategoryOrder=10, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bUpperAnchorBaseEle")]
		public bool bUpperAnchorBaseEle{
			// Group 9: the bool is at PropertyOrder 27, the pair at 28 and 29, CategoryOrder 10.
			get{ return m_bUpperAnchorBaseEle; }
			set{ m_bUpperAnchorBaseEle = value;
				SetVisibility();
				if( OnExpandGridItem!=null )
				{
					// (10, 28) and (10, 29) address UpperAnchorBaseEle_Wall and
					// UpperAnchorBaseEle_Column.
					OnExpandGridItem(10, 28);
					OnExpandGridItem(10, 29);
				}
			}
		}
		[PropertyOrderAttribute(28)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_SOCKEL_OBEN", CategoryOrder=10, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UpperAnchorBaseEle_Wall")]
		public PG_InputFixtureLage_Data UpperAnchorBaseEle_Wall{
			get{ return m_UpperAnchorBaseEle_Wall; }
			set{ m_UpperAnchorBaseEle_Wall = value;}
		}
		[PropertyOrderAttribute(29)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_SOCKEL_OBEN", CategoryOrder=10, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UpperAnchorBaseEle_Column")]
		public PG_InputFixtureLage_Data UpperAnchorBaseEle_Column{
			get{ return m_UpperAnchorBaseEle_Column; }
			set{ m_UpperAnchorBaseEle_Column = value;}
		}
		//@EC _Curtain (Einbauteil für Einbauorte über Vorsatzelement am Rechteckrand)
		[PropertyOrderAttribute(30)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_VORSATZ_UNTEN", CategoryOrder=11, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bLowerAnchorCurtainEle")]
		public bool bLowerAnchorCurtainEle{
			// Group 10: the bool is at PropertyOrder 30, the pair at 31 and 32, CategoryOrder 11.
			// Its pair shows only for ftCurtainEle with this bool true.
			get{ return m_bLowerAnchorCurtainEle; }
			set{ m_bLowerAnchorCurtainEle = value;
				SetVisibility();
				if( OnExpandGridItem!=null )
				{
					// (11, 31) and (11, 32): for k = 10, CategoryOrder 11, wall 31, column 32.
					OnExpandGridItem(11, 31);
					OnExpandGridItem(11, 32);
				}
			}
		}
		[PropertyOrderAttribute(31)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_VORSATZ_UNTEN", CategoryOrder=11, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("LowerAnchorCurtainEle_Wall")]
		public PG_InputFixtureLage_Data LowerAnchorCurtainEle_Wall{
			get{ return m_LowerAnchorCurtainEle_Wall; }
			set{ m_LowerAnchorCurtainEle_Wall = value;}
		}
		[PropertyOrderAttribute(32)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_VORSATZ_UNTEN", CategoryOrder=11, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("LowerAnchorCurtainEle_Column")]
		public PG_InputFixtureLage_Data LowerAnchorCurtainEle_Column{
			get{ return m_LowerAnchorCurtainEle_Column; }
			set{ m_LowerAnchorCurtainEle_Column = value;}
		}
		[PropertyOrderAttribute(33)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_VORSATZ_OBEN", CategoryOrder=12, DisplayNameId="IDS_ANKER_HERSTELLEN", DescriptionId="IDS_ANKER_HERSTELLEN_DESC")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox),typeof(System.Drawing.Design.UITypeEditor))]
		[XmlElement ("bUpperAnchorCurtainEle")]
		public bool bUpperAnchorCurtainEle{
			// Group 11, the last group: the bool is at PropertyOrder 33, the pair at 34 and 35,
			// CategoryOrder 12.
			get{ return m_bUpperAnchorCurtainEle; }
			set{ m_bUpperAnchorCurtainEle = value;
				SetVisibility();
				if( OnExpandGridItem!=null )
				{
					// (12, 34) and (12, 35). Adding a group after this one would continue with
					// PropertyOrder 36 and CategoryOrder 13.
					OnExpandGridItem(12, 34);
					OnExpandGridItem(12, 35);
				}
			}
		}
		[PropertyOrderAttribute(34)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_VORSATZ_OBEN", CategoryOrder=12, DisplayNameId="IDS_EINBAUTEIL_WANDTAFEL", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UpperAnchorCurtainEle_Wall")]
		public PG_InputFixtureLage_Data UpperAnchorCurtainEle_Wall{
			get{ return m_UpperAnchorCurtainEle_Wall; }
			set{ m_UpperAnchorCurtainEle_Wall = value;}
		}
		[PropertyOrderAttribute(35)]
		[ReadOnly(true)]
		[GlobalizedProperty(CategoryId = "IDS_ANKER_EBT_VORSATZ_OBEN", CategoryOrder=12, DisplayNameId="IDS_EINBAUTEIL_STUETZE", DescriptionId="IDS_EINBAUTEIL_PUNKT_DESC")]
		[XmlElement ("UpperAnchorCurtainEle_Column")]
		public PG_InputFixtureLage_Data UpperAnchorCurtainEle_Column{
			get{ return m_UpperAnchorCurtainEle_Column; }
			set{ m_UpperAnchorCurtainEle_Column = value;}
		}

		/// <summary>
		/// Copies the eight standard-family groups from orig into this instance. A null orig throws
		/// NullReferenceException at the first field read. FtElementType is not copied, so the
		/// visibility computed at the end uses this instance's own type.
		/// </summary>
		public void SetTheEBT_Data_StdElem( PG_WandTafelEBT_Data orig )
		{
			// The bool fields are written directly rather than through the setters. This avoids
			// eight separate SetVisibility passes and keeps OnExpandGridItem from firing during
			// the copy.
			m_bLowerAnchorStdEle=orig.m_bLowerAnchorStdEle;
			// This instance keeps its own _Wall and _Column objects and passes orig's matching
			// object to their SetTheEBT_Data. Both this field and orig's must be non-null.
			m_LowerAnchorStdEle_Wall.SetTheEBT_Data(orig.m_LowerAnchorStdEle_Wall);
			m_LowerAnchorStdEle_Column.SetTheEBT_Data(orig.m_LowerAnchorStdEle_Column);

			m_bUpperAnchorStdEleColInside=orig.m_bUpperAnchorStdEleColInside;
			m_UpperAnchorStdEleColInside_Wall.SetTheEBT_Data(orig.m_UpperAnchorStdEleColInside_Wall);
			m_UpperAnchorStdEleColInside_Column.SetTheEBT_Data(orig.m_UpperAnchorStdEleColInside_Column);

			m_bUpperAnchorStdEleColEdge=orig.m_bUpperAnchorStdEleColEdge;
			m_UpperAnchorStdEleColEdge_Wall.SetTheEBT_Data(orig.m_UpperAnchorStdEleColEdge_Wall);
			m_UpperAnchorStdEleColEdge_Column.SetTheEBT_Data(orig.m_UpperAnchorStdEleColEdge_Column);

			m_bUppermostAnchorStdEleColFacade=orig.m_bUppermostAnchorStdEleColFacade;
			m_UppermostAnchorStdEleColFacade_Wall.SetTheEBT_Data(orig.m_UppermostAnchorStdEleColFacade_Wall);
			m_UppermostAnchorStdEleColFacade_Column.SetTheEBT_Data(orig.m_UppermostAnchorStdEleColFacade_Column);

			m_bUppermostAnchorStdEleColEdgeTooth=orig.m_bUppermostAnchorStdEleColEdgeTooth;
			m_UppermostAnchorStdEleColEdgeTooth_Wall.SetTheEBT_Data(orig.m_UppermostAnchorStdEleColEdgeTooth_Wall);
			m_UppermostAnchorStdEleColEdgeTooth_Column.SetTheEBT_Data(orig.m_UppermostAnchorStdEleColEdgeTooth_Column);

			m_bUppermostAnchorStdEleColEdge=orig.m_bUppermostAnchorStdEleColEdge;
			m_UppermostAnchorStdEleColEdge_Wall.SetTheEBT_Data(orig.m_UppermostAnchorStdEleColEdge_Wall);
			m_UppermostAnchorStdEleColEdge_Column.SetTheEBT_Data(orig.m_UppermostAnchorStdEleColEdge_Column);
		
			m_bUppermostAnchorStdEleColMainTooth=orig.m_bUppermostAnchorStdEleColMainTooth;
			m_UppermostAnchorStdEleColMainTooth_Wall.SetTheEBT_Data(orig.m_UppermostAnchorStdEleColMainTooth_Wall);
			m_UppermostAnchorStdEleColMainTooth_Column.SetTheEBT_Data(orig.m_UppermostAnchorStdEleColMainTooth_Column);

			m_bUppermostAnchorStdEleColMain=orig.m_bUppermostAnchorStdEleColMain;
			m_UppermostAnchorStdEleColMain_Wall.SetTheEBT_Data(orig.m_UppermostAnchorStdEleColMain_Wall);
			m_UppermostAnchorStdEleColMain_Column.SetTheEBT_Data(orig.m_UppermostAnchorStdEleColMain_Column);        

			// One visibility pass after all bools are in place replaces the per-setter refreshes
			// that the direct field writes skipped.
			SetVisibility();
		}

		/// <summary>
		/// Copies only the two base-family groups from orig, with the same field-level pattern and
		/// null rule as SetTheEBT_Data_StdElem. The other families are left untouched.
		/// </summary>
		public void SetTheEBT_Data_BaseElem( PG_WandTafelEBT_Data orig )
		{
			m_bLowerAnchorBaseEle=orig.m_bLowerAnchorBaseEle;
			m_LowerAnchorBaseEle_Wall.SetTheEBT_Data(orig.m_LowerAnchorBaseEle_Wall);
			m_LowerAnchorBaseEle_Column.SetTheEBT_Data(orig.m_LowerAnchorBaseEle_Column);

			m_bUpperAnchorBaseEle=orig.m_bUpperAnchorBaseEle;
			m_UpperAnchorBaseEle_Wall.SetTheEBT_Data(orig.m_UpperAnchorBaseEle_Wall);
			m_UpperAnchorBaseEle_Column.SetTheEBT_Data(orig.m_UpperAnchorBaseEle_Column);

			// Refreshes after the direct writes. This only affects visible entries when this
			// instance's FtElementType is ftBaseElem.
			SetVisibility();
		}

		/// <summary>
		/// Copies only the two curtain-family groups from orig, in the same way as the other two
		/// copy methods.
		/// </summary>
		public void SetTheEBT_Data_CurtainElem( PG_WandTafelEBT_Data orig )
		{
			m_bLowerAnchorCurtainEle = orig.m_bLowerAnchorCurtainEle;
			m_LowerAnchorCurtainEle_Wall.SetTheEBT_Data(orig.m_LowerAnchorCurtainEle_Wall);
			m_LowerAnchorCurtainEle_Column.SetTheEBT_Data(orig.m_LowerAnchorCurtainEle_Column);


			m_bUpperAnchorCurtainEle=orig.m_bUpperAnchorCurtainEle;
			m_UpperAnchorCurtainEle_Wall.SetTheEBT_Data(orig.m_UpperAnchorCurtainEle_Wall);
			m_UpperAnchorCurtainEle_Column.SetTheEBT_Data(orig.m_UpperAnchorCurtainEle_Column);

			// Refreshes after the direct writes. Curtain entries only change here when
			// FtElementType is ftCurtainEle.
			SetVisibility();
		}
		/// <summary>
		/// Starts with all twelve bools false and a fresh pair object for every group, each built
		/// with (1,1). Then it sets one EinbauteilLage value per group, the same for the wall and
		/// the column object.
		/// </summary>
		public PG_WandTafelEBT_Data()
			: base()
		{
			m_bLowerAnchorStdEle								= false;
			m_LowerAnchorStdEle_Wall						= new PG_InputFixtureLage_Data(1,1);
			// Lower anchor groups get 3, as do the base and curtain lower groups at 583 and 595.
			m_LowerAnchorStdEle_Wall.Lage.EinbauteilLage= 3;
			m_LowerAnchorStdEle_Column						= new PG_InputFixtureLage_Data(1,1);
			m_LowerAnchorStdEle_Column.Lage.EinbauteilLage= 3;
			        
			m_bUpperAnchorStdEleColInside							= false;
			m_UpperAnchorStdEleColInside_Wall						= new PG_InputFixtureLage_Data(1,1);
			// Upper standard groups get 1, and so does the upper base group at 589.
			m_UpperAnchorStdEleColInside_Wall.Lage.EinbauteilLage	= 1;
			m_UpperAnchorStdEleColInside_Column						= new PG_InputFixtureLage_Data(1,1);
			m_UpperAnchorStdEleColInside_Column.Lage.EinbauteilLage	= 1;

			m_bUpperAnchorStdEleColEdge							= false;
			m_UpperAnchorStdEleColEdge_Wall						= new PG_InputFixtureLage_Data(1,1);
			m_UpperAnchorStdEleColEdge_Wall.Lage.EinbauteilLage	= 1;
			m_UpperAnchorStdEleColEdge_Column						= new PG_InputFixtureLage_Data(1,1);
			m_UpperAnchorStdEleColEdge_Column.Lage.EinbauteilLage	= 1;

			m_bUppermostAnchorStdEleColFacade							= false;
			m_UppermostAnchorStdEleColFacade_Wall						= new PG_InputFixtureLage_Data(1,1);
			// Uppermost standard groups get 2.
			m_UppermostAnchorStdEleColFacade_Wall.Lage.EinbauteilLage	= 2;
			m_UppermostAnchorStdEleColFacade_Column						= new PG_InputFixtureLage_Data(1,1);
			m_UppermostAnchorStdEleColFacade_Column.Lage.EinbauteilLage	= 2;

			m_bUppermostAnchorStdEleColEdgeTooth						= false;
			m_UppermostAnchorStdEleColEdgeTooth_Wall					= new PG_InputFixtureLage_Data(1,1);
			m_UppermostAnchorStdEleColEdgeTooth_Wall.Lage.EinbauteilLage= 2;
			m_UppermostAnchorStdEleColEdgeTooth_Column					= new PG_InputFixtureLage_Data(1,1);
			m_UppermostAnchorStdEleColEdgeTooth_Column.Lage.EinbauteilLage= 2;

			m_bUppermostAnchorStdEleColEdge							= false;
			m_UppermostAnchorStdEleColEdge_Wall						= new PG_InputFixtureLage_Data(1,1);
			m_UppermostAnchorStdEleColEdge_Wall.Lage.EinbauteilLage= 2;
			m_UppermostAnchorStdEleColEdge_Column						= new PG_InputFixtureLage_Data(1,1);
			m_UppermostAnchorStdEleColEdge_Column.Lage.EinbauteilLage= 2;

			m_bUppermostAnchorStdEleColMainTooth						= false;
			m_UppermostAnchorStdEleColMainTooth_Wall					= new PG_InputFixtureLage_Data(1,1);
			m_UppermostAnchorStdEleColMainTooth_Wall.Lage.EinbauteilLage= 2;
			m_UppermostAnchorStdEleColMainTooth_Column					= new PG_InputFixtureLage_Data(1,1);
			m_UppermostAnchorStdEleColMainTooth_Column.Lage.EinbauteilLage= 2;

			m_bUppermostAnchorStdEleColMain						= false;
			m_UppermostAnchorStdEleColMain_Wall					= new PG_InputFixtureLage_Data(1,1);
			m_UppermostAnchorStdEleColMain_Wall.Lage.EinbauteilLage= 2;
			m_UppermostAnchorStdEleColMain_Column					= new PG_InputFixtureLage_Data(1,1);
			m_UppermostAnchorStdEleColMain_Column.Lage.EinbauteilLage= 2;

			m_bLowerAnchorBaseEle								= false;
			m_LowerAnchorBaseEle_Wall						= new PG_InputFixtureLage_Data(1,1);
			m_LowerAnchorBaseEle_Wall.Lage.EinbauteilLage= 3;
			m_LowerAnchorBaseEle_Column						= new PG_InputFixtureLage_Data(1,1);
			m_LowerAnchorBaseEle_Column.Lage.EinbauteilLage= 3;

			m_bUpperAnchorBaseEle								= false;
			m_UpperAnchorBaseEle_Wall						= new PG_InputFixtureLage_Data(1,1);
			m_UpperAnchorBaseEle_Wall.Lage.EinbauteilLage= 1;
			m_UpperAnchorBaseEle_Column						= new PG_InputFixtureLage_Data(1,1);
			m_UpperAnchorBaseEle_Column.Lage.EinbauteilLage= 1;

			m_bLowerAnchorCurtainEle								= false;
			m_LowerAnchorCurtainEle_Wall						= new PG_InputFixtureLage_Data(1,1);
			m_LowerAnchorCurtainEle_Wall.Lage.EinbauteilLage= 3;
			m_LowerAnchorCurtainEle_Column						= new PG_InputFixtureLage_Data(1,1);
			m_LowerAnchorCurtainEle_Column.Lage.EinbauteilLage= 3;

			m_bUpperAnchorCurtainEle								= false;
			m_UpperAnchorCurtainEle_Wall						= new PG_InputFixtureLage_Data(1,1);
			// The upper curtain group gets 2 rather than the 1 used for the other upper groups.
			m_UpperAnchorCurtainEle_Wall.Lage.EinbauteilLage= 2;
			m_UpperAnchorCurtainEle_Column						= new PG_InputFixtureLage_Data(1,1);
			m_UpperAnchorCurtainEle_Column.Lage.EinbauteilLage= 2;

			// This order is required. SetVisibility looks up entries by name in PropertyCommands,
			// and those entries only exist after AddPropertyCommands. With every bool false, this
			// first pass leaves all twenty-four _Wall and _Column entries hidden.
			AddPropertyCommands();
			SetVisibility();
		}

		/// <summary>
		/// Registers one PropertyCommand for each of the thirty-six grid properties, built as
		/// (name, true, false). The name strings must match the property names exactly, because
		/// SetVisibility finds each entry through the same literal string. Renaming a property
		/// means renaming both places.
		/// </summary>
		private void AddPropertyCommands()
		{
			PropertyCommands.Add(new PropertyCommand("bLowerAnchorStdEle",true,false));
			PropertyCommands.Add(new PropertyCommand("LowerAnchorStdEle_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("LowerAnchorStdEle_Column",true,false));
			
			PropertyCommands.Add(new PropertyCommand("bUpperAnchorStdEleColInside",true,false));
			PropertyCommands.Add(new PropertyCommand("UpperAnchorStdEleColInside_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("UpperAnchorStdEleColInside_Column",true,false));

			PropertyCommands.Add(new PropertyCommand("bUpperAnchorStdEleColEdge",true,false));
			PropertyCommands.Add(new PropertyCommand("UpperAnchorStdEleColEdge_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("UpperAnchorStdEleColEdge_Column",true,false));

			PropertyCommands.Add(new PropertyCommand("bUppermostAnchorStdEleColFacade",true,false));
			PropertyCommands.Add(new PropertyCommand("UppermostAnchorStdEleColFacade_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("UppermostAnchorStdEleColFacade_Column",true,false));

			PropertyCommands.Add(new PropertyCommand("bUppermostAnchorStdEleColEdgeTooth",true,false));
			PropertyCommands.Add(new PropertyCommand("UppermostAnchorStdEleColEdgeTooth_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("UppermostAnchorStdEleColEdgeTooth_Column",true,false));

			PropertyCommands.Add(new PropertyCommand("bUppermostAnchorStdEleColEdge",true,false));
			PropertyCommands.Add(new PropertyCommand("UppermostAnchorStdEleColEdge_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("UppermostAnchorStdEleColEdge_Column",true,false));

			PropertyCommands.Add(new PropertyCommand("bUppermostAnchorStdEleColMainTooth",true,false));
			PropertyCommands.Add(new PropertyCommand("UppermostAnchorStdEleColMainTooth_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("UppermostAnchorStdEleColMainTooth_Column",true,false));

			PropertyCommands.Add(new PropertyCommand("bUppermostAnchorStdEleColMain",true,false));
			PropertyCommands.Add(new PropertyCommand("UppermostAnchorStdEleColMain_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("UppermostAnchorStdEleColMain_Column",true,false));

			PropertyCommands.Add(new PropertyCommand("bLowerAnchorBaseEle",true,false));
			PropertyCommands.Add(new PropertyCommand("LowerAnchorBaseEle_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("LowerAnchorBaseEle_Column",true,false));

			PropertyCommands.Add(new PropertyCommand("bUpperAnchorBaseEle",true,false));
			PropertyCommands.Add(new PropertyCommand("UpperAnchorBaseEle_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("UpperAnchorBaseEle_Column",true,false));

			PropertyCommands.Add(new PropertyCommand("bLowerAnchorCurtainEle",true,false));
			PropertyCommands.Add(new PropertyCommand("LowerAnchorCurtainEle_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("LowerAnchorCurtainEle_Column",true,false));

			PropertyCommands.Add(new PropertyCommand("bUpperAnchorCurtainEle",true,false));
			PropertyCommands.Add(new PropertyCommand("UpperAnchorCurtainEle_Wall",true,false));
			PropertyCommands.Add(new PropertyCommand("UpperAnchorCurtainEle_Column",true,false));
		}

		/// <summary>
		/// Works as reset-then-enable. First all thirty-six entries are set hidden, then the branch
		/// for the current FtElementType shows that family's bools, and each pair only when its
		/// bool is true. Because nothing survives from the previous pass, switching type or
		/// clearing a bool needs no separate hide step.
		/// </summary>
		private void SetVisibility()
		{
			//Only StandardElem
			PropertyCommands["bLowerAnchorStdEle"].Visible=false;
			PropertyCommands["bUpperAnchorStdEleColInside"].Visible=false;
			PropertyCommands["bUpperAnchorStdEleColEdge"].Visible=false;
			PropertyCommands["bUppermostAnchorStdEleColFacade"].Visible=false;
			PropertyCommands["bUppermostAnchorStdEleColEdgeTooth"].Visible=false;
			PropertyCommands["bUppermostAnchorStdEleColEdge"].Visible=false;
			PropertyCommands["bUppermostAnchorStdEleColMainTooth"].Visible=false;
			PropertyCommands["bUppermostAnchorStdEleColMain"].Visible=false;
			
			//Only Base-Elem.
			PropertyCommands["bLowerAnchorBaseEle"].Visible=false;
			PropertyCommands["bUpperAnchorBaseEle"].Visible=false;

			//Only Curtain-Elem.
			PropertyCommands["bLowerAnchorCurtainEle"].Visible=false;
			PropertyCommands["bUpperAnchorCurtainEle"].Visible=false;

			//Only WandTafel
			PropertyCommands["LowerAnchorStdEle_Wall"].Visible=false;
			PropertyCommands["UpperAnchorStdEleColInside_Wall"].Visible=false;
			PropertyCommands["UpperAnchorStdEleColEdge_Wall"].Visible=false;
			PropertyCommands["UppermostAnchorStdEleColFacade_Wall"].Visible=false;
			PropertyCommands["UppermostAnchorStdEleColEdgeTooth_Wall"].Visible=false;
			PropertyCommands["UppermostAnchorStdEleColEdge_Wall"].Visible=false;
			PropertyCommands["UppermostAnchorStdEleColMainTooth_Wall"].Visible=false;
			PropertyCommands["UppermostAnchorStdEleColMain_Wall"].Visible=false;
			PropertyCommands["LowerAnchorBaseEle_Wall"].Visible=false;
			PropertyCommands["UpperAnchorBaseEle_Wall"].Visible=false;
			PropertyCommands["LowerAnchorCurtainEle_Wall"].Visible=false;
			PropertyCommands["UpperAnchorCurtainEle_Wall"].Visible=false;

			//Only Column
			PropertyCommands["LowerAnchorStdEle_Column"].Visible=false;
			PropertyCommands["UpperAnchorStdEleColInside_Column"].Visible=false;
			PropertyCommands["UpperAnchorStdEleColEdge_Column"].Visible=false;
			PropertyCommands["UppermostAnchorStdEleColFacade_Column"].Visible=false;
			PropertyCommands["UppermostAnchorStdEleColEdgeTooth_Column"].Visible=false;
			PropertyCommands["UppermostAnchorStdEleColEdge_Column"].Visible=false;
			PropertyCommands["UppermostAnchorStdEleColMainTooth_Column"].Visible=false;
			PropertyCommands["UppermostAnchorStdEleColMain_Column"].Visible=false;
			PropertyCommands["LowerAnchorBaseEle_Column"].Visible=false;
			PropertyCommands["UpperAnchorBaseEle_Column"].Visible=false;
			PropertyCommands["LowerAnchorCurtainEle_Column"].Visible=false;
			PropertyCommands["UpperAnchorCurtainEle_Column"].Visible = false;

			// ftWdormeRiok and ftStanchion share the standard family. The three type checks are
			// separate ifs, but a single m_FtElementType can match only one branch, so at most one
			// family is ever shown.
			if( m_FtElementType==NmFtElementType.ftWdormeRiok || m_FtElementType==NmFtElementType.ftStanchion )
			{
				PropertyCommands["bLowerAnchorStdEle"].Visible=true;
				PropertyCommands["bUpperAnchorStdEleColInside"].Visible=true;
				PropertyCommands["bUpperAnchorStdEleColEdge"].Visible=true;
				PropertyCommands["bUppermostAnchorStdEleColFacade"].Visible=true;
				PropertyCommands["bUppermostAnchorStdEleColEdgeTooth"].Visible=true;
				PropertyCommands["bUppermostAnchorStdEleColEdge"].Visible=true;
				PropertyCommands["bUppermostAnchorStdEleColMainTooth"].Visible=true;
				PropertyCommands["bUppermostAnchorStdEleColMain"].Visible=true;

				// A pair shows only when both the family matches and its bool is true. A standard
				// bool left true while the type is ftBaseElem keeps its pair hidden.
				if( m_bLowerAnchorStdEle==true )
				{
					PropertyCommands["LowerAnchorStdEle_Wall"].Visible=true;
					PropertyCommands["LowerAnchorStdEle_Column"].Visible=true;
				}
				if( m_bUpperAnchorStdEleColInside==true )
				{
					PropertyCommands["UpperAnchorStdEleColInside_Wall"].Visible=true;
					PropertyCommands["UpperAnchorStdEleColInside_Column"].Visible=true;
				}

				if( m_bUpperAnchorStdEleColEdge==true )
				{
					PropertyCommands["UpperAnchorStdEleColEdge_Wall"].Visible=true;
					PropertyCommands["UpperAnchorStdEleColEdge_Column"].Visible=true;
				}
			
				if( m_bUppermostAnchorStdEleColFacade==true )
				{
					PropertyCommands["UppermostAnchorStdEleColFacade_Wall"].Visible=true;
					PropertyCommands["UppermostAnchorStdEleColFacade_Column"].Visible=true;
				}

				if( m_bUppermostAnchorStdEleColEdgeTooth==true )
				{
					PropertyCommands["UppermostAnchorStdEleColEdgeTooth_Wall"].Visible=true;
					PropertyCommands["UppermostAnchorStdEleColEdgeTooth_Column"].Visible=true;
				}

				if( m_bUppermostAnchorStdEleColEdge==true )
				{
					PropertyCommands["UppermostAnchorStdEleColEdge_Wall"].Visible=true;
					PropertyCommands["UppermostAnchorStdEleColEdge_Column"].Visible=true;
				}

				if( m_bUppermostAnchorStdEleColMainTooth==true )
				{
					PropertyCommands["UppermostAnchorStdEleColMainTooth_Wall"].Visible=true;
					PropertyCommands["UppermostAnchorStdEleColMainTooth_Column"].Visible=true;
				}
			
				if( m_bUppermostAnchorStdEleColMain==true )
				{
					PropertyCommands["UppermostAnchorStdEleColMain_Wall"].Visible=true;
					PropertyCommands["UppermostAnchorStdEleColMain_Column"].Visible=true;
				}

			}
			// Example: with ftBaseElem, bLowerAnchorBaseEle true and bUpperAnchorBaseEle false,
			// exactly four entries end up visible. These are both base bools,
			// LowerAnchorBaseEle_Wall and LowerAnchorBaseEle_Column, and the other thirty-two stay
			// hidden.
			if( m_FtElementType==NmFtElementType.ftBaseElem )
			{
				PropertyCommands["bLowerAnchorBaseEle"].Visible=true;
				PropertyCommands["bUpperAnchorBaseEle"].Visible=true;

				if( m_bLowerAnchorBaseEle==true )
				{
					PropertyCommands["LowerAnchorBaseEle_Wall"].Visible=true;
					PropertyCommands["LowerAnchorBaseEle_Column"].Visible=true;
				}
				if( m_bUpperAnchorBaseEle==true )
				{
					PropertyCommands["UpperAnchorBaseEle_Wall"].Visible=true;
					PropertyCommands["UpperAnchorBaseEle_Column"].Visible=true;
				}

			}
			// The last branch. For any FtElementType not tested above, the whole pass ends with
			// every entry hidden.
			if( m_FtElementType==NmFtElementType.ftCurtainEle )
			{
				PropertyCommands["bLowerAnchorCurtainEle"].Visible=true;
				PropertyCommands["bUpperAnchorCurtainEle"].Visible=true;

				if( m_bLowerAnchorCurtainEle==true )
				{
					PropertyCommands["LowerAnchorCurtainEle_Wall"].Visible=true;
					PropertyCommands["LowerAnchorCurtainEle_Column"].Visible=true;
				}
				if( m_bUpperAnchorCurtainEle==true )
				{
					PropertyCommands["UpperAnchorCurtainEle_Wall"].Visible=true;
					PropertyCommands["UpperAnchorCurtainEle_Column"].Visible=true;
				}
			}
		}
	}
}
