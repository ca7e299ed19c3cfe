using System;
using System.Collections.ObjectModel;
using System.Windows.Forms;

namespace CYDAFEN.Controls.Tree
{
	/// <summary>
	/// A column of a TreeViewAdv with UseColumns; node controls name theirs in ParentColumn.
	/// </summary>
	public class TreeColumn
	{
		private string header;
		private int width = 50;
		private bool visible = true;
		private SortOrder sortOrder;
		internal TreeViewAdv owner;

		public string Header
		{
			get { return header; }
			set { header = value; Changed(); }
		}

		/// <summary>
		/// Kept within MinColumnWidth and, where set, MaxColumnWidth.
		/// </summary>
		public int Width
		{
			get { return width; }
			set
			{
				width = Math.Max(MinColumnWidth, MaxColumnWidth > 0 ? Math.Min(MaxColumnWidth, value) : value);
				Changed();
			}
		}

		public int MinColumnWidth { get; set; }

		/// <summary>
		/// 0 for no limit.
		/// </summary>
		public int MaxColumnWidth { get; set; }

		public bool IsVisible
		{
			get { return visible; }
			set { visible = value; Changed(); }
		}

		/// <summary>
		/// Shown as an arrow in the header; the rows are ordered by the model.
		/// </summary>
		public SortOrder SortOrder
		{
			get { return sortOrder; }
			set { sortOrder = value; Changed(); }
		}

		/// <summary>
		/// Shown while the mouse is over the header.
		/// </summary>
		public string TooltipText { get; set; }

		private void Changed()
		{
			if (owner != null)
				owner.StructureChanged();
		}
	}

	internal class TreeColumnCollection : Collection<TreeColumn>
	{
		private readonly TreeViewAdv owner;

		public TreeColumnCollection(TreeViewAdv owner)
		{
			this.owner = owner;
		}

		protected override void InsertItem(int index, TreeColumn item)
		{
			base.InsertItem(index, item);
			item.owner = owner;
			owner.StructureChanged();
		}

		protected override void RemoveItem(int index)
		{
			this[index].owner = null;
			base.RemoveItem(index);
			owner.StructureChanged();
		}
	}
}
