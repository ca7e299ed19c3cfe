using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using CYDAFEN.Controls.Tree.NodeControls;

[assembly: InternalsVisibleTo("CYDAFEN.Tests")]

namespace CYDAFEN.Controls.Tree
{
	public interface IToolTipProvider
	{
		string GetToolTip(TreeNodeAdv node, NodeControl nodeControl);
	}

	/// <summary>
	/// Shows a TreeModel as rows, one per shown node, drawn by its NodeControls (in columns when
	/// UseColumns). Any change to the model's nodes rebuilds the rows on the next paint or read.
	/// </summary>
	public partial class TreeViewAdv : ScrollableControl
	{
		private const int Indent = 19;

		private TreeModel model;
		private Dictionary<Node, TreeNodeAdv> map = new Dictionary<Node, TreeNodeAdv>();
		private TreeNodeAdv root;
		private readonly List<TreeNodeAdv> rows = new List<TreeNodeAdv>();
		private readonly List<TreeNodeAdv> selection = new List<TreeNodeAdv>();
		private readonly TreeColumnCollection columns;
		private readonly Collection<NodeControl> nodeControls = new Collection<NodeControl>();
		private bool dirty;
		private bool useColumns, fullRowSelect, showLines = true, showPlusMinus = true;
		private Color lineColor = SystemColors.ControlDark;

		/// <summary>
		/// The node last clicked or moved to, and the start of a Shift range.
		/// </summary>
		private TreeNodeAdv current, anchor;

		/// <summary>
		/// The node under a left press, until the mouse is released or a drag starts.
		/// </summary>
		private TreeNodeAdv pressed;
		private Point pressedAt;
		private bool selectOnRelease;
		private TreeColumn resizing;
		private int resizingLeft;
		private TreeNodeAdv dropNode;
		private string search = "";
		private int searchTime;
		private ToolTip toolTip;
		private string toolTipText;

		public event ItemDragEventHandler ItemDrag;
		public event EventHandler<TreeNodeAdvMouseEventArgs> NodeMouseDoubleClick;

		public TreeViewAdv()
		{
			columns = new TreeColumnCollection(this);
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer
				| ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
			AutoScroll = true;
			BackColor = SystemColors.Window;
			DragDropMarkColor = Color.Black;
		}

		public TreeModel Model
		{
			get { return model; }
			set
			{
				if (model != null)
					model.Changed -= ModelChanged;
				model = value;
				if (model != null)
					model.Changed += ModelChanged;
				map.Clear();
				selection.Clear();
				current = anchor = null;
				StructureChanged();
			}
		}

		public Collection<TreeColumn> Columns
		{
			get { return columns; }
		}

		public Collection<NodeControl> NodeControls
		{
			get { return nodeControls; }
		}

		public TreeSelectionMode SelectionMode { get; set; }

		public IToolTipProvider DefaultToolTipProvider { get; set; }

		public Color DragDropMarkColor { get; set; }

		public bool UseColumns
		{
			get { return useColumns; }
			set { useColumns = value; StructureChanged(); }
		}

		public bool FullRowSelect
		{
			get { return fullRowSelect; }
			set { fullRowSelect = value; Invalidate(); }
		}

		public bool ShowLines
		{
			get { return showLines; }
			set { showLines = value; Invalidate(); }
		}

		public bool ShowPlusMinus
		{
			get { return showPlusMinus; }
			set { showPlusMinus = value; Invalidate(); }
		}

		public Color LineColor
		{
			get { return lineColor; }
			set { lineColor = value; Invalidate(); }
		}

		/// <summary>
		/// Every node of the model, parents before their children, shown or not.
		/// </summary>
		public IEnumerable<TreeNodeAdv> AllNodes
		{
			get
			{
				EnsureTree();
				List<TreeNodeAdv> all = new List<TreeNodeAdv>();
				if (root != null)
					AddNodes(root, all, false);
				return all;
			}
		}

		/// <summary>
		/// The first of the selected nodes; setting it selects that node alone.
		/// </summary>
		public TreeNodeAdv SelectedNode
		{
			get
			{
				EnsureTree();
				return selection.Count > 0 ? selection[0] : null;
			}
			set
			{
				EnsureTree();
				selection.Clear();
				if (value != null)
					selection.Add(value);
				current = anchor = value;
				Invalidate();
			}
		}

		public ReadOnlyCollection<TreeNodeAdv> SelectedNodes
		{
			get
			{
				EnsureTree();
				return new ReadOnlyCollection<TreeNodeAdv>(selection.ToArray());
			}
		}

		internal int RowHeight
		{
			get { return Math.Max(18, Font.Height + 2); }
		}

		internal int HeaderHeight
		{
			get { return useColumns ? RowHeight + 2 : 0; }
		}

		public void ExpandAll()
		{
			foreach (TreeNodeAdv n in AllNodes)
				n.IsExpanded = true;
		}

		public void CollapseAll()
		{
			foreach (TreeNodeAdv n in AllNodes)
				n.IsExpanded = false;
		}

		/// <summary>
		/// The node whose row is at point (client coordinates), or null.
		/// </summary>
		public TreeNodeAdv GetNodeAt(Point point)
		{
			EnsureTree();
			if (point.Y < HeaderHeight)
				return null;
			int i = (point.Y - HeaderHeight - AutoScrollPosition.Y) / RowHeight;
			return i >= 0 && i < rows.Count ? rows[i] : null;
		}

		/// <summary>
		/// Drags the selected nodes, as a TreeNodeAdv[]; called from an ItemDrag handler.
		/// </summary>
		public void DoDragDropSelectedNodes(DragDropEffects allowedEffects)
		{
			DoDragDrop(SelectedNodes.ToArray(), allowedEffects);
		}

		internal void StructureChanged()
		{
			dirty = true;
			Invalidate();
		}

		private void ModelChanged(object sender, EventArgs e)
		{
			StructureChanged();
		}

		/// <summary>
		/// Rebuilds the TreeNodeAdv of each model node after a change, keeping the one a node
		/// already had (so its expansion, colour and selection stay), and the shown rows.
		/// </summary>
		private void EnsureTree()
		{
			if (!dirty)
				return;
			dirty = false;
			Dictionary<Node, TreeNodeAdv> old = map;
			map = new Dictionary<Node, TreeNodeAdv>();
			root = model == null ? null : Build(model.Root, null, old);
			selection.RemoveAll(n => !InTree(n));
			if (current != null && !InTree(current))
				current = anchor = null;
			rows.Clear();
			if (root != null)
				AddNodes(root, rows, true);
			Size min = new Size(useColumns ? VisibleColumns().Sum(c => c.Key.Width) : 0, HeaderHeight + rows.Count * RowHeight);
			if (AutoScrollMinSize != min)
				AutoScrollMinSize = min;
		}

		private TreeNodeAdv Build(Node node, TreeNodeAdv parent, Dictionary<Node, TreeNodeAdv> old)
		{
			TreeNodeAdv n;
			if (!old.TryGetValue(node, out n))
				n = new TreeNodeAdv(this, node);
			n.Parent = parent;
			n.children = new List<TreeNodeAdv>();
			map[node] = n;
			foreach (Node child in node.Nodes)
				n.children.Add(Build(child, n, old));
			return n;
		}

		private bool InTree(TreeNodeAdv n)
		{
			TreeNodeAdv found;
			return map.TryGetValue((Node)n.Tag, out found) && found == n;
		}

		private static void AddNodes(TreeNodeAdv parent, List<TreeNodeAdv> list, bool shownOnly)
		{
			foreach (TreeNodeAdv n in parent.children)
			{
				list.Add(n);
				if (n.IsExpanded || !shownOnly)
					AddNodes(n, list, shownOnly);
			}
		}

		/// <summary>
		/// Selects node as a click or arrow key with these modifiers does: alone; with Control
		/// added or removed; with Shift the shown rows from the anchor to it. MultiSameParent keeps
		/// only nodes under one parent.
		/// </summary>
		private void SelectNode(TreeNodeAdv node, Keys modifiers)
		{
			bool multi = SelectionMode != TreeSelectionMode.Single;
			if (multi && (modifiers & Keys.Shift) != 0 && anchor != null && rows.Contains(anchor))
			{
				int a = rows.IndexOf(anchor), b = rows.IndexOf(node);
				selection.Clear();
				for (int i = Math.Min(a, b); i <= Math.Max(a, b); i++)
					if (SelectionMode == TreeSelectionMode.Multi || rows[i].Parent == anchor.Parent)
						selection.Add(rows[i]);
			}
			else if (multi && (modifiers & Keys.Control) != 0)
			{
				if (!selection.Remove(node))
				{
					if (SelectionMode == TreeSelectionMode.MultiSameParent && selection.Count > 0 && selection[0].Parent != node.Parent)
						selection.Clear();
					selection.Add(node);
				}
				anchor = node;
			}
			else
			{
				selection.Clear();
				selection.Add(node);
				anchor = node;
			}
			current = node;
			Invalidate();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				Model = null;
				if (toolTip != null)
					toolTip.Dispose();
			}
			base.Dispose(disposing);
		}
	}
}
