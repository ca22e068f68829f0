/*
 * Holds the values shown in a property grid: an integer selection for each floor, wall and
 * structural unit type, two filter flags, and output switches for printer, DXF, DWG, PDF and HPGL
 * with folder paths. Settings keys come from a native library when the type initializes, and the
 * constructor asks the same library which folder paths are preset. UpdateData(false) loads every
 * value from NemAll_DataResource and then refreshes which path fields are read-only;
 * UpdateData(true) writes them back. Each path that is not preset is stored across three text
 * slots, split by WriteDormerioPath and joined again by ReadDormerioPath.
 */
using System;
using System.Text;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Delegates;
using Dormebex.Interfaces;
using System.Runtime.InteropServices;
using Dormebex.UITypeEditors; 
using System.ComponentModel;
using Dormebex.TypeConverters;


namespace Dormebex.PrecastUnit.Supplement.UI
{
	/// <summary>
	/// Every public property has a category and an order inside it. PropertyOrder starts again at 0
	/// in each category, and CategoryOrder 1 to 5 ranks floor, wall, structural units, filter and
	/// outputs.
	/// </summary>
	[GlobalizedTypeAttribute(BaseName = "PeldaNix_StringTable")]
	public class ElementPlanStackProprties : Dormebex.DordaVik.PG_Data.PG_BaseClass, IDialogDataExchange
	{
		#region STW-Konstanten

		/// <summary>
		/// Static initializers call the native getStwId, so these keys are resolved once, when the
		/// type is first used. If the DLL cannot be loaded, the type initializer throws and no
		/// instance can be created. The QSTW keys are only handed back to NemAll_DataResource and
		/// are never computed with.
		/// </summary>
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_ELEMENTDECKE = getStwId(1);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_MASSIVDECKE = getStwId(2);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_HOHLKORPERDECKE = getStwId(3);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_SPANNBETONHOHLDIELE = getStwId(4);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_RIPPENPLATTENDECKE = getStwId(5);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_BUBBLE_SLAB = getStwId(6);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_DOPPELWAND = getStwId(7);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_MASSIVWAND = getStwId(8);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_STAHLPROFILDECKE = getStwId(9);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_STAHLPROFILWAND = getStwId(10);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_WANDTAFEL = getStwId(11);

		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_COLUMN = getStwId(12);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_FOUNDATION = getStwId(13);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_BEAM = getStwId(14);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_BINDER = getStwId(15);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_STAIR = getStwId(16);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_WALL = getStwId(17);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_SLAB = getStwId(18);
		static private int QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_OTHER = getStwId(19);

		/// <summary>
		/// Each export format has three keys, because one folder path is split across three
		/// consecutive text slots; see WriteDormerioPath.
		/// </summary>
		static private int QSTW_BEIBLATT_EXPORT_DXF_ROOTPATH_1 = getStwId(50);
		static private int QSTW_BEIBLATT_EXPORT_DXF_ROOTPATH_2 = getStwId(51);
		static private int QSTW_BEIBLATT_EXPORT_DXF_ROOTPATH_3 = getStwId(52);

		static private int QSTW_BEIBLATT_EXPORT_DWG_ROOTPATH_1 = getStwId(53);
		static private int QSTW_BEIBLATT_EXPORT_DWG_ROOTPATH_2 = getStwId(54);
		static private int QSTW_BEIBLATT_EXPORT_DWG_ROOTPATH_3 = getStwId(55);

		static private int QSTW_BEIBLATT_EXPORT_PDF_ROOTPATH_1 = getStwId(56);
		static private int QSTW_BEIBLATT_EXPORT_PDF_ROOTPATH_2 = getStwId(57);
		static private int QSTW_BEIBLATT_EXPORT_PDF_ROOTPATH_3 = getStwId(58);

		static private int QSTW_BEIBLATT_EXPORT_HPGL_ROOTPATH_1 = getStwId(59);
		static private int QSTW_BEIBLATT_EXPORT_HPGL_ROOTPATH_2 = getStwId(60);
		static private int QSTW_BEIBLATT_EXPORT_HPGL_ROOTPATH_3 = getStwId(61);

		/// <summary>
		/// Chunk length in characters for one text slot, called L below. It sizes the read buffer
		/// in getSTWString and sets the split offsets in WriteDormerioPath.
		/// </summary>
		static private int MAX_ROOTPATH_LEN_SINGLE_STW = getStwId(80);
		static private int MAX_ROOTPATH_LEN = getStwId(81);

		/// <summary>
		/// Filter and output keys hold integers; UpdateData treats any nonzero value as set and
		/// writes 0 or 1.
		/// </summary>
		static private int QSTW_BEIBLATT_FILTER_WITH_ELEMENTPLAN = getStwId(90);
		static private int QSTW_BEIBLATT_FILTER_WITHOUT_ELEMENTPLAN = getStwId(91);

		static private int QSTW_BEIBLATT_STAPELLAUF_DRUCKEN = getStwId(100);
		static private int QSTW_BEIBLATT_STAPELLAUF_EXPORT_DXF = getStwId(101);
		static private int QSTW_BEIBLATT_STAPELLAUF_EXPORT_DWG = getStwId(102);
		static private int QSTW_BEIBLATT_STAPELLAUF_EXPORT_PDF = getStwId(103);
		static private int QSTW_BEIBLATT_STAPELLAUF_EXPORT_HPGL = getStwId(104);
		static private int QSTW_BEIBLATT_STAPELLAUF_EXPORT_HPGL_MODE = getStwId(105);

		#endregion

		public ElementPlanStackProprties()
		{

			// The five commands are registered first because setReadOnlyCommands looks them up by
			// property name. Every later setter of Dxf, Dwg, Pdf or Hpgl relies on these entries
			// already existing.
			PropertyCommands.Add(new PropertyCommand("PdfPath", true, false));
			PropertyCommands.Add(new PropertyCommand("DwgPath", true, false));
			PropertyCommands.Add(new PropertyCommand("DxfPath", true, false));
			PropertyCommands.Add(new PropertyCommand("HpglFormat", true, false));
			PropertyCommands.Add(new PropertyCommand("HpglPath", true, false));

			// Each buffer gets a capacity of 256, and that capacity is passed as the maximum
			// count, which limits how much the native call may write.
			System.Text.StringBuilder lpPathDWG = new System.Text.StringBuilder();
			lpPathDWG.Capacity = 256;
			System.Text.StringBuilder lpPathDXF = new System.Text.StringBuilder();
			lpPathDXF.Capacity = 256;
			System.Text.StringBuilder lpPathPDF = new System.Text.StringBuilder();
			lpPathPDF.Capacity = 256;
			System.Text.StringBuilder lpPathHPGL = new System.Text.StringBuilder();
			lpPathHPGL.Capacity = 256;
			// The return value is a bit mask with one bit per format: 0x1 DWG, 0x2 DXF, 0x4 PDF
			// and 0x8 HPGL. For example, retval 5 (0x1 | 0x4) takes the DWG and PDF paths from the
			// buffers, while DXF and HPGL get a folder button instead.
			int retval = getConfigPaths(lpPathDWG, lpPathDWG.Capacity, lpPathDXF, lpPathDXF.Capacity, lpPathPDF, lpPathPDF.Capacity, lpPathHPGL, lpPathHPGL.Capacity);

			// A preset path is taken as it is and stays read-only. UpdateData neither loads it
			// from nor saves it to the text slots.
			m_bConfigDWG = ((retval & 0x1) != 0);
			if (m_bConfigDWG)
			{
				DwgPath = lpPathDWG.ToString();
			}
			else
			{
				// Only a path that is not preset gets a single-button editor, wired to
				// getDwgFolder.
				UITypeEditorExCommand dwgCommand = new UITypeEditorExCommand("DwgPath");

				dwgCommand.AddButton(
					   UITypeEditorExBaseCommand.UITYPEEDITOREX_BUTTON_TYPE.UITYPEEDITOREX_BUTTON_TYPE_SINGLE,
					   getDwgFolder);

				UITypeEditorExCommands.Add(dwgCommand);
			}

			// DXF, PDF and HPGL follow the same pattern, using bits 0x2, 0x4 and 0x8.
			m_bConfigDXF = ((retval & 0x2) != 0);
			if (m_bConfigDXF)
			{
				DxfPath = lpPathDXF.ToString();
			}
			else
			{
				UITypeEditorExCommand dxfCommand = new UITypeEditorExCommand("DxfPath");

				dxfCommand.AddButton(
					  UITypeEditorExBaseCommand.UITYPEEDITOREX_BUTTON_TYPE.UITYPEEDITOREX_BUTTON_TYPE_SINGLE,
					  getDxfFolder);

				UITypeEditorExCommands.Add(dxfCommand);
			}

			m_bConfigPDF = ((retval & 0x4) != 0);
			if (m_bConfigPDF)
			{
				PdfPath = lpPathPDF.ToString();
			}
			else
			{
				UITypeEditorExCommand pdfCommand = new UITypeEditorExCommand("PdfPath");

				pdfCommand.AddButton(
					  UITypeEditorExBaseCommand.UITYPEEDITOREX_BUTTON_TYPE.UITYPEEDITOREX_BUTTON_TYPE_SINGLE,
					  getPdfFolder);

				UITypeEditorExCommands.Add(pdfCommand);
			}

			m_bConfigHPGL = ((retval & 0x8) != 0);
			if (m_bConfigHPGL)
			{
				HpglPath = lpPathHPGL.ToString();
			}
			else
			{
				UITypeEditorExCommand hpglCommand = new UITypeEditorExCommand("HpglPath");

				hpglCommand.AddButton(
					  UITypeEditorExBaseCommand.UITYPEEDITOREX_BUTTON_TYPE.UITYPEEDITOREX_BUTTON_TYPE_SINGLE,
					  getHpglFolder);

				UITypeEditorExCommands.Add(hpglCommand);
			}




		}

		/// <summary>
		/// Floor-type selections are plain ints that pass straight through to the store under the
		/// matching key. Their display text comes from each property's TypeConverter, and no range
		/// is checked here.
		/// </summary>
		private int m_HalfFloor;
		[PropertyOrder(0)]
		[GlobalizedProperty(
			CategoryId = "IDS_PRECAST_FLOOR",
			CategoryOrder = 1,
			DisplayNameId = "IDS_HALF_FLOOR",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[TypeConverter(typeof(Converter_ElementplanNameHalfFloor))]
		public int HalfFloor
		{
			get { return m_HalfFloor; }
			set { m_HalfFloor = value; }
		}

		private int m_SolidFloor;
		[GlobalizedProperty(
			CategoryId = "IDS_PRECAST_FLOOR",
			CategoryOrder = 1,
			DisplayNameId = "IDS_SOLID_FLOOR",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[TypeConverter(typeof(Converter_ElementplanNameSolidFloor))]
		[PropertyOrder(1)]
		public int SolidFloor
		{
			get { return m_SolidFloor; }
			set { m_SolidFloor = value; }
		}

		private int m_HollowPlankUnits;
		[GlobalizedProperty(
			CategoryId = "IDS_PRECAST_FLOOR",
			CategoryOrder = 1,
			DisplayNameId = "IDS_HOLLOW_PLANK_UNITS",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[PropertyOrder(2)]
		[TypeConverter(typeof(Converter_ElementplanNameHollowPlankUnits))]
		public int HollowPlankUnits
		{
			get { return m_HollowPlankUnits; }
			set { m_HollowPlankUnits = value; }
		}

		private int m_PrestrHollowCoreElem;
		[TypeConverter(typeof(Converter_ElementplanNamePrestrHollowCoreElem))]
		[GlobalizedProperty(
			CategoryId = "IDS_PRECAST_FLOOR",
			CategoryOrder = 1,
			DisplayNameId = "IDS_PRESTR_HOLLOW_CORE_ELEM",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[PropertyOrder(3)]
		public int PrestrHollowCoreElem
		{
			get { return m_PrestrHollowCoreElem; }
			set { m_PrestrHollowCoreElem = value; }
		}

		private int m_TTSlab;
		[TypeConverter(typeof(Converter_ElementplanNameTTSlab))]
		[GlobalizedProperty(
			CategoryId = "IDS_PRECAST_FLOOR",
			CategoryOrder = 1,
			DisplayNameId = "IDS_TT_SLAB",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[PropertyOrder(4)]
		public int TTSlab
		{
			get { return m_TTSlab; }
			set { m_TTSlab = value; }
		}

		private int m_BubbleSlab;
		[TypeConverter(typeof(Converter_ElementplanNameBubbleSlab))]
		[GlobalizedProperty(
			CategoryId = "IDS_PRECAST_FLOOR",
			CategoryOrder = 1,
			DisplayNameId = "IDS_BUBBLE_SLAB",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[PropertyOrder(5)]
		public int BubbleSlab
		{
			get { return m_BubbleSlab; }
			set { m_BubbleSlab = value; }
		}

		private int m_SteelSectionSlab;
		[GlobalizedProperty(
			CategoryId = "IDS_PRECAST_FLOOR",
			CategoryOrder = 1,
			DisplayNameId = "IDS_STEEL_SECTION_SLAB",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[TypeConverter(typeof(Converter_ElementplanNameSteelSectionSlab))]
		[PropertyOrder(6)]
		public int SteelSectionSlab
		{
			get { return m_SteelSectionSlab; }
			set { m_SteelSectionSlab = value; }
		}

		/// <summary>
		/// Wall-type selections work like the floor ones but sit in category 2.
		/// </summary>
		private int m_DoubleWall;
		[PropertyOrder(0)]
		[TypeConverter(typeof(Converter_ElementplanNameDoubleWall))]
		[GlobalizedProperty(
			CategoryId = "IDS_PRECAST_WALL",
			CategoryOrder = 2,
			DisplayNameId = "IDS_DOUBLE_WALL",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		public int DoubleWall
		{
			get { return m_DoubleWall; }
			set { m_DoubleWall = value; }
		}

		private int m_SolidWall;
		[PropertyOrder(1)]
		[GlobalizedProperty(
			CategoryId = "IDS_PRECAST_WALL",
			CategoryOrder = 2,
			DisplayNameId = "IDS_SOLID_WALL",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[TypeConverter(typeof(Converter_ElementplanNameSolidWall))]
		public int SolidWall
		{
			get { return m_SolidWall; }
			set { m_SolidWall = value; }
		}

		private int m_SteelSectionWall;
		[TypeConverter(typeof(Converter_ElementplanNameSteelSectionWall))]
		[PropertyOrder(2)]
		[GlobalizedProperty(
			CategoryId = "IDS_PRECAST_WALL",
			CategoryOrder = 2,
			DisplayNameId = "IDS_STEEL_SECTION_WALL",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		public int SteelSectionWall
		{
			get { return m_SteelSectionWall; }
			set { m_SteelSectionWall = value; }
		}

		private int m_WallPanel;
		[GlobalizedProperty(
			CategoryId = "IDS_PRECAST_WALL",
			CategoryOrder = 2,
			DisplayNameId = "IDS_WALL_PANEL",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[PropertyOrder(3)]
		[TypeConverter(typeof(Converter_ElementplanNameWallPanel))]
		public int WallPanel
		{
			get { return m_WallPanel; }
			set { m_WallPanel = value; }
		}
		#region Struktural precast units

		/// <summary>
		/// Structural unit selections work like the floor ones but sit in category 3, ordered 0 to
		/// 7.
		/// </summary>
		private int m_SpuColumn;
		[PropertyOrder(0)]
		[GlobalizedProperty(
			CategoryId = "IDS_STRUCTURAL_PRECAST_UNITS",
			CategoryOrder = 3,
			DisplayNameId = "IDS_SPU_COLUMN",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[TypeConverter(typeof(Converter_ElementplanNameSpuColumn))]
		public int SpuColumn
		{
			get { return m_SpuColumn; }
			set { m_SpuColumn = value; }
		}

		private int m_SpuFoundation;
		[GlobalizedProperty(
			CategoryId = "IDS_STRUCTURAL_PRECAST_UNITS",
			CategoryOrder = 3,
			DisplayNameId = "IDS_SPU_FOUNDATION",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[TypeConverter(typeof(Converter_ElementplanNameSpuFoundation))]
		[PropertyOrder(1)]
		public int SpuFoundation
		{
			get { return m_SpuFoundation; }
			set { m_SpuFoundation = value; }
		}

		private int m_SpuBeam;
		[PropertyOrder(2)]
		[GlobalizedProperty(
			CategoryId = "IDS_STRUCTURAL_PRECAST_UNITS",
			CategoryOrder = 3,
			DisplayNameId = "IDS_SPU_BEAM",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[TypeConverter(typeof(Converter_ElementplanNameSpuBeam))]
		public int SpuBeam
		{
			get { return m_SpuBeam; }
			set { m_SpuBeam = value; }
		}


		private int m_SpuBinder;
		[PropertyOrder(3)]
		[TypeConverter(typeof(Converter_ElementplanNameSpuBinder))]
		[GlobalizedProperty(
			CategoryId = "IDS_STRUCTURAL_PRECAST_UNITS",
			CategoryOrder = 3,
			DisplayNameId = "IDS_SPU_BINDER",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		public int SpuBinder
		{
			get { return m_SpuBinder; }
			set { m_SpuBinder = value; }
		}

		private int m_SpuStair;
		[PropertyOrder(4)]
		[GlobalizedProperty(
			CategoryId = "IDS_STRUCTURAL_PRECAST_UNITS",
			CategoryOrder = 3,
			DisplayNameId = "IDS_SPU_STAIR",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[TypeConverter(typeof(Converter_ElementplanNameSpuStair))]
		public int SpuStair
		{
			get { return m_SpuStair; }
			set { m_SpuStair = value; }
		}

		private int m_SpuWall;
		[GlobalizedProperty(
			CategoryId = "IDS_STRUCTURAL_PRECAST_UNITS",
			CategoryOrder = 3,
			DisplayNameId = "IDS_SPU_WALL",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[TypeConverter(typeof(Converter_ElementplanNameSpuWall))]
		[PropertyOrder(5)]
		public int SpuWall
		{
			get { return m_SpuWall; }
			set { m_SpuWall = value; }
		}

		private int m_SpuSlab;
		[GlobalizedProperty(
			CategoryId = "IDS_STRUCTURAL_PRECAST_UNITS",
			CategoryOrder = 3,
			DisplayNameId = "IDS_SPU_SLAB",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[TypeConverter(typeof(Converter_ElementplanNameSpuSlab))]
		[PropertyOrder(6)]
		public int SpuSlab
		{
			get { return m_SpuSlab; }
			set { m_SpuSlab = value; }
		}

		private int m_SpuOther;
		[GlobalizedProperty(
			CategoryId = "IDS_STRUCTURAL_PRECAST_UNITS",
			CategoryOrder = 3,
			DisplayNameId = "IDS_SPU_OTHER",
			DescriptionId = "ELEMENT_PLAN_DESCRIPTION")]
		[PropertyOrder(7)]
		[TypeConverter(typeof(Converter_ElementplanNameSpuOther))]
		public int SpuOther
		{
			get { return m_SpuOther; }
			set { m_SpuOther = value; }
		}

		private bool m_FilterWithPlan;
		[PropertyOrder(0)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[GlobalizedProperty(
			CategoryId = "FILTER",
			CategoryOrder = 4,
			DisplayNameId = "FILTER_WITH_PLAN",
			DescriptionId = "FILTER_DESCRIPTION")]
		public bool FilterWith
		{
			get { return m_FilterWithPlan; }
			// Clearing this flag forces FilterWithout on, so through the grid the two can't both
			// end up false. Setting it true leaves FilterWithout as it was, so both may be true.
			set
			{
				m_FilterWithPlan = value;
				if (m_FilterWithPlan == false)
				{
					m_FilterWithoutPlan = true;
				}
			}
		}

		private bool m_FilterWithoutPlan;
		[TypeConverter(typeof(Converter_CheckBox))]
		[PropertyOrder(1)]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[GlobalizedProperty(
			CategoryId = "FILTER",
			CategoryOrder = 4,
			DisplayNameId = "FILTER_WITHOUT_PLAN",
			DescriptionId = "FILTER_DESCRIPTION")]
		public bool FilterWithout
		{
			get { return m_FilterWithoutPlan; }
			// This is the mirror of FilterWith: clearing this flag forces FilterWith on.
			set
			{
				m_FilterWithoutPlan = value;
				if (m_FilterWithoutPlan == false)
				{
					m_FilterWithPlan = true;
				}
			}
		}

		private bool m_Printer;
		[PropertyOrder(0)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[GlobalizedProperty(
			CategoryId = "OUTPUTS",
			CategoryOrder = 5,
			DisplayNameId = "PRINTER",
			DescriptionId = "PRINTER_DESCRIPTION")]
		public bool Printer
		{
			// Printer has no path, so its setter doesn't touch the read-only states.
			get { return m_Printer; }
			set { m_Printer = value; }
		}

		private bool m_Dxf;
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyOrder(1)]
		[GlobalizedProperty(
			CategoryId = "OUTPUTS",
			CategoryOrder = 5,
			DisplayNameId = "DXF",
			DescriptionId = "DXF_DESCRIPTION")]
		[TypeConverter(typeof(Converter_CheckBox))]
		public bool Dxf
		{
			get { return m_Dxf; }
			// Every output switch except Printer refreshes the path read-only states. For example,
			// switching DXF on makes DxfPath editable unless it is preset.
			set
			{
				m_Dxf = value;
				setReadOnlyCommands();
			}
		}

		/// <summary>
		/// Path properties are plain storage. They stay null until the constructor presets them or
		/// UpdateData loads them.
		/// </summary>
		private string m_DxfPath;
		[PropertyOrder(2)]
		[GlobalizedProperty(
			CategoryId = "OUTPUTS",
			CategoryOrder = 5,
			DisplayNameId = "DXF_PATH",
			DescriptionId = "DXF_DESCRIPTION")]
		public string DxfPath
		{
			get { return m_DxfPath; }
			set { m_DxfPath = value; }
		}

		private bool m_Dwg;
		[GlobalizedProperty(
			CategoryId = "OUTPUTS",
			CategoryOrder = 5,
			DisplayNameId = "DWG",
			DescriptionId = "DWG_DESCRIPTION")]
		[PropertyOrder(3)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		public bool Dwg
		{
			get { return m_Dwg; }
			set
			{
				m_Dwg = value;
				setReadOnlyCommands();
			}
		}

		private string m_DwgPath;
		[PropertyOrder(4)]
		[GlobalizedProperty(
			CategoryId = "OUTPUTS",
			CategoryOrder = 5,
			DisplayNameId = "DWG_PATH",
			DescriptionId = "DWG_DESCRIPTION")]
		public string DwgPath
		{
			get { return m_DwgPath; }
			set { m_DwgPath = value; }
		}

		private bool m_Pdf;
		[PropertyOrder(5)]
		[GlobalizedProperty(
			CategoryId = "OUTPUTS",
			CategoryOrder = 5,
			DisplayNameId = "PDF",
			DescriptionId = "PDF_DESCRIPTION")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		public bool Pdf
		{
			get { return m_Pdf; }
			set
			{
				m_Pdf = value;
				setReadOnlyCommands();
			}
		}

		private string m_PdfPath;
		[PropertyOrder(6)]
		[GlobalizedProperty(
			CategoryId = "OUTPUTS",
			CategoryOrder = 5,
			DisplayNameId = "PDF_PATH",
			DescriptionId = "PDF_DESCRIPTION")]
		public string PdfPath
		{
			get { return m_PdfPath; }
			set { m_PdfPath = value; }
		}

		private bool m_Hpgl;
		[PropertyOrder(7)]
		[GlobalizedProperty(
			CategoryId = "OUTPUTS",
			CategoryOrder = 5,
			DisplayNameId = "HPGL",
			DescriptionId = "HPGL_DESCRIPTION")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		public bool Hpgl
		{
			get { return m_Hpgl; }
			set
			{
				m_Hpgl = value;
				setReadOnlyCommands();
			}
		}

		/// <summary>
		/// color is stored as 0 and mono as 1. The converter attribute supplies the localized names
		/// shown in the grid.
		/// </summary>
		[TypeConverter(typeof(Converter_HpglMode))]
		public enum EHpglMode
		{
			color,
			mono
		}

		/// <summary>
		/// The setter has no side effect; whether the mode can be edited follows the Hpgl switch
		/// alone.
		/// </summary>
		private EHpglMode m_HpglMode;
		[PropertyOrder(8)]
		[GlobalizedProperty(
			CategoryId = "OUTPUTS",
			CategoryOrder = 5,
			DisplayNameId = "HPGL_MODE",
			DescriptionId = "HPGL_MODE_DESCRIPTION")]
		public EHpglMode HpglFormat
		{
			get { return m_HpglMode; }
			set
			{
				m_HpglMode = value;
			}
		}

		/// <summary>
		/// Pairs each enum member with a resource string, so the grid shows localized text for the
		/// two modes.
		/// </summary>
		private class Converter_HpglMode : Converter_EnumString
		{
			public Converter_HpglMode()
				: base(typeof(EHpglMode))
			{
				this.addPair(EHpglMode.color, Dormebex.PrecastUnit.Supplement.UI.Resources.getString("HPGL2_COLOR"));
				this.addPair(EHpglMode.mono, Dormebex.PrecastUnit.Supplement.UI.Resources.getString("HPGL2_MONO"));
			}
		}


		private string m_HpglPath;
		[PropertyOrder(9)]
		[GlobalizedProperty(
			CategoryId = "OUTPUTS",
			CategoryOrder = 5,
			DisplayNameId = "HPGL_PATH",
			DescriptionId = "HPGL_DESCRIPTION")]
		public string HpglPath
		{
			get { return m_HpglPath; }
			set { m_HpglPath = value; }
		}


		#endregion

		/// <summary>
		/// Turns a small index into a settings key. It is used only by the static initializers
		/// above.
		/// </summary>
		[DllImport("clLayout2000.dll", EntryPoint = "?getStwId@@YAHH@Z", CallingConvention = CallingConvention.Cdecl)]
		private static extern int getStwId(int value);

		/// <summary>
		/// Used by getFolder: a nonzero result means lpPath now holds the chosen folder, with at
		/// most nMaxCount characters.
		/// </summary>
		[DllImport("clLayout2000.dll", EntryPoint = "?getSelectedFolder@@YAHPBD0PADH@Z", CallingConvention = CallingConvention.Cdecl)]
		private static extern int getSelectedFolder(
				string lpcDefaultPath,
				string lpcTitle,
				StringBuilder lpPath,
				int nMaxCount);

		/// <summary>
		/// Fills each buffer with a preset path and returns the bit mask that the constructor
		/// tests.
		/// </summary>
		[DllImport("clLayout2000.dll", EntryPoint = "?getConfigPaths@@YAHPADH0H0H0H@Z", CallingConvention = CallingConvention.Cdecl)]
		private static extern int getConfigPaths(
				StringBuilder lpPathDWG, int nMaxCountDWG,
				StringBuilder lpPathDXF, int nMaxCountDXF,
				StringBuilder lpPathPDF, int nMaxCountPDF,
				StringBuilder lpPathHPGL, int nMaxCountHPGL);

		/// <summary>
		/// These flags are set once in the constructor from the getConfigPaths mask. True means the
		/// path is preset, so it stays read-only and UpdateData never reads or writes its slots.
		/// </summary>
		private bool m_bConfigPDF;

		private bool m_bConfigDWG;

		private bool m_bConfigDXF;

		private bool m_bConfigHPGL;

		private void setReadOnlyCommands()
		{
			// A path is editable only when it is not preset and its output is switched on.
			// Example: m_bConfigPDF false and Pdf true gives ReadOnly false; turning Pdf off, or
			// presetting the PDF path, makes it read-only. HpglFormat depends only on the HPGL
			// switch, because the mode is always stored.
			this.PropertyCommands["PdfPath"].ReadOnly = (m_bConfigPDF == true) || (m_Pdf == false);
			this.PropertyCommands["DwgPath"].ReadOnly = (m_bConfigDWG == true) || (m_Dwg == false);
			this.PropertyCommands["DxfPath"].ReadOnly = (m_bConfigDXF == true) || (m_Dxf == false);
			this.PropertyCommands["HpglFormat"].ReadOnly = (m_Hpgl == false);
			this.PropertyCommands["HpglPath"].ReadOnly = (m_bConfigHPGL == true) || (m_Hpgl == false);
		}

		/// <summary>
		/// Moves values between the fields and the settings store: false loads them into the fields
		/// and true saves them. Any exception in either direction is swallowed and the method
		/// returns false. Fields loaded before the failure keep their new values, and keys written
		/// before it stay written.
		/// </summary>
		public bool UpdateData(bool bSaveAndValidate)
		{
			if (!bSaveAndValidate)
			{
				try
				{

					// Ints are read with iqstwg_C_ and written back with iqstwp_C_ under the same
					// keys. These assignments go to the fields, so no setter logic runs.
					m_HalfFloor = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_ELEMENTDECKE);
					m_SolidFloor = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_MASSIVDECKE);
					m_HollowPlankUnits = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_HOHLKORPERDECKE);
					m_PrestrHollowCoreElem = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPANNBETONHOHLDIELE);
					m_TTSlab = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_RIPPENPLATTENDECKE);
					m_BubbleSlab = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_BUBBLE_SLAB);
					m_SteelSectionSlab = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_STAHLPROFILDECKE);

					m_DoubleWall = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_DOPPELWAND);
					m_SolidWall = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_MASSIVWAND);
					m_SteelSectionWall = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_STAHLPROFILWAND);
					m_WallPanel = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_WANDTAFEL);

					m_SpuColumn = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_COLUMN);
					m_SpuFoundation = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_FOUNDATION);
					m_SpuBeam = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_BEAM);
					m_SpuBinder = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_BINDER);
					m_SpuStair = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_STAIR);
					m_SpuWall = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_WALL);
					m_SpuSlab = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_SLAB);
					m_SpuOther = NemAll_DataResource.iqstwg_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_OTHER);

					// Nonzero means set. These values go straight to the fields, so the rule in
					// the FilterWith and FilterWithout setters is skipped and both flags may load
					// as false.
					m_FilterWithPlan = (0 != NemAll_DataResource.getFertIntValue(QSTW_BEIBLATT_FILTER_WITH_ELEMENTPLAN));
					m_FilterWithoutPlan = (0 != NemAll_DataResource.getFertIntValue(QSTW_BEIBLATT_FILTER_WITHOUT_ELEMENTPLAN));

					// Output switches are assigned through their properties, so each assignment
					// refreshes the read-only states as loading goes on.
					Printer = (0 != NemAll_DataResource.getFertIntValue(QSTW_BEIBLATT_STAPELLAUF_DRUCKEN));

					Pdf = (0 != NemAll_DataResource.getFertIntValue(QSTW_BEIBLATT_STAPELLAUF_EXPORT_PDF));
					// A preset path keeps the value from the constructor. Only a path that is not
					// preset is rebuilt from its three slots.
					if (!m_bConfigPDF)
					{
						PdfPath = ReadDormerioPath(
								QSTW_BEIBLATT_EXPORT_PDF_ROOTPATH_1,
								QSTW_BEIBLATT_EXPORT_PDF_ROOTPATH_2,
								QSTW_BEIBLATT_EXPORT_PDF_ROOTPATH_3);
					}

					Dwg = (0 != NemAll_DataResource.getFertIntValue(QSTW_BEIBLATT_STAPELLAUF_EXPORT_DWG));
					if (!m_bConfigDWG)
					{
						DwgPath = ReadDormerioPath(
								QSTW_BEIBLATT_EXPORT_DWG_ROOTPATH_1,
								QSTW_BEIBLATT_EXPORT_DWG_ROOTPATH_2,
								QSTW_BEIBLATT_EXPORT_DWG_ROOTPATH_3);
					}

					Dxf = (0 != NemAll_DataResource.getFertIntValue(QSTW_BEIBLATT_STAPELLAUF_EXPORT_DXF));
					if (!m_bConfigDXF)
					{
						DxfPath = ReadDormerioPath(
								QSTW_BEIBLATT_EXPORT_DXF_ROOTPATH_1,
								QSTW_BEIBLATT_EXPORT_DXF_ROOTPATH_2,
								QSTW_BEIBLATT_EXPORT_DXF_ROOTPATH_3);
					}

					Hpgl = (0 != NemAll_DataResource.getFertIntValue(QSTW_BEIBLATT_STAPELLAUF_EXPORT_HPGL));
					// A stored 0 loads as color; any other value, not just 1, loads as mono.
					HpglFormat = (0 == NemAll_DataResource.getFertIntValue(QSTW_BEIBLATT_STAPELLAUF_EXPORT_HPGL_MODE)) ? EHpglMode.color : EHpglMode.mono;
					if (!m_bConfigHPGL)
					{
						HpglPath = ReadDormerioPath(
								QSTW_BEIBLATT_EXPORT_HPGL_ROOTPATH_1,
								QSTW_BEIBLATT_EXPORT_HPGL_ROOTPATH_2,
								QSTW_BEIBLATT_EXPORT_HPGL_ROOTPATH_3);
					}

					// This final refresh runs after every switch and path is in place, so the
					// grid's read-only states match what was loaded.
					setReadOnlyCommands();

					return true;
				}
				catch (System.Exception)
				{
				}
			}
			else
			{
				try
				{
					// Saving uses the same keys and the same order as loading, reading the fields
					// directly.
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_ELEMENTDECKE, m_HalfFloor);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_MASSIVDECKE, m_SolidFloor);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_HOHLKORPERDECKE, m_HollowPlankUnits);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPANNBETONHOHLDIELE, m_PrestrHollowCoreElem);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_RIPPENPLATTENDECKE, m_TTSlab);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_BUBBLE_SLAB, m_BubbleSlab);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_STAHLPROFILDECKE, m_SteelSectionSlab);

					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_DOPPELWAND, m_DoubleWall);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_MASSIVWAND, m_SolidWall);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_STAHLPROFILWAND, m_SteelSectionWall);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_WANDTAFEL, m_WallPanel);

					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_COLUMN, m_SpuColumn);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_FOUNDATION, m_SpuFoundation);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_BEAM, m_SpuBeam);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_BINDER, m_SpuBinder);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_STAIR, m_SpuStair);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_WALL, m_SpuWall);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_SLAB, m_SpuSlab);
					NemAll_DataResource.iqstwp_C_(QSTW_PLAN_BEIBLATTSTAPELLAUF_SPU_OTHER, m_SpuOther);

					// Booleans are written as 0 or 1, which matches the nonzero test used when
					// loading.
					NemAll_DataResource.putFertIntValue(QSTW_BEIBLATT_FILTER_WITH_ELEMENTPLAN, (m_FilterWithPlan == false) ? 0 : 1);
					NemAll_DataResource.putFertIntValue(QSTW_BEIBLATT_FILTER_WITHOUT_ELEMENTPLAN, (m_FilterWithoutPlan == false) ? 0 : 1);

					NemAll_DataResource.putFertIntValue(QSTW_BEIBLATT_STAPELLAUF_DRUCKEN, (Printer == false) ? 0 : 1);
					
					NemAll_DataResource.putFertIntValue(QSTW_BEIBLATT_STAPELLAUF_EXPORT_PDF, (Pdf == false) ? 0 : 1);
					// A preset path is not written, so the store keeps whatever its slots already
					// held for that format.
					if (!m_bConfigPDF)
					{
						WriteDormerioPath(PdfPath,
								QSTW_BEIBLATT_EXPORT_PDF_ROOTPATH_1,
								QSTW_BEIBLATT_EXPORT_PDF_ROOTPATH_2,
								QSTW_BEIBLATT_EXPORT_PDF_ROOTPATH_3);
					}

					NemAll_DataResource.putFertIntValue(QSTW_BEIBLATT_STAPELLAUF_EXPORT_DWG, (Dwg == false) ? 0 : 1);
					if (!m_bConfigDWG)
					{
						WriteDormerioPath(DwgPath,
								QSTW_BEIBLATT_EXPORT_DWG_ROOTPATH_1,
								QSTW_BEIBLATT_EXPORT_DWG_ROOTPATH_2,
								QSTW_BEIBLATT_EXPORT_DWG_ROOTPATH_3);
					}

					NemAll_DataResource.putFertIntValue(QSTW_BEIBLATT_STAPELLAUF_EXPORT_DXF, (Dxf == false) ? 0 : 1);
					if (!m_bConfigDXF)
					{
						WriteDormerioPath(DxfPath,
								QSTW_BEIBLATT_EXPORT_DXF_ROOTPATH_1,
								QSTW_BEIBLATT_EXPORT_DXF_ROOTPATH_2,
								QSTW_BEIBLATT_EXPORT_DXF_ROOTPATH_3);
					}
					NemAll_DataResource.putFertIntValue(QSTW_BEIBLATT_STAPELLAUF_EXPORT_HPGL, (Hpgl == false) ? 0 : 1);
					// color writes 0 and mono writes 1, the counterpart of the load test.
					NemAll_DataResource.putFertIntValue(QSTW_BEIBLATT_STAPELLAUF_EXPORT_HPGL_MODE, (HpglFormat == EHpglMode.color) ? 0 : 1);
					if (!m_bConfigHPGL)
					{
						WriteDormerioPath(HpglPath,
								QSTW_BEIBLATT_EXPORT_HPGL_ROOTPATH_1,
								QSTW_BEIBLATT_EXPORT_HPGL_ROOTPATH_2,
								QSTW_BEIBLATT_EXPORT_HPGL_ROOTPATH_3);
					}
					return true;
				}
				catch (System.Exception)
				{
				}
			}
			// This line is reached only after an exception was swallowed in one of the branches.
			return false;
		}

		/// <summary>
		/// Button handler for the PDF path. The picker starts at the current value with an empty
		/// title; the DWG, DXF and HPGL handlers work the same way.
		/// </summary>
		private void getPdfFolder(object sender, Property_Edit_EventArgs e)
		{
			PdfPath = getFolder(PdfPath, String.Empty);
		}

		private void getDwgFolder(object sender, Property_Edit_EventArgs e)
		{
			DwgPath = getFolder(DwgPath, String.Empty);
		}

		private void getDxfFolder(object sender, Property_Edit_EventArgs e)
		{
			DxfPath = getFolder(DxfPath, String.Empty);
		}

		private void getHpglFolder(object sender, Property_Edit_EventArgs e)
		{
			HpglPath = getFolder(HpglPath, String.Empty);
		}

		/// <summary>
		/// Returns the chosen folder when getSelectedFolder reports nonzero. On zero it returns pth
		/// unchanged, so the old path is kept. A chosen folder is limited by the 256-character
		/// buffer.
		/// </summary>
		private string getFolder(string pth, string ttl)
		{
			string s = pth;
			System.Text.StringBuilder lpPath = new System.Text.StringBuilder();
			lpPath.Capacity = 256;
			if (getSelectedFolder(pth, ttl, lpPath, lpPath.Capacity) != 0)
			{
				return lpPath.ToString();
			}
			return s;
		}

		private void WriteDormerioPath(string path, int id1, int id2, int id3)
		{
			// Splits the path at offsets 0, L and 2L. Example with L = 4 and path "C:\abc\de" (9
			// characters): slot 1 gets "C:\a", slot 2 gets "bc\d" and slot 3 gets "e". Characters
			// past 3L are not stored. A path no longer than L writes empty text to slots 2 and 3,
			// which clears them.
			setSTWString(path, 0, id1);
			setSTWString(path, MAX_ROOTPATH_LEN_SINGLE_STW, id2);
			setSTWString(path, 2 * MAX_ROOTPATH_LEN_SINGLE_STW, id3);
		}

		/// <summary>
		/// The chunks are concatenated in id order, the inverse of WriteDormerioPath.
		/// </summary>
		private string ReadDormerioPath(int id1, int id2, int id3)
		{
			// An empty slot adds an empty string. Trim in getSTWString removes whitespace at the
			// edge of any chunk, so a space that falls exactly on a chunk boundary does not come
			// back.
			string res = string.Empty;

			res += getSTWString(id1);
			res += getSTWString(id2);
			res += getSTWString(id3);

			return res;
		}

		private string getSTWString(int id)
		{
			System.Text.StringBuilder buffer = new System.Text.StringBuilder();
			// The buffer holds at most one chunk, and its capacity is passed to getFertText as the
			// maximum count.
			buffer.Capacity = MAX_ROOTPATH_LEN_SINGLE_STW;

			NemAll_DataResource.getFertText(id, buffer, buffer.Capacity);

			// The text is cut to one chunk length and stripped of leading and trailing whitespace
			// before ReadDormerioPath joins it.
			String str = buffer.ToString().Substring(0, MAX_ROOTPATH_LEN_SINGLE_STW);

			return str.Trim();
		}

		private void setSTWString(string path, int index, int id)
		{
			string pathPiece = string.Empty;

			// If index is at or past the end, pathPiece stays empty and the slot is overwritten
			// with empty text. path must not be null: a null path throws here, and UpdateData
			// catches the exception and returns false.
			if (index < path.Length)
			{
				// Because the test uses a strict <, a tail of exactly L characters takes the else
				// branch; Substring(index) then returns the same L characters.
				if ((index + MAX_ROOTPATH_LEN_SINGLE_STW) < path.Length)
				{
					pathPiece = path.Substring(index, MAX_ROOTPATH_LEN_SINGLE_STW);
				}
				else
				{
					pathPiece = path.Substring(index);
				}
			}

			// Both branches already keep the piece at L characters or fewer, so the count passed
			// is simply the piece length, capped by Math.Min.
			NemAll_DataResource.putFertText(id, pathPiece, Math.Min(pathPiece.Length, MAX_ROOTPATH_LEN_SINGLE_STW));
		}



	}
}
