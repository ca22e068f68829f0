/*
 * Holds status and progress flags for display in a property grid, grouped into two category blocks
 * by CategoryOrder. The rows appear in the fixed sequence set by PropertyOrder, since sorting is
 * switched off on the type. Every setter only stores its value. Unlike the billing and
 * additional-attribute classes in this folder, nothing here raises an event or checks
 * DialogUpdate, so callers must refresh or persist on their own.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Modelierer.Converters;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;

namespace Dormebex.Modelierer.PG_Data
{
    /// <summary>
    /// Stellt die Attributdaten für Status und Fortschritt dar
    /// </summary>
    [TypeConverter(typeof(Expandable_StatusFortschrittAttribConverter))]
    [GlobalizedTypeAttribute(BaseName = "NPModeliererStringTable",
        Properties_Sort = false)]
    public class FTWStatusFortschritt_Data : PG_BaseClass
    {
        #region member
		/// <summary>
		/// The two string fields have no setter and are assigned only in the constructor, so the
		/// grid shows them as fixed, read-only rows.
		/// </summary>
		private string m_zustaende;
		private bool m_guel_geom;
		private bool m_auto_ebt;
        private bool m_abr_pos;
        private bool m_prod_mass;
        private bool m_verl_mass;
		private string m_fortschritt;
		private bool m_verpos;
		private bool m_elemplan;
		private bool m_gestapelt;
		private bool m_dat_an_prod;
        #endregion

        #region constructor
        /// <summary>
        /// Every flag starts false and both texts start empty, so a fresh instance shows all
        /// checkboxes cleared.
        /// </summary>
        public FTWStatusFortschritt_Data()
        {
			//Zustände
			m_zustaende = "";
			//Attribute
			m_guel_geom = false;
			m_auto_ebt = false;
			m_abr_pos = false;
			m_prod_mass = false;
			m_verl_mass = false;
			//Fortschritt
			m_fortschritt = "";
			//Verl_Status
			m_verpos = false;
			m_elemplan = false;
			m_gestapelt = false;
			m_dat_an_prod = false;
        }
        #endregion

        #region public params
        /// <summary>
        /// This row has no description ID and no Browsable or editor attributes, unlike the
        /// checkbox rows; being get-only, it cannot be edited.
        /// </summary>
        [GlobalizedPropertyAttribute(CategoryId = "IDS_STAFOR_ATTRIB",
          DisplayNameId = "IDS_STAFOR_ZUSTAENDE",
          DescriptionId = "",
          CategoryOrder = 1)]
		[PropertyOrderAttribute(0)]
		public string Zustaende
		{
			get 
			{
				return m_zustaende;
			}
		}

		/// <summary>
		/// Each checkbox row uses the same editor and converter pair; keep the pair together when
		/// adding a new flag so the row looks like its neighbours.
		/// </summary>
		[GlobalizedPropertyAttribute(CategoryId = "IDS_STAFOR_ATTRIB",
		  DisplayNameId = "IDS_STAFOR_ATTR_GUELGEOM",
		  DescriptionId = "IDS_STAFOR_ATTR_GUELGEOM_DESC",
		  CategoryOrder = 1)]
		[PropertyOrderAttribute(1)]
		[Browsable(true)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[System.ComponentModel.TypeConverter(typeof(Converter_CheckBox))]
		public bool GueltigeGeometrie
		{
			get 
			{
				return m_guel_geom;
			}
			set 
			{
				m_guel_geom = value;
			}
		}

		[GlobalizedPropertyAttribute(CategoryId = "IDS_STAFOR_ATTRIB",
		  DisplayNameId = "IDS_STAFOR_ATTR_AUTOEBT",
		  DescriptionId = "IDS_STAFOR_ATTR_AUTOEBT_DESC",
		  CategoryOrder = 1)]
		[PropertyOrderAttribute(2)]
		[Browsable(true)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[System.ComponentModel.TypeConverter(typeof(Converter_CheckBox))]

		public bool AutomatischeEBT
		{
			get 
			{
				return m_auto_ebt;
			}
			set
			{
				m_auto_ebt = value;
			}
		}

		/// <summary>
		/// ReadOnly(true) only blocks editing in the grid; the public setter still lets code change
		/// the value.
		/// </summary>
		[GlobalizedPropertyAttribute(CategoryId = "IDS_STAFOR_ATTRIB",
		  DisplayNameId = "IDS_STAFOR_ATTR_ABRPOS",
		  DescriptionId = "IDS_STAFOR_ATTR_ABRPOS_DESC",
		  CategoryOrder = 1)]
		[PropertyOrderAttribute(3)]
		[Browsable(true)]
		[ReadOnly(true)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[System.ComponentModel.TypeConverter(typeof(Converter_CheckBox))]
        public bool AbrechPosVerknupfung
        {
            set
            {
                m_abr_pos = value;
            }
            get
            {
                return m_abr_pos;
            }
        }

		[GlobalizedPropertyAttribute(CategoryId = "IDS_STAFOR_ATTRIB",
		  DisplayNameId = "IDS_STAFOR_ATTR_PRODMASS",
		  DescriptionId = "IDS_STAFOR_ATTR_PRODMASS_DESC",
		  CategoryOrder = 1)]
		[PropertyOrderAttribute(4)]
		[Browsable(true)]
		[ReadOnly(true)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[System.ComponentModel.TypeConverter(typeof(Converter_CheckBox))]
        public bool ProdMasseBestaetig
        {
            // The same rule holds here: the grid cannot edit the row at order 4, but code can.
            set
            {
                m_prod_mass = value;
            }
            get
            {
                return m_prod_mass;
            }
        }

		[GlobalizedPropertyAttribute(CategoryId = "IDS_STAFOR_ATTRIB",
		  DisplayNameId = "IDS_STAFOR_ATTR_VERLMASS",
		  DescriptionId = "IDS_STAFOR_ATTR_VERLMASS_DESC",
		  CategoryOrder = 1)]
		[PropertyOrderAttribute(5)]
		[Browsable(true)]
		[ReadOnly(true)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[System.ComponentModel.TypeConverter(typeof(Converter_CheckBox))]
        public bool VerlMasseBestaetig
        {
            set
            {
                m_verl_mass = value;
            }
            get
            {
                return m_verl_mass;
            }
        }

		/// <summary>
		/// Like Zustaende, this is a get-only text row; it closes the first category block at order
		/// 6.
		/// </summary>
		[GlobalizedPropertyAttribute(CategoryId = "IDS_STAFOR_ATTRIB",
		  DisplayNameId = "IDS_STAFOR_FORTSCHRITT",
		  DescriptionId = "",
		  CategoryOrder = 1)]
		[PropertyOrderAttribute(6)]
		public string Fortschritt
		{
			get 
			{
				return m_fortschritt;
			}
		}

		/// <summary>
		/// CategoryOrder 2 starts the second block, and PropertyOrder keeps counting from 7 so that
		/// orders stay unique across both blocks.
		/// </summary>
		[GlobalizedPropertyAttribute(CategoryId = "IDS_STAFOR_ATTRIB",
		  DisplayNameId = "IDS_STAFOR_ATTR_VERPOS",
		  DescriptionId = "IDS_STAFOR_ATTR_VERPOS_DESC",
		  CategoryOrder = 2)]
		[PropertyOrderAttribute(7)]
		[Browsable(true)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[System.ComponentModel.TypeConverter(typeof(Converter_CheckBox))]
		public bool Verpositioniert
		{
			get 
			{
				return m_verpos;
			}
			// A plain store with no notification, as with every setter in this class.
			set 
			{
				m_verpos = value;
			}
		}
		
		[GlobalizedPropertyAttribute(CategoryId = "IDS_STAFOR_ATTRIB",
		  DisplayNameId = "IDS_STAFOR_ATTR_ELEMPLAN",
		  DescriptionId = "IDS_STAFOR_ATTR_ELEMPLAN_DESC",
		  CategoryOrder = 2)]
		[PropertyOrderAttribute(8)]
		[Browsable(true)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[System.ComponentModel.TypeConverter(typeof(Converter_CheckBox))]
		public bool Elementplan
		{
			get 
			{
				return m_elemplan;
			}
			set 
			{
				m_elemplan = value;
			}
		}

		/// <summary>
		/// Orders 7 to 10 form the second block; a new flag placed in it needs the next free order
		/// and CategoryOrder 2.
		/// </summary>
		[GlobalizedPropertyAttribute(CategoryId = "IDS_STAFOR_ATTRIB",
		  DisplayNameId = "IDS_STAFOR_ATTR_GESTAPELT",
		  DescriptionId = "IDS_STAFOR_ATTR_GESTAPELT_DESC",
		  CategoryOrder = 2)]
		[PropertyOrderAttribute(9)]
		[Browsable(true)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[System.ComponentModel.TypeConverter(typeof(Converter_CheckBox))]
		public bool Gestapelt
		{
			get 
			{
				return m_gestapelt;
			}
			set 
			{
				m_gestapelt = value;
			}
		}

		[GlobalizedPropertyAttribute(CategoryId = "IDS_STAFOR_ATTRIB",
		  DisplayNameId = "IDS_STAFOR_ATTR_DATPROD",
		  DescriptionId = "IDS_STAFOR_ATTR_DATPROD_DESC",
		  CategoryOrder = 2)]
		[PropertyOrderAttribute(10)]
		[Browsable(true)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[System.ComponentModel.TypeConverter(typeof(Converter_CheckBox))]
		public bool DatenAnProduktion
		{
			get 
			{
				return m_dat_an_prod;
			}
			// Last row of the grid, at order 10.
			set 
			{
				m_dat_an_prod = value;
			}
		}
		#endregion
	}
}
