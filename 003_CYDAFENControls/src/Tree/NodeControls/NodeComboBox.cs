using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace CYDAFEN.Controls.Tree.NodeControls
{
	/// <summary>
	/// Edits the node's property with a drop-down list of DropDownItems; choosing an item writes
	/// that item back.
	/// </summary>
	public class NodeComboBox : BaseTextControl
	{
		private readonly List<object> dropDownItems = new List<object>();

		public List<object> DropDownItems
		{
			get { return dropDownItems; }
		}

		protected override Control CreateEditor(TreeNodeAdv node)
		{
			ComboBox box = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
			box.Items.AddRange(dropDownItems.ToArray());
			box.SelectedItem = GetValue(node);
			return box;
		}

		protected override object EditorValue(Control editor)
		{
			return ((ComboBox)editor).SelectedItem;
		}

		/// <summary>
		/// Only choosing an item writes it back.
		/// </summary>
		protected override bool CommitOnLeave
		{
			get { return false; }
		}

		protected override void AttachCommit(Control editor, Action commit)
		{
			((ComboBox)editor).SelectionChangeCommitted += (s, e) => commit();
		}

		protected override void ShowEditor(Control editor)
		{
			((ComboBox)editor).DroppedDown = true;
		}
	}
}
