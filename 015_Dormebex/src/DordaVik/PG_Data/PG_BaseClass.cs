/*
 * Property grid data objects build on PG_BaseClass, and PG_BaseClass_Service finds the object
 * behind a grid context, taking the first one when several are selected. FillPrivateArray and
 * FillAllPrivateArray read the grid's properties through TypeDescriptor. They turn each browsable
 * leaf property into a DataBaseClass record and recurse into nested PG_BaseClass values, so every
 * leaf of the tree ends up in one flat list. The Init* and ShowMessageBox methods pass requests on
 * to whoever subscribed to the matching event, and they return a fixed default when nobody did. A
 * private table maps keys to DataForComboDynamic objects, which are built from int, double or
 * string arrays and read back as typed arrays, image tables or bitmap sizes.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Xml.Serialization;
using System.Reflection;

using Dormebex.Resource;

using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.SpecialControl;

using Dormebex.Delegates;
using Dormebex.CallBack;

using Dormebex.Interfaces;

namespace Dormebex.DordaVik.PG_Data
{
	public class PG_BaseClass_Service
	{
		public static PG_BaseClass Get_PG_BaseClass( ITypeDescriptorContext context )
		{
			PG_BaseClass bc = null;

			// With several objects selected, the context instance is an array; only its first
			// element is used, and an empty array gives null.
			if( context.Instance is System.Array )
			{
				if( ( context.Instance as System.Array).Length > 0 )
				{
					bc = (PG_BaseClass)(context.Instance as System.Array).GetValue(0);
				}
			}
			else
			{
				// A single selection is cast directly, which throws if the instance is not a
				// PG_BaseClass.
				bc = (PG_BaseClass)context.Instance;
			}

			return bc;
		}
	}

	public class PG_BaseClass : DynamicTypeDescriptor
	{
		/// <summary>
		/// Flat list of DataBaseClass records built by FillPrivateArray; it is not serialized and
		/// must be rebuilt after loading.
		/// </summary>
		[XmlIgnore()] public System.Collections.ArrayList dataobjects;
		/// <summary>
		/// Same as dataobjects, but filled by FillAllPrivateArray, which ignores PropertyCommand
		/// visibility.
		/// </summary>
		[XmlIgnore()] public System.Collections.ArrayList alldataobjects;

		public virtual event OnExpandGridItemDelegate OnExpandGridItem;
		public virtual event OnPropertyGridViewRefreshDelegate OnPropertyGridViewRefresh;

		public delegate void OnExpandGridItemDelegate(int category_order, int property_order);
		public delegate void OnPropertyGridViewRefreshDelegate();

		private NemStringTable m_DataStringTable;
		/// <summary>
		/// Set to true on every nested PG_BaseClass that FillPrivateArray or FillAllPrivateArray
		/// descends into.
		/// </summary>
		protected bool m_bUpdate;

		public event AktGrAktualisierenDelegate_All GOInAktiveGrafikAktualisieren_All;
		public event AktGrAktualisierenDelegate_Selected GOInAktiveGrafikAktualisieren_Selected;

		public event UpdateTextStringInAG_Delegate UpdateActiveTextStringInAG; 

		public event UpdateCheckBoxStatusInAG_Delegate UpdateCheckBoxInAG;

		public event ActiveGraphic_SetDrawing ActiveGraphic_SetDrawing;

		public event ShowMessage ShowMessage;

		[XmlIgnore()]
		[Browsable(false)]
		public NemStringTable DataStringTable
		{
			get
			{
				return m_DataStringTable;
			}
			set
			{
				m_DataStringTable = value;
			}
		}

		[XmlIgnore()]
		[Browsable(false)]
		public bool DialogUpdate
		{
			get
			{
				return m_bUpdate;
			}
			set
			{
				m_bUpdate = value;
			}
		}

		[XmlIgnore()] public string FavoritFileExtension = AllDataBaseClass.ALLDATABASECLASS_EXT;

		public PG_BaseClass()
		{
			dataobjects = new System.Collections.ArrayList();
			alldataobjects = new System.Collections.ArrayList();
			comboDynHT = new Hashtable();
			m_DataStringTable = null;
			m_bUpdate = false;
		}

		#region Arbeitsfunktionen

		//*************************************************
		public virtual void FillPrivateArray( System.Collections.ArrayList parentobjects )
		{
			// The own list is cleared even when a parent list is passed in. A nested object filled
			// by recursion therefore keeps an empty dataobjects, and its leaves go only to the
			// top-level list.
			dataobjects.Clear();
			System.Collections.ArrayList localArray;
			if( parentobjects != null )
			{
				localArray = parentobjects;
			}
			else
			{
				localArray = dataobjects;
			}

			PropertyDescriptorCollection propertyCol = TypeDescriptor.GetProperties( this );
			if( propertyCol == null ) return;

			foreach( PropertyDescriptor propertyDes in propertyCol )
			{
				#region if browsable
				// A property counts as hidden unless it has a BrowsableAttribute set to true; only
				// that exact attribute type is matched, and the first one found decides.
				bool isBrowsable = false;
				Type attType;
				foreach( Attribute att in propertyDes.Attributes )
				{
					attType = att.GetType();
					if( attType.Equals( typeof( System.ComponentModel.BrowsableAttribute ) ) )
					{
						isBrowsable = (att as System.ComponentModel.BrowsableAttribute).Browsable;
						break;
					}
				}

				// check ob Vis im PropCommand
				if( isBrowsable == true && propertyDes.GetType() == typeof( DynamicPropertyDescriptor ) )
				{
					string PropertyName = propertyDes.Name;
					PropertyCommand Propcommand = (propertyDes as DynamicPropertyDescriptor).Instance.PropertyCommands[PropertyName];
					if( Propcommand != null )
					{
						isBrowsable = Propcommand.Visible;
					}
				}
				#endregion

				if( isBrowsable == true )
				{
					// A nested PG_BaseClass adds no record of its own; its browsable leaves are
					// appended to the same target list.
					if( propertyDes.GetValue( this ) is PG_BaseClass )
					{
						PG_BaseClass so_bc = (PG_BaseClass)propertyDes.GetValue(this);
						so_bc.DialogUpdate = true;
						so_bc.FillPrivateArray( localArray );
					}
					else
					{
						DataBaseClass iObject = new DataBaseClass();
						iObject.DataBaseClass_NameID = propertyDes.Name;
						// Attributes are read in order, so a GlobalizedPropertyAttribute replaces
						// the plain property name with its display name id, and a later one of the
						// same type wins.
						foreach( Attribute att in propertyDes.Attributes )
						{
							attType = att.GetType();
							if( attType.Equals( typeof( GlobalizedPropertyAttribute ) ) )
							{
								iObject.DataBaseClass_NameID = (att as GlobalizedPropertyAttribute).DisplayNameId;
							}
							else if( attType.Equals( typeof( PropertySvgAttribute ) ) )
							{
								iObject.DataBaseClass_SvgFile = ( att as PropertySvgAttribute ).ActiveSvgFile;
								iObject.DataBaseClass_SvgID = ( att as PropertySvgAttribute ).SvgId;
								iObject.DataBaseClass_SvgEditable = ( att as PropertySvgAttribute ).SvgEditable;
							}
							else if( attType.Equals( typeof( PropertyTextActiveAttribute ) ) )
							{
								iObject.DataBaseClass_TextActiv_svgID = ( att as PropertyTextActiveAttribute ).SvgFileID;
								iObject.DataBaseClass_TextActiv_TextID = ( att as PropertyTextActiveAttribute ).ActiveTextID;
								iObject.DataBaseClass_TextActiv_ManualControl = ( att as PropertyTextActiveAttribute ).TextManualControl;
							}
							else if( attType.Equals( typeof( PropertyCheckBoxAttribute ) ) )
							{
								iObject.DataBaseClass_CheckBox_svgID = ( att as PropertyCheckBoxAttribute ).SvgFileID;
								iObject.DataBaseClass_CheckBox_BoxID = ( att as PropertyCheckBoxAttribute ).CheckBoxID;
							}
						}
						// Every leaf record is tagged PG_Data, whatever the property's value type.
						iObject.DataBaseClass_Type = DataType.PG_Data;
						localArray.Add(iObject);
					}
				}
			}
		}

		//*************************************************
		public virtual void FillAllPrivateArray( System.Collections.ArrayList parentobjects )
		{
			// Mirrors FillPrivateArray, except that PropertyCommand visibility is not checked, so
			// properties hidden by a command still appear here.
			alldataobjects.Clear();

			System.Collections.ArrayList localArray;
			if( parentobjects != null )
			{
				localArray = parentobjects;
			}
			else
			{
				localArray = alldataobjects;
			}

			PropertyDescriptorCollection propertyCol = TypeDescriptor.GetProperties( this );
			if( propertyCol == null ) return;

			foreach( PropertyDescriptor propertyDes in propertyCol )
			{
				#region if browsable
				bool isBrowsable = false;
				Type attType;
				foreach( Attribute att in propertyDes.Attributes )
				{
					attType = att.GetType();
					if( attType.Equals( typeof( System.ComponentModel.BrowsableAttribute ) ) )
					{
						isBrowsable = ( att as System.ComponentModel.BrowsableAttribute ).Browsable;
						break;
					}
				}
				#endregion

				if( isBrowsable == true )
				{
					if( (propertyDes.GetValue(this)) is PG_BaseClass )
					{
						PG_BaseClass so_bc = (PG_BaseClass)propertyDes.GetValue(this);
						so_bc.DialogUpdate = true;
						so_bc.FillAllPrivateArray( localArray );
					}
					else
					{
						DataBaseClass iObject = new DataBaseClass();
						iObject.DataBaseClass_NameID = propertyDes.Name;
						foreach( Attribute att in propertyDes.Attributes )
						{
							attType = att.GetType();
							if( attType.Equals( typeof( GlobalizedPropertyAttribute ) ) )
							{
								iObject.DataBaseClass_NameID = (att as GlobalizedPropertyAttribute).DisplayNameId;
							}
							else if( attType.Equals( typeof( PropertySvgAttribute ) ) )
							{
								iObject.DataBaseClass_SvgFile = ( att as PropertySvgAttribute ).ActiveSvgFile;
								iObject.DataBaseClass_SvgID = ( att as PropertySvgAttribute ).SvgId;
								iObject.DataBaseClass_SvgEditable = ( att as PropertySvgAttribute ).SvgEditable;
							}
							else if( attType.Equals( typeof( PropertyTextActiveAttribute ) ) )
							{
								iObject.DataBaseClass_TextActiv_svgID = ( att as PropertyTextActiveAttribute ).SvgFileID;
								iObject.DataBaseClass_TextActiv_TextID = ( att as PropertyTextActiveAttribute ).ActiveTextID;
								iObject.DataBaseClass_TextActiv_ManualControl = ( att as PropertyTextActiveAttribute ).TextManualControl;
							}
							else if( attType.Equals( typeof( PropertyCheckBoxAttribute ) ) )
							{
								iObject.DataBaseClass_CheckBox_svgID = ( att as PropertyCheckBoxAttribute ).SvgFileID;
								iObject.DataBaseClass_CheckBox_BoxID = ( att as PropertyCheckBoxAttribute ).CheckBoxID;
							}
						}
						iObject.DataBaseClass_Type = DataType.PG_Data;
						localArray.Add(iObject);
					}
				}
			}
		}

		public void SetDataStringTable( DynamicTypeDescriptor dtd, Assembly myAssembly )
		{
			AttributeCollection attRes = TypeDescriptor.GetAttributes( dtd );
			int attCount = attRes.Count;
			string resFile = string.Empty;

			// If several GlobalizedTypeAttributes are present the last one wins. If none is
			// present, the table is built with an empty resource name.
			foreach( Attribute att in attRes ) 
			{
				if( att.GetType().Equals( typeof( GlobalizedTypeAttribute ) ) )
				{
					resFile = (att as GlobalizedTypeAttribute).BaseName;
				}
			}

			// Sets the thread language before the table is created.
			NemAll_UtilityLanguage.SetLanguageForThread();
			m_DataStringTable = new NemStringTable( myAssembly, resFile );
		}

		// hier werden die ganzen Änderungen vom User behandelt. z.B. Laden aus einem File oder ähnliches.
		//*************************************************
		public virtual void SelectedItemChanged( object sender, SelectedGridItemChangedEventArgs e )
		{
		}

		// hier werden die Werte, die reine .NET Datentypen sind beim Deserialize den Stereotype-Attributen zugeordnet
		//*************************************************
		public virtual PG_BaseClass UpdateAfterDeserialize()
		{
			return this;
		}

		// hier werden nicht serialisierbare Werte in serialierbare Werte geschrieben
		//*************************************************
		public virtual PG_BaseClass GetSerializedClass()
		{
			return this;
		}

		// hier werden nicht serialisierbare Werte die Klasse zugeordnet
		//*************************************************
		public virtual PG_BaseClass SetSerializedClass( PG_BaseClass class_obj )
		{
			return class_obj;
		}

		public virtual void InitPictureInActiveGraphic()
		{
		}

		#endregion

		#region Funktionen zur Kommunikation mit der AktiveGrafik

		/// <summary>
		/// Update interner Werte und Update in der AktiveGrafik
		/// </summary>
		/// <param name="name_list"></param>
		/// <param name="eigensch"></param>
		public void InitEvent_GO_All(System.Collections.ArrayList name_list, int eigensch, string ident, bool aktual)
		{
			// Passes the request on only when a handler is attached; otherwise nothing happens.
			if(GOInAktiveGrafikAktualisieren_All != null)
			{
				GOInAktiveGrafikAktualisieren_All( name_list, eigensch, ident, aktual);
			}
		}

		/// <param name="name_list"></param>
		/// <param name="eigensch"></param>
		/// <param name="add"></param>
		public void InitEvent_GO_Selected(System.Collections.ArrayList name_list, int eigensch, bool add, string ident, bool aktual)
		{
			if(GOInAktiveGrafikAktualisieren_Selected != null)
			{
				GOInAktiveGrafikAktualisieren_Selected( name_list, eigensch, add, ident, aktual);
			}
		}

		public bool InitEvent_SetDrawing(string DrawingId, string ElementId)
		{
			// Returns false when no handler is attached. With several handlers, the result is the
			// value from the last one called.
			if( ActiveGraphic_SetDrawing != null )
			{
				return ActiveGraphic_SetDrawing( DrawingId, ElementId );
			}
			return false;
		}

		// kann vom Resource-Hack aus allen anderen Funktionen gerufen werden!
		//*************************************************
		public int InitUpdateActiveTextStringInAG( string svgID, string textID, string newtext, string selname )
		{
			// Returns 0 when no handler is attached, so callers cannot tell "no listener" from a
			// handler that returned 0.
			if( UpdateActiveTextStringInAG != null )
			{
				return UpdateActiveTextStringInAG( svgID, textID, newtext, selname );
			}
			return 0;
		}

		// kann vom Resource-Hack aus allen anderen Funktionen gerufen werden!
		//*************************************************
		public int InitUpdateCheckBoxInAG( string svgID, string chboxID, int bvalue, int rovalue, string selname )
		{
			if( UpdateCheckBoxInAG != null )
			{
				return UpdateCheckBoxInAG( svgID, chboxID, bvalue, rovalue, selname );
			}
			return 0;
		}

		/// <summary>
		/// Maps a combo key to a DataForComboDynamic; created in the constructor and never
		/// serialized by this class.
		/// </summary>
		private Hashtable comboDynHT;

		// nimmt einen String, Double oder Integer-Array entgegen und erzeugt ein DataForComboDynamic-Objekt
		//*************************************************
		public int AddItemToComboDynamicHT( string key, object inhalt )
		{
			DataForComboDynamic cdX = null;
			// A ready DataForComboDynamic is stored as the same object, so later changes to it
			// show through here. Arrays are converted with keys "0", "1", and so on; for example
			// int[] {5, 7} becomes keys "0"→5 and "1"→7 and reads back as int[] {5, 7}.
			if( inhalt is DataForComboDynamic  )
			{
				cdX = (DataForComboDynamic)inhalt;
			}
			else if( inhalt is double[] )
			{
				cdX = new DataForComboDynamic();
				for( int i = 0; i < (inhalt as double[]).Length; i++ )
				{
					cdX.AddItemToStringList( i.ToString(), (inhalt as double[])[i] );
				}
			}
			else if( inhalt is string[] )
			{
				cdX = new DataForComboDynamic();
				for( int i = 0; i < (inhalt as string[]).Length; i++ )
				{
					cdX.AddItemToStringList( i.ToString(), (inhalt as string[])[i] );
				}
			}
			else if( inhalt is int[] )
			{
				cdX = new DataForComboDynamic();
				for( int i = 0; i < (inhalt as int[]).Length; i++ )
				{
					cdX.AddItemToStringList( i.ToString(), (inhalt as int[])[i] );
				}
			}
			// Any other input type, including null, is rejected with -1. Otherwise the method
			// returns 0 for a new key and 1 for a replaced one.
			if( cdX == null )
			{
				return -1;
			}
			int ret = 0;
			if( comboDynHT.ContainsKey( key ) == false )
			{
				comboDynHT.Add( key, cdX );
			}
			else
			{
				comboDynHT.Remove( key );
				comboDynHT.Add( key, cdX );
				ret = 1;
			}
			return ret;
		}

		// MessageBox zur Ausgabe von Informationen
		//*************************************************
		public DialogResult ShowMessageBox( string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton )
		{
			if( ShowMessage != null )
			{
				// Without a handler no box is shown, and the call returns DialogResult.Cancel.
				return ShowMessage( text, caption, buttons , icon, defaultButton );
			}
			return DialogResult.Cancel;
		}


		//*************************************************
		public int RemoveItemFromComboDynamicHT( string key )
		{
			// Returns -1 for an unknown key and 0 after removal.
			if( comboDynHT.ContainsKey( key ) == false )
			{
				return -1;
			}
			else
			{
				comboDynHT.Remove( key );
			}
			return 0;
		}

		//*************************************************
		public object GetItemFromComboDynamicHT( string key )
		{
			// Returns null for an empty or unknown key, and also when StringListToArray finds an
			// unsupported value type.
			if( key == null || key == string.Empty )
			{
				return null;
			}
			if( comboDynHT.ContainsKey( key ) == false )
			{
				return null;
			}
			object obj = comboDynHT[key];
			if( !(obj is DataForComboDynamic) )
			{
				return null;
			}
			object retObj = ((DataForComboDynamic)obj).StringListToArray();
			return retObj;
		}

		//*************************************************
		public Hashtable GetHashTableForImageList( string key )
		{
			if( key == null || key == string.Empty )
			{
				return null;
			}
			if( comboDynHT.ContainsKey( key ) == false )
			{
				return null;
			}
			object obj = comboDynHT[key];
			if( !(obj is DataForComboDynamic) )
			{
				return null;
			}
			// Returns the stored Hashtable itself, so items added to it change the entry in the
			// table.
			Hashtable ht = ( (DataForComboDynamic) obj).ComboImageList;
			return ht;
		}

		//*************************************************
		public void GetBitmapSizeForImageList( string key, ref int br, ref int hoe )
		{
			// Both values start at -1 and stay -1 for an empty or unknown key. Entries built from
			// arrays also report -1, since their size is never set.
			br = hoe = -1;
			if( key == null || key == string.Empty )
			{
				return;
			}
			if( comboDynHT.ContainsKey( key ) == false )
			{
				return;
			}
			object obj = comboDynHT[key];
			if( !(obj is DataForComboDynamic) )
			{
				return;
			}
			br = ((DataForComboDynamic)obj).BitmapX;
			hoe = ((DataForComboDynamic)obj).BitmapY;
		}

		#endregion
	}

}
