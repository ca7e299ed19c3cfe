/*
 * Lays out and paints the visible rows, their tree lines, plus/minus boxes, node controls and drop
 * mark, and then the column header. OnPaint first calls EnsureTree so that rows and the node map
 * match the model. It then draws from the first row the vertical scroll reaches until a row starts
 * below the client area. Layout gives each node control its rectangle in a row; DrawRow uses these
 * rectangles both for the selection highlight and for the controls' own drawing. VisibleColumns
 * shifts column edges by the horizontal scroll, so the header and the cells stay aligned.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Windows.Forms;
using CYDAFEN.Controls.Tree.NodeControls;

namespace CYDAFEN.Controls.Tree
{
	/// <summary>
	/// Drawing: the rows with their node controls, lines and plus/minus boxes, and the column header.
	/// </summary>
	public partial class TreeViewAdv
	{
		/// <summary>
		/// The visible columns with the x of their left edge.
		/// </summary>
		private List<KeyValuePair<TreeColumn, int>> VisibleColumns()
		{
			List<KeyValuePair<TreeColumn, int>> list = new List<KeyValuePair<TreeColumn, int>>();
			// AutoScrollPosition.X is zero or negative, so scrolling right moves every column edge
			// left by the same amount.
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
			// The width is at least AutoScrollMinSize.Width, so a row covers every column even
			// when the client area is narrower.
			return new Rectangle(AutoScrollPosition.X, HeaderHeight + AutoScrollPosition.Y + index * RowHeight,
				Math.Max(ClientSize.Width, AutoScrollMinSize.Width), RowHeight);
		}

		/// <summary>
		/// Where the tree part (lines, plus/minus) of a row ends and its node controls start.
		/// </summary>
		private int ContentLeft(TreeNodeAdv node, int x)
		{
			// With Indent 19, a level 2 node gives x + 19 + 19 = x + 38. When neither lines nor
			// plus/minus are shown, the last slot is dropped, giving x + 19.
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
				// A null key means the column runs to the row's right edge.
				int right = cols[c].Key == null ? row.Right : cols[c].Value + cols[c].Key.Width;
				// In the pseudo-column every node control is placed; otherwise only the controls
				// whose ParentColumn is this column.
				List<NodeControl> here = nodeControls.Where(nc => cols[c].Key == null || nc.ParentColumn == cols[c].Key).ToList();
				for (int i = 0; i < here.Count; i++)
				{
					left += here[i].LeftMargin;
					int w = Math.Max(0, right - left);
					// Only a text control that comes last in its column keeps the full remaining
					// width. Every other control is capped at its measured width.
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
			// This needs node.Parent to be non-null. Rows hold only nodes below the root, so each
			// has a parent.
			return node.Parent.children[node.Parent.children.Count - 1] == node;
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			EnsureTree();
			Graphics g = e.Graphics;
			// AutoScrollPosition.Y is negative when scrolled. Scrolled 45 px with RowHeight 18
			// gives first = 2, so rows 0 and 1 are skipped.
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
				// Without FullRowSelect the highlight starts at the first node control, leaving
				// the indentation unfilled.
				int left = fullRowSelect || parts.Count == 0 ? row.X : parts[0].Value.X;
				g.FillRectangle(SystemBrushes.Highlight, left, row.Y, row.Right - left, row.Height);
			}
			// cx is the centre of the node's own indent slot; the plus/minus box is centred on it
			// too.
			int cx = row.X + (node.Level - 1) * Indent + Indent / 2;
			int cy = row.Y + row.Height / 2;
			if (showLines)
			{
				using (Pen pen = new Pen(lineColor) { DashStyle = DashStyle.Dot })
				{
					g.DrawLine(pen, cx, cy, cx + Indent / 2, cy);
					// For a last child the vertical line stops at the row's middle, forming a
					// corner instead of a tee.
					g.DrawLine(pen, cx, row.Y, cx, IsLast(node) ? cy : row.Bottom);
					// The loop walks the ancestors up to, but not including, the root. It draws a
					// through-line for each ancestor that still has later siblings.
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
				// The box is filled with the background colour first so the lines under it are
				// hidden.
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
					// For Ascending, tip is -3: the base points sit at h/2 + 3 and the apex at h/2
					// - 3, so the arrow points up.
					int ax = r.Right - 12, tip = col.Key.SortOrder == SortOrder.Ascending ? -3 : 3;
					g.FillPolygon(SystemBrushes.ControlDark, new[] { new Point(ax, h / 2 - tip), new Point(ax + 8, h / 2 - tip), new Point(ax + 4, h / 2 + tip) });
				}
			}
		}
	}
}
