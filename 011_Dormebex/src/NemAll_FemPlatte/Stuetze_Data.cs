using System;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.UITypeEditor;
using System.ComponentModel;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.ProgSettings;
using Dormebex.DordaVik.Properties;
using Dormebex.DordaVik.PG_FavoritManager;
/// <summary>
///  Klasse zum Verwalten der einzelnen Stuetze-Datenfelder
/// </summary>
namespace Dormebex.NemAll_FemPlatte
{
	/// <summary>
	/// Palette data for a set of columns. All elements share one material, and a preview image
	/// change is applied to every palette entry that shows column dimensions.
	/// </summary>
	public class Stuetze_Data : AllDataBaseClass
	{
		#region Member
		private Stuetze_Abmessungen[] m_abmessungen;
		#endregion
		#region member-functions
		/// <summary>
		///  zuweisen der Werten
		/// </summary>
		[Browsable(true), PropertyOrder(0), PropertySvg(ActiveSvgFile = "Stuetze_R"), GlobalizedProperty(DisplayNameId = "Stutze_Eigensch")]
		public Stuetze_Abmessungen[] Abmessungen
		{
			get { return m_abmessungen; }
			set { m_abmessungen = value; }
		}

		/// <summary>
		///  Konstruktor
		/// </summary>
		public Stuetze_Data()
            : base(true)
		{
            // Must be set before any save or load of favorites, since the extension picks which
            // favorite files belong to columns.
            FavoritFileExtension = FEM_PLT_EXT_STUETZE;

			// default value with one element
			Realloc_Data(1);
		}

		/// <summary>
		/// Wechselt den Svg-Wert, in den Objekten, (falls es die betroffenen Objekten gibt)
		/// </summary>
		public void ChangeSvgFile(object sender, string svg_file)
		{
            if ((sender is Stuetze_Abmessungen) || (sender is Stuetze_Abmessungen[]))
            {
                // Every entry showing a single column or the whole column array takes the new
                // image. Entries with other data keep theirs.
                for (Int32 i = 0; i < this.dataobjects.Count; i++)
                {
                    if (((DataBaseClass)this.dataobjects[i]).DataBaseClass_Datobject is Stuetze_Abmessungen ||
                        ((DataBaseClass)this.dataobjects[i]).DataBaseClass_Datobject is Stuetze_Abmessungen[])
                    {
                        ((DataBaseClass)this.dataobjects[i]).DataBaseClass_SvgFile = svg_file;
                    }
                }
            }
		}

        /// <summary>
        /// Is our data was loaded from a favorite file? 
        /// - Allocate the private generic array of this base class
        /// </summary>
        public override AllDataBaseClass UpdateAfterDeserialize()
        {
            // Allocate the private generic array of this base class !
            base.FillPrivateArray();
            if (m_abmessungen != null)
            {
                for (Int32 i = 0; i < m_abmessungen.Length; i++)
                {
                    m_abmessungen[i].ChangeSvgFileEvent -= new Stuetze_Abmessungen.ChangeSvgFileDelegate(this.ChangeSvgFile);
                    m_abmessungen[i].ChangeSvgFileEvent += new Stuetze_Abmessungen.ChangeSvgFileDelegate(this.ChangeSvgFile);
                    m_abmessungen[i].MaterialChangedEvent -= MaterialChanged;
                    m_abmessungen[i].MaterialChangedEvent += MaterialChanged;
                }
            }
            // Returns the same instance, so the caller keeps working with the deserialized object.
            return this;
        }

		#region public_functions
		/// <summary>
		///  put more elements in the member-array
		/// </summary>
		public bool Realloc_Data(Int32 length)
		{
			// realloc the member-array
			m_abmessungen = new Stuetze_Abmessungen[length];

			// and put information into it
			for (Int32 i = 0; i < length; i++)
			{
				// Realloc_Data discards all existing columns. Their values are lost and the new
				// elements start from defaults.
				m_abmessungen[i] = new Stuetze_Abmessungen();
                m_abmessungen[i].ChangeSvgFileEvent += new Stuetze_Abmessungen.ChangeSvgFileDelegate(this.ChangeSvgFile);
                // Without these subscriptions a new column would change neither the preview image
                // nor the shared material.
                m_abmessungen[i].MaterialChangedEvent += MaterialChanged;
			}

			return true;
		}

        public void MaterialChanged(int material_index)
        {
            // Setting Actual_Material on each column may fire MaterialChangedEvent again and
            // re-enter this loop, so the setter must not raise it when the value is unchanged.
            for (int i = 0; i < m_abmessungen.Length; i++)
            {
                m_abmessungen[i].Actual_Material = material_index;
            }
        }
		#endregion // public_functions
		#endregion // member-functions
    }
}
