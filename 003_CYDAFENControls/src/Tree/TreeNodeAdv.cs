using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Windows.Forms;

namespace CYDAFEN.Controls.Tree
{
	public enum TreeSelectionMode
	{
		Single,
		Multi,
		/// <summary>
		/// Several nodes, all under one parent.
		/// </summary>
		MultiSameParent
	}

	/// <summary>
	/// One model node as a TreeViewAdv shows it. Tag is the model node; the view keeps the same
	/// TreeNodeAdv for a node while the node stays in its model.
	/// </summary>
	public class TreeNodeAdv
	{
		private readonly TreeViewAdv tree;
		private bool expanded;
		private Color textColor;
		internal List<TreeNodeAdv> children = new List<TreeNodeAdv>();

		internal TreeNodeAdv(TreeViewAdv tree, Node node)
		{
			this.tree = tree;
			Tag = node;
		}

		public object Tag { get; private set; }

		public TreeNodeAdv Parent { get; internal set; }

		public ReadOnlyCollection<TreeNodeAdv> Children
		{
			get { return children.AsReadOnly(); }
		}

		/// <summary>
		/// 0 for the hidden root, 1 for the model's top-level nodes.
		/// </summary>
		public int Level
		{
			get { return Parent == null ? 0 : Parent.Level + 1; }
		}

		public bool IsExpanded
		{
			get { return expanded; }
			set { expanded = value; tree.StructureChanged(); }
		}

		/// <summary>
		/// Colour of the node's text; Color.Empty uses the tree's ForeColor.
		/// </summary>
		public Color TextColor
		{
			get { return textColor; }
			set { textColor = value; tree.Invalidate(); }
		}
	}

	public class TreeNodeAdvMouseEventArgs : MouseEventArgs
	{
		public TreeNodeAdvMouseEventArgs(MouseEventArgs e, TreeNodeAdv node)
			: base(e.Button, e.Clicks, e.X, e.Y, e.Delta)
		{
			Node = node;
		}

		public TreeNodeAdv Node { get; private set; }
	}
}
