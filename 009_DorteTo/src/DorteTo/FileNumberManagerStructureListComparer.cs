using System;
using System.Collections;
using System.Windows.Forms;

namespace DorteTo
{
	/// <summary>
	/// Sorts the rows of FileNumberManagerStructureListControl. System items (site, construction,
	/// building) stay on top in that order, as the control draws its separator under the last of
	/// them; floors follow by insertion order (natural) or by floor index (floor based), ascending or
	/// descending.
	/// </summary>
	public class FileNumberManagerStructureListComparer : IComparer
	{
		private FileNumberManagerStructureListControl.SortType _sortType;

		public FileNumberManagerStructureListComparer(FileNumberManagerStructureListControl.SortType sortType)
		{
			_sortType = sortType;
		}

		public int Compare(object x, object y)
		{
			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem item1 = x as FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem;
			FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem item2 = y as FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem;
			if (item1 == null || item2 == null)
				return 0;

			bool floor1 = item1.Type == FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType.ItemTypeFloor;
			bool floor2 = item2.Type == FileNumberManagerStructureListControl.FileNumberManagerStructureListViewItem.ItemType.ItemTypeFloor;
			if (!floor1 || !floor2)
			{
				// System items before floors, and among themselves in the order of their type.
				return ((int)item1.Type).CompareTo((int)item2.Type);
			}

			int result;
			switch (_sortType)
			{
				case FileNumberManagerStructureListControl.SortType.SortTypeFloorBasedAsc:
					result = item1.FloorBasedSortIndex.CompareTo(item2.FloorBasedSortIndex);
					break;
				case FileNumberManagerStructureListControl.SortType.SortTypeFloorBasedDesc:
					result = item2.FloorBasedSortIndex.CompareTo(item1.FloorBasedSortIndex);
					break;
				case FileNumberManagerStructureListControl.SortType.SortTypeNaturalDesc:
					result = item2.NaturalSortIndex.CompareTo(item1.NaturalSortIndex);
					break;
				default:
					result = item1.NaturalSortIndex.CompareTo(item2.NaturalSortIndex);
					break;
			}
			// Equal floor indexes keep the order in which the floors were added.
			if (result == 0)
				result = item1.NaturalSortIndex.CompareTo(item2.NaturalSortIndex);
			return result;
		}
	}
}
