/*
 * Top-level container for Aussparung data shown in the property grid as an array of
 * Aussparung_Allgemein entries. Realloc_Data replaces the array with fresh entries and subscribes
 * to each entry's index-button event. A button press in any entry therefore moves the selected
 * point index of all entries together, clamped to the shortest point list. EnableGeometryEditing
 * switches geometry editing for all current entries.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.ValueObjects;
using Dormebex.TypeConverters;
using Dormebex.Delegates;

namespace Dormebex.NemAll_FemPlatte
{
	public class Aussparung_Data: AllDataBaseClass
	{
        #region class-member
        /// <summary>
        /// Entries created by Realloc_Data are wired to PointIndexChange; arrays assigned through
        /// Allgemein are not wired here.
        /// </summary>
        private Aussparung_Allgemein[] m_allgemein;
		#endregion

		#region properties

        [Browsable(true)]
		[PropertyOrder(0)]
        [GlobalizedProperty(DisplayNameId = "Ausspar_Eigensch")]
        [PropertySvg(ActiveSvgFile = "Aussparung")]
        public Aussparung_Allgemein[] Allgemein
        {
            get {  return m_allgemein;  }
            set { m_allgemein = value; }
        }
        #endregion
 
        #region constructor
        public Aussparung_Data()
            : base(true) // Alle Beschriftungen standardisiert berücksichtigen
		{
            FavoritFileExtension = FEM_PLT_EXT_AUSSPARUNG;

            // Starting with one entry ensures that m_allgemein[0] exists for PointIndexChange.
            Realloc_Data(1);
        }
        #endregion

        #region functions
        /// <summary>
        /// After deserialization the base class fills its private array; the same instance is
        /// returned.
        /// </summary>
        public override AllDataBaseClass UpdateAfterDeserialize()
        {
            // Felder Initialisieren
            base.FillPrivateArray();
            return this;
        }

        public bool Realloc_Data(int length)
        {
            // Discards all previous entries and their points; the new entries start empty.
            m_allgemein = new Aussparung_Allgemein[length];

            for(int i=0;i<length;i++)
            {
                m_allgemein[i] = new Aussparung_Allgemein();
                m_allgemein[i].PointIndexChangedEvent += new GeometryPointIndexChanged(this.PointIndexChange);
            }

            return true;
        }

        public void PointIndexChange(Property_Edit_EventArgs e)
        {
            // Takes the smallest point count over all entries, so the shared index never points
            // past any entry's last point. At least one entry is required.
            int pointcount = m_allgemein[0].Points.GeomPoints.Count;
            int i;

            for(i=1;i<m_allgemein.Length;i++)
            {
                if(pointcount>m_allgemein[i].Points.GeomPoints.Count)
                {
                    pointcount =  m_allgemein[i].Points.GeomPoints.Count;
                }
            }

            // A button part other than 1 or 2 leaves the step at 0, but the clamping below still
            // runs.
            int inc = 0;

            if (e.m_ButtonPart == 1)
                inc = 1;

            else if (e.m_ButtonPart == 2)
                inc = -1;

            for(int n=0;n<m_allgemein.Length;n++)
            {
                m_allgemein[n].Points.PointIndex += inc;

                // Example: counts 5 and 3 give a limit of 3, and incrementing from 3 gives 4,
                // which is clamped to 3. Decrementing from 1 gives 0, which is reset to 1. With no
                // points the limit is 0, and an index of 2 becomes 0 and then 1.
                if(m_allgemein[n].Points.PointIndex>pointcount)
                    m_allgemein[n].Points.PointIndex = pointcount;

                if(m_allgemein[n].Points.PointIndex==0)
                    m_allgemein[n].Points.PointIndex = 1;
            }
        }

        /// <summary>
        /// Sets EditGeometry, which gates the index buttons, and shows or hides the point
        /// properties for every entry.
        /// </summary>
        public void EnableGeometryEditing(bool enable)
        {
            for(int i=0;i<m_allgemein.Length;i++)
            {
                m_allgemein[i].EditGeometry = enable;
                m_allgemein[i].Points.VisibleProperties(enable);
            }
        }
	#endregion
	}
}
