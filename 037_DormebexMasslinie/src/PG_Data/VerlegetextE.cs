using System;
using Dormebex.Masslinie.TypeConverters;
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using System.Drawing.Design;

namespace Dormebex.Masslinie.PG_Data
{
	/// <summary>
	/// Class to manage the properties that are visible in a PropertyGrid for displaying the data of a MasslinieObjektE.
	/// <br>Type without linked members.</br>
	/// </summary>
	[GlobalizedType(BaseName = "NPMasslinieStringTable", Properties_Sort = false)]
	public class VerlegetextE : VerlegetextBase
	{
		#region "Eigenschaften"

		/// <summary>
		/// Type of pointer.<br>OFF<br/>
		/// <br>COMB<br/>
		/// <br>COMB2<br/>
		/// <br>COMB3<br/>
		/// </summary>
		private TextPointers2 m_TextPointer = TextPointers2.Off;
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
		public TextPointers2 TextPointer
		{
			// This variant uses TextPointers2, whose options besides Off are the comb types. It
			// reuses the grid text IDs of the other variants, so all three show the same label.
			get { return m_TextPointer; }
			set { m_TextPointer = value; }
		}
		#endregion

		#region Default Konstruktor

		/// <summary>
		/// Default constructor of VerlegetextE;
		/// </summary>
		public VerlegetextE()
		{ }

        #endregion
    }
}
