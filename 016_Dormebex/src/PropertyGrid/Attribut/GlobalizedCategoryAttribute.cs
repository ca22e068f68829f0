// Written for 005 (DrawingDimLines names it in this namespace): the category attribute of the
// globalized property grid. 005 only names it in a using alias and sets no member of it.
namespace Dormebex.PropertyGrid.Attribut
{
	public class GlobalizedCategoryAttribute : System.ComponentModel.CategoryAttribute
	{
	}
}
