using System.ComponentModel;
using System.Drawing;
using System.Reflection;

namespace CYDAFEN.Controls.Tree.NodeControls
{
	/// <summary>
	/// Draws one part of each row of a TreeViewAdv, in its ParentColumn when the tree uses
	/// columns.
	/// </summary>
	public abstract class NodeControl : Component
	{
		public TreeColumn ParentColumn { get; set; }

		public int LeftMargin { get; set; }

		internal abstract int MeasureWidth(TreeNodeAdv node, Graphics g, Font font);

		internal abstract void Draw(TreeNodeAdv node, Graphics g, Rectangle bounds, Font font, Color textColor);

		/// <summary>
		/// A left click on this control's part of a row. Returns true where the click was used
		/// here, so the tree leaves its selection as it is.
		/// </summary>
		internal virtual bool MouseDown(TreeViewAdv tree, TreeNodeAdv node, Rectangle bounds, bool wasOnlySelected)
		{
			return false;
		}
	}

	/// <summary>
	/// A node control showing the model node's property (or public field) named DataPropertyName.
	/// </summary>
	public abstract class BindableControl : NodeControl
	{
		public string DataPropertyName { get; set; }

		internal object GetValue(TreeNodeAdv node)
		{
			PropertyInfo p;
			FieldInfo f;
			Find(node.Tag, out p, out f);
			if (p != null)
				return p.GetValue(node.Tag, null);
			return f == null ? null : f.GetValue(node.Tag);
		}

		internal void SetValue(TreeNodeAdv node, object value)
		{
			PropertyInfo p;
			FieldInfo f;
			Find(node.Tag, out p, out f);
			if (p != null)
				p.SetValue(node.Tag, value, null);
			else if (f != null)
				f.SetValue(node.Tag, value);
		}

		internal bool CanWrite(TreeNodeAdv node)
		{
			PropertyInfo p;
			FieldInfo f;
			Find(node.Tag, out p, out f);
			return p != null ? p.CanWrite : f != null && !f.IsInitOnly;
		}

		private void Find(object item, out PropertyInfo p, out FieldInfo f)
		{
			p = null;
			f = null;
			if (item == null || string.IsNullOrEmpty(DataPropertyName))
				return;
			p = item.GetType().GetProperty(DataPropertyName, BindingFlags.Public | BindingFlags.Instance);
			if (p == null)
				f = item.GetType().GetField(DataPropertyName, BindingFlags.Public | BindingFlags.Instance);
		}
	}
}
