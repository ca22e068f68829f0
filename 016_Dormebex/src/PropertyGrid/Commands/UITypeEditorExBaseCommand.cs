// Written for 020 (ElementPlanStackProprties names it beside 016's UITypeEditorExCommand): the
// kinds of extra editor buttons, given to UITypeEditorExCommand.AddButton as its image key.
namespace Dormebex.PropertyGrid.Commands
{
	public class UITypeEditorExBaseCommand
	{
		public static class UITYPEEDITOREX_BUTTON_TYPE
		{
			/// <summary>
			/// The single "..." button: image key 3, which BasePG_Ctrl draws with its 3-dot image.
			/// </summary>
			public const int UITYPEEDITOREX_BUTTON_TYPE_SINGLE = 3;
		}
	}
}
