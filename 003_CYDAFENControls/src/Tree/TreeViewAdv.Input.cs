/*
 * Handles mouse and keyboard input for the tree. A left press resizes a column, toggles expansion,
 * lets a node control take the click, or records the press so that a later move becomes a drag and
 * a release can finish a deferred selection. The press state, resize state, search buffer, tooltip
 * text and drop node are fields shared across these handlers. Keyboard handlers call EnsureTree
 * before working on rows, the shown nodes in display order.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using CYDAFEN.Controls.Tree.NodeControls;

namespace CYDAFEN.Controls.Tree
{
	/// <summary>
	/// Mouse and keyboard: expanding, selecting, editing through the node controls, starting a drag, column resizing.
	/// </summary>
	public partial class TreeViewAdv
	{
		protected override void OnMouseDown(MouseEventArgs e)
		{
			// Focus is taken before the node controls run, so an editor they open keeps the focus.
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
						// If several column edges are within 3 pixels, the last one in the loop is
						// the one resized.
						resizing = col.Key;
						resizingLeft = col.Value;
					}
				return;
			}
			TreeNodeAdv node = GetNodeAt(e.Location);
			if (node == null)
				return;
			Rectangle row = RowBounds(rows.IndexOf(node));
			// Centre of the plus/minus mark: with Indent 16, a level-2 node's mark is at row.X +
			// 24, and presses from 16 to 32 toggle it.
			int cx = row.X + (node.Level - 1) * Indent + Indent / 2;
			if (showPlusMinus && node.children.Count > 0 && Math.Abs(e.X - cx) <= Indent / 2)
			{
				node.IsExpanded = !node.IsExpanded;
				return;
			}
			// Passed to the node controls, so a text control can start editing on a second click
			// on a node that is selected alone.
			bool onlySelected = selection.Count == 1 && selection[0] == node;
			// Only plain clicks reach the node controls; Ctrl or Shift clicks go straight to
			// selection.
			if (ModifierKeys == Keys.None)
				using (Graphics g = CreateGraphics())
					foreach (KeyValuePair<NodeControl, Rectangle> part in Layout(node, row, g))
						if (part.Value.Contains(e.Location) && part.Key.MouseDown(this, node, part.Value, onlySelected))
							return;
			// Remembered so OnMouseMove can tell a drag from a click.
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
				// Width is measured from the column's left edge; the TreeColumn setter clamps it
				// to the column's limits.
				resizing.Width = e.X - resizingLeft;
				return;
			}
			Size drag = SystemInformation.DragSize;
			// A drag starts once the pointer moves more than half the system drag size on either
			// axis, e.g. more than 2 pixels for a 4 by 4 drag size.
			if (pressed != null && e.Button == MouseButtons.Left
				&& (Math.Abs(e.X - pressedAt.X) > drag.Width / 2 || Math.Abs(e.Y - pressedAt.Y) > drag.Height / 2))
			{
				pressed = null;
				// Cleared so the release after a drag does not reduce a multi-selection to one
				// node.
				selectOnRelease = false;
				if (ItemDrag != null)
					ItemDrag(this, new ItemDragEventArgs(MouseButtons.Left, SelectedNodes.ToArray()));
				return;
			}
			// Uses the same 3-pixel test as the press, so the split cursor appears just where a
			// resize would start.
			Cursor = e.Y < HeaderHeight && VisibleColumns().Any(c => Math.Abs(e.X - (c.Value + c.Key.Width)) <= 3) ? Cursors.VSplit : Cursors.Default;
			ShowToolTip(e.Location);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			// A press on an already selected node with no drag selects that node alone here, on
			// release.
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

		private void ScrollTo(TreeNodeAdv node)
		{
			// y is the row's top within the scrolled content, and shown is the client height below
			// the header. With RowHeight 20, shown 200 and row 15, y is 300; at scroll 0 the row's
			// bottom, 320, is beyond 200, so the view scrolls to 120.
			int y = rows.IndexOf(node) * RowHeight, shown = ClientSize.Height - HeaderHeight;
			if (y < -AutoScrollPosition.Y)
				AutoScrollPosition = new Point(-AutoScrollPosition.X, y);
			else if (y + RowHeight > -AutoScrollPosition.Y + shown)
				AutoScrollPosition = new Point(-AutoScrollPosition.X, y + RowHeight - shown);
		}

		protected override bool IsInputKey(Keys keyData)
		{
			// The arrow keys are claimed so they reach OnKeyDown instead of moving focus to
			// another control.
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
			// i is -1 when the current node is not shown; Up then does nothing, and Down selects
			// rows[0] because -1 is less than rows.Count - 1.
			int i = rows.IndexOf(current);
			if (e.KeyCode == Keys.Up && i > 0)
				SelectNode(rows[i - 1], e.Modifiers);
			else if (e.KeyCode == Keys.Down && i < rows.Count - 1)
				SelectNode(rows[i + 1], e.Modifiers);
			else if ((e.KeyCode == Keys.Left || e.KeyCode == Keys.Right) && i >= 0)
				current.IsExpanded = e.KeyCode == Keys.Right;
			else
				return;
			// Reached only for a handled key; other keys returned above and stay unhandled.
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
			// Typing "d" then "e" within a second searches "de"; after a longer pause the buffer
			// restarts with the new letter.
			if (Environment.TickCount - searchTime > 1000)
				search = "";
			searchTime = Environment.TickCount;
			search += e.KeyChar;
			EnsureTree();
			// Rows are checked in display order, so the topmost shown match is selected.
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
			// Nothing is done while the text is unchanged, and no ToolTip is created until there
			// is some text to show.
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
			// The drop target is highlighted only while the drag effect is not None; the drag's
			// screen coordinates are converted to client coordinates first.
			SetDropNode(drgevent.Effect == DragDropEffects.None ? null : GetNodeAt(PointToClient(new Point(drgevent.X, drgevent.Y))));
		}

		protected override void OnDragLeave(EventArgs e)
		{
			base.OnDragLeave(e);
			SetDropNode(null);
		}

		protected override void OnDragDrop(DragEventArgs drgevent)
		{
			// The highlight is cleared before base raises DragDrop.
			SetDropNode(null);
			base.OnDragDrop(drgevent);
		}

		private void SetDropNode(TreeNodeAdv node)
		{
			// The tree is repainted only when the drop node changes, not on every DragOver.
			if (node != dropNode)
			{
				dropNode = node;
				Invalidate();
			}
		}

		protected override void OnScroll(ScrollEventArgs se)
		{
			base.OnScroll(se);
			// Repainted so rows are drawn at the new scroll offset.
			Invalidate();
		}

		protected override void OnMouseWheel(MouseEventArgs e)
		{
			base.OnMouseWheel(e);
			Invalidate();
		}
	}
}
