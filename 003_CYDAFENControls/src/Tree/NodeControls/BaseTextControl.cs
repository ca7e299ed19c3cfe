using System;
using System.Drawing;
using System.Windows.Forms;

namespace CYDAFEN.Controls.Tree.NodeControls
{
	/// <summary>
	/// Draws the node's property as text and edits it in place: on a click when EditOnClick,
	/// otherwise on a click on the node already selected alone. Enter or leaving the editor writes
	/// the value back; Escape drops it.
	/// </summary>
	public abstract class BaseTextControl : BindableControl
	{
		public bool EditEnabled { get; set; } = true;

		public bool EditOnClick { get; set; }

		/// <summary>
		/// Typing in the tree selects the first shown node whose text here starts with what was
		/// typed.
		/// </summary>
		public bool IncrementalSearchEnabled { get; set; }

		public StringTrimming Trimming { get; set; }

		internal string GetLabel(TreeNodeAdv node)
		{
			return Convert.ToString(GetValue(node));
		}

		internal override int MeasureWidth(TreeNodeAdv node, Graphics g, Font font)
		{
			return (int)Math.Ceiling(g.MeasureString(GetLabel(node), font).Width) + 2;
		}

		internal override void Draw(TreeNodeAdv node, Graphics g, Rectangle bounds, Font font, Color textColor)
		{
			using (StringFormat format = new StringFormat(StringFormatFlags.NoWrap))
			using (Brush brush = new SolidBrush(textColor))
			{
				format.Trimming = Trimming;
				format.LineAlignment = StringAlignment.Center;
				g.DrawString(GetLabel(node), font, brush, bounds, format);
			}
		}

		internal override bool MouseDown(TreeViewAdv tree, TreeNodeAdv node, Rectangle bounds, bool wasOnlySelected)
		{
			if (!EditEnabled || !(EditOnClick || wasOnlySelected) || !CanWrite(node))
				return false;
			Control editor = CreateEditor(node);
			editor.Font = tree.Font;
			editor.Bounds = bounds;
			bool done = false;
			Action<bool> end = commit =>
			{
				if (done)
					return;
				done = true;
				if (commit)
					SetValue(node, EditorValue(editor));
				// Removed after the editor's own event has returned.
				tree.BeginInvoke((Action)(() =>
				{
					tree.Controls.Remove(editor);
					editor.Dispose();
					tree.Invalidate();
				}));
			};
			editor.Leave += (s, e) => end(CommitOnLeave);
			editor.KeyDown += (s, e) =>
			{
				if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Escape)
				{
					end(e.KeyCode == Keys.Enter);
					tree.Focus();
				}
			};
			AttachCommit(editor, () => end(true));
			tree.Controls.Add(editor);
			editor.Focus();
			ShowEditor(editor);
			return true;
		}

		protected abstract Control CreateEditor(TreeNodeAdv node);

		protected abstract object EditorValue(Control editor);

		protected virtual bool CommitOnLeave
		{
			get { return true; }
		}

		/// <summary>
		/// Hooks any event of the editor that ends an edit by itself.
		/// </summary>
		protected virtual void AttachCommit(Control editor, Action commit)
		{
		}

		protected virtual void ShowEditor(Control editor)
		{
		}
	}
}
