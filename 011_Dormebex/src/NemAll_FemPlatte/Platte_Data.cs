/*
 * Keeps a set of plate property entries for a property grid, starting with one entry and wiring
 * each entry's point-index and material events back to this object. Edits made through one entry
 * are then applied to all entries, so their selected point index, material and geometry-editing
 * state stay in step. After deserialization, UpdateAfterDeserialize calls FillPrivateArray and
 * returns this object.
 */
using System;
using System.ComponentModel;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.GeometryPropertyGrid;
using Dormebex.ResourceManager;
using Dormebex.Delegates;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.NemAll_FemPlatte
{
	public class Platte_Data : AllDataBaseClass
	{
        /// <summary>
        /// Realloc_Data fills this array and hooks up each entry's events; assigning an array
        /// through the Allgemein setter does neither.
        /// </summary>
        Platte_Allgemein[] m_allgemein ;

        [PropertySvgAttribute(ActiveSvgFile = "Platte")]
        [Browsable(true)]
		[PropertyOrder(0)]
		[GlobalizedProperty(DisplayNameId = "Platte_Eigensch")]
        public Platte_Allgemein[] 	Allgemein 	
		{  
			get { return m_allgemein; } 
			set { m_allgemein	= value; }
		}
        
		//-----------------------------------------------------
		public Platte_Data():base(true)
		{
            FavoritFileExtension = FEM_PLT_EXT_PLATTE;
            // Starts with a single entry.
            Realloc_Data(1);
		}
        //---------------------------------------------------------
        public override AllDataBaseClass UpdateAfterDeserialize()
        {
            FillPrivateArray();
            return this;
        }
        // *** bei Änderung der Datenstruktur braucht man auch nur diese Methode zu ändern
        public bool Realloc_Data(int length)
        {
            // Replaces the array with fresh default entries, so all earlier entries and their
            // values are dropped.
            m_allgemein = new Platte_Allgemein[length];

            for (int i = 0; i < length; ++i )
            {
                m_allgemein[i] = new Platte_Allgemein();
                m_allgemein[i].PointIndexChangedEvent += new GeometryPointIndexChanged(PointIndexChange);
                m_allgemein[i].MaterialChangedEvent += new MaterialChangedDelegate(MaterialChanged);
            }
            return true;
        }	
        //---------------------------------------------------------
        public void PointIndexChange(Property_Edit_EventArgs e)
        {
            // search for minimum of points
            int min = m_allgemein[0].Points.GeomPoints.Count;
            for (int i = 1; i < m_allgemein.Length; ++i)
            {
                if (min > m_allgemein[i].Points.GeomPoints.Count)
                {
                    min = m_allgemein[i].Points.GeomPoints.Count;
                }
            }

            int increment = 0;
            // Any other button part leaves the increment at 0, so the loop below only re-applies
            // the limits.
            if (e.m_ButtonPart == (int)ButtonPart.UP)
            {
                increment += 1;
            }
            else if (e.m_ButtonPart == (int)ButtonPart.DOWN)
            {
                increment -= 1;
            }

            // increase all point indexes by desired amount
            for (int i = 0; i < m_allgemein.Length; ++i)
            {
                m_allgemein[i].Points.PointIndex += increment;

                // limit it
                if (m_allgemein[i].Points.PointIndex > min)
                {
                    m_allgemein[i].Points.PointIndex = min;
                }
                // Only exactly 0 is raised, so index 1 stepped DOWN stays at 1.
                if (m_allgemein[i].Points.PointIndex == 0)
                {
                    m_allgemein[i].Points.PointIndex = 1;
                }
            }
        }
        //---------------------------------------------------------
        public void EnableGeometryEditing(bool enable)
        {
            for (int i = 0; i < m_allgemein.Length; ++i)
            {
                m_allgemein[i].EditGeometry = enable;
                m_allgemein[i].Points.VisibleProperties(enable);
            }
        }
        public void MaterialChanged(int material_index)
        {
            // A material chosen in one entry is applied to every entry.
            for (int i = 0; i < m_allgemein.Length; i++)
            {
                m_allgemein[i].Actual_Material = material_index;
            }
        }
	}
}
