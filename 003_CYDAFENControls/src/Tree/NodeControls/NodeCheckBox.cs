using System.Drawing;
using System.Windows.Forms;

namespace CYDAFEN.Controls.Tree.NodeControls
{
	/// <summary>
	/// Draws the node's Boolean property as a check box; a click on it writes the opposite value
	/// back.
	/// </summary>
	public class NodeCheckBox : BindableControl
	{
		private const int Size = 13;

		internal override int MeasureWidth(TreeNodeAdv node, Graphics g, Font font)
		{
			return Size;
		}

		internal override void Draw(TreeNodeAdv node, Graphics g, Rectangle bounds, Font font, Color textColor)
		{
			ControlPaint.DrawCheckBox(g, new Rectangle(bounds.X, bounds.Y + (bounds.Height - Size) / 2, Size, Size),
				true.Equals(GetValue(node)) ? ButtonState.Checked : ButtonState.Normal);
		}

		internal override bool MouseDown(TreeViewAdv tree, TreeNodeAdv node, Rectangle bounds, bool wasOnlySelected)
		{
			SetValue(node, !true.Equals(GetValue(node)));
			tree.Invalidate();
			return true;
		}
	}
}
