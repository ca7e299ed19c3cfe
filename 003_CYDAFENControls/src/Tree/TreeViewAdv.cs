using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Drawing.Drawing2D;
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
	public class TreeViewAdv : ScrollableControl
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
		/// The visible columns with the x of their left edge.
		/// </summary>
		private List<KeyValuePair<TreeColumn, int>> VisibleColumns()
		{
			List<KeyValuePair<TreeColumn, int>> list = new List<KeyValuePair<TreeColumn, int>>();
			int x = AutoScrollPosition.X;
			foreach (TreeColumn col in columns.Where(c => c.IsVisible))
			{
				list.Add(new KeyValuePair<TreeColumn, int>(col, x));
				x += col.Width;
			}
			return list;
		}

		private Rectangle RowBounds(int index)
		{
			return new Rectangle(AutoScrollPosition.X, HeaderHeight + AutoScrollPosition.Y + index * RowHeight,
				Math.Max(ClientSize.Width, AutoScrollMinSize.Width), RowHeight);
		}

		/// <summary>
		/// Where the tree part (lines, plus/minus) of a row ends and its node controls start.
		/// </summary>
		private int ContentLeft(TreeNodeAdv node, int x)
		{
			return x + (node.Level - 1) * Indent + (showPlusMinus || showLines ? Indent : 0);
		}

		/// <summary>
		/// The bounds of each node control in a row: side by side from LeftMargin, the tree part
		/// in the first column; a text control that comes last in its column takes the rest of it.
		/// </summary>
		private List<KeyValuePair<NodeControl, Rectangle>> Layout(TreeNodeAdv node, Rectangle row, Graphics g)
		{
			List<KeyValuePair<NodeControl, Rectangle>> parts = new List<KeyValuePair<NodeControl, Rectangle>>();
			List<KeyValuePair<TreeColumn, int>> cols = useColumns ? VisibleColumns()
				: new List<KeyValuePair<TreeColumn, int>> { new KeyValuePair<TreeColumn, int>(null, row.X) };
			for (int c = 0; c < cols.Count; c++)
			{
				int left = c == 0 ? ContentLeft(node, cols[c].Value) : cols[c].Value;
				int right = cols[c].Key == null ? row.Right : cols[c].Value + cols[c].Key.Width;
				List<NodeControl> here = nodeControls.Where(nc => cols[c].Key == null || nc.ParentColumn == cols[c].Key).ToList();
				for (int i = 0; i < here.Count; i++)
				{
					left += here[i].LeftMargin;
					int w = Math.Max(0, right - left);
					if (i < here.Count - 1 || !(here[i] is BaseTextControl))
						w = Math.Min(w, here[i].MeasureWidth(node, g, Font));
					parts.Add(new KeyValuePair<NodeControl, Rectangle>(here[i], new Rectangle(left, row.Y, w, row.Height)));
					left += w;
				}
			}
			return parts;
		}

		private static bool IsLast(TreeNodeAdv node)
		{
			return node.Parent.children[node.Parent.children.Count - 1] == node;
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			EnsureTree();
			Graphics g = e.Graphics;
			int first = Math.Max(0, -AutoScrollPosition.Y / RowHeight);
			for (int i = first; i < rows.Count && RowBounds(i).Y < ClientSize.Height; i++)
				DrawRow(g, rows[i], RowBounds(i));
			if (useColumns)
				DrawHeader(g);
		}

		private void DrawRow(Graphics g, TreeNodeAdv node, Rectangle row)
		{
			bool selected = selection.Contains(node);
			List<KeyValuePair<NodeControl, Rectangle>> parts = Layout(node, row, g);
			if (selected)
			{
				int left = fullRowSelect || parts.Count == 0 ? row.X : parts[0].Value.X;
				g.FillRectangle(SystemBrushes.Highlight, left, row.Y, row.Right - left, row.Height);
			}
			int cx = row.X + (node.Level - 1) * Indent + Indent / 2;
			int cy = row.Y + row.Height / 2;
			if (showLines)
			{
				using (Pen pen = new Pen(lineColor) { DashStyle = DashStyle.Dot })
				{
					g.DrawLine(pen, cx, cy, cx + Indent / 2, cy);
					g.DrawLine(pen, cx, row.Y, cx, IsLast(node) ? cy : row.Bottom);
					for (TreeNodeAdv p = node.Parent; p.Parent != null; p = p.Parent)
					{
						int px = row.X + (p.Level - 1) * Indent + Indent / 2;
						if (!IsLast(p))
							g.DrawLine(pen, px, row.Y, px, row.Bottom);
					}
				}
			}
			if (showPlusMinus && node.children.Count > 0)
			{
				Rectangle box = new Rectangle(cx - 4, cy - 4, 8, 8);
				using (Brush back = new SolidBrush(BackColor))
					g.FillRectangle(back, box);
				g.DrawRectangle(SystemPens.ControlDark, box);
				g.DrawLine(SystemPens.ControlText, cx - 2, cy, cx + 2, cy);
				if (!node.IsExpanded)
					g.DrawLine(SystemPens.ControlText, cx, cy - 2, cx, cy + 2);
			}
			Color text = selected ? SystemColors.HighlightText : node.TextColor.IsEmpty ? ForeColor : node.TextColor;
			foreach (KeyValuePair<NodeControl, Rectangle> part in parts)
				part.Key.Draw(node, g, part.Value, Font, text);
			if (node == dropNode)
				using (Pen pen = new Pen(DragDropMarkColor))
					g.DrawRectangle(pen, row.X, row.Y, row.Width - 1, row.Height - 1);
		}

		private void DrawHeader(Graphics g)
		{
			int h = HeaderHeight;
			g.FillRectangle(SystemBrushes.Control, 0, 0, ClientSize.Width, h);
			foreach (KeyValuePair<TreeColumn, int> col in VisibleColumns())
			{
				Rectangle r = new Rectangle(col.Value, 0, col.Key.Width, h);
				ControlPaint.DrawBorder3D(g, r, Border3DStyle.RaisedInner);
				TextRenderer.DrawText(g, col.Key.Header, Font, Rectangle.Inflate(r, -3, 0), SystemColors.ControlText,
					TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
				if (col.Key.SortOrder != SortOrder.None)
				{
					int ax = r.Right - 12, tip = col.Key.SortOrder == SortOrder.Ascending ? -3 : 3;
					g.FillPolygon(SystemBrushes.ControlDark, new[] { new Point(ax, h / 2 - tip), new Point(ax + 8, h / 2 - tip), new Point(ax + 4, h / 2 + tip) });
				}
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			Focus();
			base.OnMouseDown(e);
			if (e.Button != MouseButtons.Left)
				return;
			if (e.Y < HeaderHeight)
			{
				// A press on a column's right edge resizes it.
				foreach (KeyValuePair<TreeColumn, int> col in VisibleColumns())
					if (Math.Abs(e.X - (col.Value + col.Key.Width)) <= 3)
					{
						resizing = col.Key;
						resizingLeft = col.Value;
					}
				return;
			}
			TreeNodeAdv node = GetNodeAt(e.Location);
			if (node == null)
				return;
			Rectangle row = RowBounds(rows.IndexOf(node));
			int cx = row.X + (node.Level - 1) * Indent + Indent / 2;
			if (showPlusMinus && node.children.Count > 0 && Math.Abs(e.X - cx) <= Indent / 2)
			{
				node.IsExpanded = !node.IsExpanded;
				return;
			}
			bool onlySelected = selection.Count == 1 && selection[0] == node;
			if (ModifierKeys == Keys.None)
				using (Graphics g = CreateGraphics())
					foreach (KeyValuePair<NodeControl, Rectangle> part in Layout(node, row, g))
						if (part.Value.Contains(e.Location) && part.Key.MouseDown(this, node, part.Value, onlySelected))
							return;
			pressed = node;
			pressedAt = e.Location;
			// A press on a node already selected keeps the selection, which a drag may take.
			selectOnRelease = ModifierKeys == Keys.None && selection.Contains(node);
			if (!selectOnRelease)
				SelectNode(node, ModifierKeys);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (resizing != null)
			{
				resizing.Width = e.X - resizingLeft;
				return;
			}
			Size drag = SystemInformation.DragSize;
			if (pressed != null && e.Button == MouseButtons.Left
				&& (Math.Abs(e.X - pressedAt.X) > drag.Width / 2 || Math.Abs(e.Y - pressedAt.Y) > drag.Height / 2))
			{
				pressed = null;
				selectOnRelease = false;
				if (ItemDrag != null)
					ItemDrag(this, new ItemDragEventArgs(MouseButtons.Left, SelectedNodes.ToArray()));
				return;
			}
			Cursor = e.Y < HeaderHeight && VisibleColumns().Any(c => Math.Abs(e.X - (c.Value + c.Key.Width)) <= 3) ? Cursors.VSplit : Cursors.Default;
			ShowToolTip(e.Location);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (selectOnRelease && pressed != null)
				SelectNode(pressed, Keys.None);
			pressed = null;
			selectOnRelease = false;
			resizing = null;
		}

		protected override void OnMouseDoubleClick(MouseEventArgs e)
		{
			base.OnMouseDoubleClick(e);
			TreeNodeAdv node = GetNodeAt(e.Location);
			if (node != null && NodeMouseDoubleClick != null)
				NodeMouseDoubleClick(this, new TreeNodeAdvMouseEventArgs(e, node));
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

		private void ScrollTo(TreeNodeAdv node)
		{
			int y = rows.IndexOf(node) * RowHeight, shown = ClientSize.Height - HeaderHeight;
			if (y < -AutoScrollPosition.Y)
				AutoScrollPosition = new Point(-AutoScrollPosition.X, y);
			else if (y + RowHeight > -AutoScrollPosition.Y + shown)
				AutoScrollPosition = new Point(-AutoScrollPosition.X, y + RowHeight - shown);
		}

		protected override bool IsInputKey(Keys keyData)
		{
			switch (keyData & Keys.KeyCode)
			{
				case Keys.Up:
				case Keys.Down:
				case Keys.Left:
				case Keys.Right:
					return true;
			}
			return base.IsInputKey(keyData);
		}

		/// <summary>
		/// Up and Down move the selection (Shift extends it), Left and Right collapse and expand.
		/// </summary>
		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			EnsureTree();
			int i = rows.IndexOf(current);
			if (e.KeyCode == Keys.Up && i > 0)
				SelectNode(rows[i - 1], e.Modifiers);
			else if (e.KeyCode == Keys.Down && i < rows.Count - 1)
				SelectNode(rows[i + 1], e.Modifiers);
			else if ((e.KeyCode == Keys.Left || e.KeyCode == Keys.Right) && i >= 0)
				current.IsExpanded = e.KeyCode == Keys.Right;
			else
				return;
			ScrollTo(current);
			e.Handled = true;
		}

		/// <summary>
		/// Letters typed within a second of each other select the first shown node whose text in
		/// a control with IncrementalSearchEnabled starts with them.
		/// </summary>
		protected override void OnKeyPress(KeyPressEventArgs e)
		{
			base.OnKeyPress(e);
			if (char.IsControl(e.KeyChar))
				return;
			if (Environment.TickCount - searchTime > 1000)
				search = "";
			searchTime = Environment.TickCount;
			search += e.KeyChar;
			EnsureTree();
			foreach (TreeNodeAdv row in rows)
				foreach (BaseTextControl c in nodeControls.OfType<BaseTextControl>())
					if (c.IncrementalSearchEnabled && c.GetLabel(row).StartsWith(search, StringComparison.CurrentCultureIgnoreCase))
					{
						SelectNode(row, Keys.None);
						ScrollTo(row);
						return;
					}
		}

		/// <summary>
		/// The header's TooltipText over a column header; over a node control, the
		/// DefaultToolTipProvider's text.
		/// </summary>
		private void ShowToolTip(Point p)
		{
			string text = null;
			TreeNodeAdv node = GetNodeAt(p);
			if (p.Y < HeaderHeight)
				text = VisibleColumns().Where(c => p.X >= c.Value && p.X < c.Value + c.Key.Width).Select(c => c.Key.TooltipText).FirstOrDefault();
			else if (DefaultToolTipProvider != null && node != null)
				using (Graphics g = CreateGraphics())
					foreach (KeyValuePair<NodeControl, Rectangle> part in Layout(node, RowBounds(rows.IndexOf(node)), g))
						if (part.Value.Contains(p))
							text = DefaultToolTipProvider.GetToolTip(node, part.Key);
			if (text == toolTipText || (toolTip == null && string.IsNullOrEmpty(text)))
				return;
			toolTipText = text;
			if (toolTip == null)
				toolTip = new ToolTip();
			toolTip.SetToolTip(this, text);
		}

		protected override void OnDragOver(DragEventArgs drgevent)
		{
			base.OnDragOver(drgevent);
			SetDropNode(drgevent.Effect == DragDropEffects.None ? null : GetNodeAt(PointToClient(new Point(drgevent.X, drgevent.Y))));
		}

		protected override void OnDragLeave(EventArgs e)
		{
			base.OnDragLeave(e);
			SetDropNode(null);
		}

		protected override void OnDragDrop(DragEventArgs drgevent)
		{
			SetDropNode(null);
			base.OnDragDrop(drgevent);
		}

		private void SetDropNode(TreeNodeAdv node)
		{
			if (node != dropNode)
			{
				dropNode = node;
				Invalidate();
			}
		}

		protected override void OnScroll(ScrollEventArgs se)
		{
			base.OnScroll(se);
			Invalidate();
		}

		protected override void OnMouseWheel(MouseEventArgs e)
		{
			base.OnMouseWheel(e);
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
