/*
 * Models a free-form body that has no cross-section properties of its own. Both constructors
 * register a Hoehenbezug property command, and an edit request starts an input function with the
 * localized IDS_3D_KOERPER_AUSW prompt and Masse type NP_None.
 */
using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.SyvoLix.Converters;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Modelierer;


namespace Dormebex.Modelierer.PG_Data
{
	/// <summary>
	/// FreeBauteil - BB. 
	/// </summary>
	[GlobalizedType(BaseName="NPModeliererStringTable", Properties_Sort=false)]
	public class FreeBauteil : BauteilBase
	{
		public FreeBauteil()
			:base()
		{
			AddBtnForProperty();
		}
		/// <summary>
		/// The class holds no fields of its own, so this constructor only registers the same
		/// command as the default constructor.
		/// </summary>
		public FreeBauteil(FreeBauteil orig)
		{
			AddBtnForProperty();
		}
		
		public override void Attribut_Change_UG(object sender, Dormebex.Delegates.Property_Edit_EventArgs e)
		{
			Dormebex.Modelierer.PG_Data.StartInputFunctionEventArgs pg = new Dormebex.Modelierer.PG_Data.StartInputFunctionEventArgs(Dormebex.Modelierer.StringTables.ModeliererStringTbl.GetString("IDS_3D_KOERPER_AUSW"), MasseType.NP_None);
			__StartInputFunction(this, pg);
		}
		
		private void AddBtnForProperty()
		{		
			this.PropertyCommands.Add(new PropertyCommand("Hoehenbezug", false, false));
		}		
	}
}
