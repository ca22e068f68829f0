/*
 * Property-grid data for a wall panel's general attributes: an element type hidden from the grid,
 * and an unsigned ElemTypeCat value shown through a bitmap editor. The converter of ElemTypeCat
 * reads FtElementType from this instance on every conversion, so the element type decides what
 * Refresh receives. Both constructors start ElemTypeCat at 0; without an argument the element type
 * defaults to WallPanelSandwich.
 */
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Interfaces;
using System.ComponentModel;
using Dormebex.UITypeEditors;
using System.Drawing.Design ;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
    [GlobalizedType(BaseName = "WallPanelGUIStringTable", Properties_Sort=false)]
	public class PG_GeneralAttrib_Data : PG_BaseClass
	{

		#region class members
		private NmFtElementType m_FtElementType;
        private uint m_ElemTypeCat;
		
		[Browsable(false)]
		public NmFtElementType FtElementType
		{
			get { return m_FtElementType; }
			set {m_FtElementType = value;}
        }

        [PropertyGrResourcesType(GrResourcesType.Bitmap_ElementTypeCat)]
        [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
        [TypeConverter(typeof(Converter_WallPanelElementTypeCat_General_Data))]
        [GlobalizedProperty(CategoryId = "IDS_SCHALENATTRIBUTE", CategoryOrder = 1,
            DisplayNameId = "IDS_ELEMENTTYPE_CAT", DescriptionId = "IDS_ELEMENTTYPE_CAT_DESC")]
        [PropertyOrder(0)]
        public uint ElemTypeCat
        {
            get { return m_ElemTypeCat; }
            set { m_ElemTypeCat = value; }
        }
		#endregion

		#region constructors
		public PG_GeneralAttrib_Data()
		{
			m_FtElementType = NmFtElementType.WallPanelSandwich;
            ElemTypeCat = 0;
        }
		public PG_GeneralAttrib_Data(NmFtElementType _FtElementType)
		{
			m_FtElementType = _FtElementType;
            ElemTypeCat = 0;
        }
		#endregion
	}
}
