/*
 * Reserves a fixed 16-pixel width in each row and draws the bound value there, centred in the
 * row's height.
 */
using System.Drawing;

namespace CYDAFEN.Controls.Tree.NodeControls
{
	/// <summary>
	/// Draws the node's Image property at 16 by 16.
	/// </summary>
	public class NodeIcon : BindableControl
	{
		internal override int MeasureWidth(TreeNodeAdv node, Graphics g, Font font)
		{
			return 16;
		}

		internal override void Draw(TreeNodeAdv node, Graphics g, Rectangle bounds, Font font, Color textColor)
		{
			// A null or non-Image value leaves the space blank.
			Image image = GetValue(node) as Image;
			if (image != null)
				g.DrawImage(image, bounds.X, bounds.Y + (bounds.Height - 16) / 2, 16, 16);
		}
	}
}
