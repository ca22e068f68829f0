using System;
using Dormebex.Masslinie.TypeConverters;
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using System.Drawing.Design;

namespace Dormebex.Masslinie.PG_Data
{
	/// <summary>
	/// Class to manage the properties that are visible in a PropertyGrid for displaying the data of a MasslinieObjektC.
	/// <br>Type without linked members.</br>
	/// </summary>
	[GlobalizedType(BaseName = "NPMasslinieStringTable", Properties_Sort = false)]
	public class VerlegetextC : VerlegetextBase
	{
		#region "Eigenschaften"

		/// <summary>
		/// Type of pointer.
		/// <br>OFF
		/// <br>AUTO
		/// <br>MANU
		/// <br>AUTO3
		/// <br>AUTO2</br>
		/// </summary>
		private TextPointers1 m_TextPointer = TextPointers1.Off;
		/// <summary>
		/// Gets or sets the pointer type.
		/// </summary>
		[GlobalizedProperty(DisplayNameId = "IDS_TEXTZEIGER",
							DescriptionId = "IDS_TEXTZEIGER_DESC",
							CategoryId = "IDS_EIGENSCHAFTEN",
							CategoryOrder = 1
		)]
		[Browsable(true)]
		[PropertyOrder(1)]
		public TextPointers1 TextPointer
		{
			// This variant uses TextPointers1, which adds Auto3 and Auto2 to the three options of
			// the ABD variant. It fills the same order slot 1 in the grid.
			get { return m_TextPointer; }
			set { m_TextPointer = value; }
		}

        #endregion

        #region Default Konstruktor

        /// <summary>
        /// Default constructor of VerlegetextC;
        /// </summary>
        public VerlegetextC()
		{ }

        #endregion
    }
}
