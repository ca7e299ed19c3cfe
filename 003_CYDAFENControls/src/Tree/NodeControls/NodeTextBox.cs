/*
 * Edits in a plain text box that starts with the shown label and writes its text back as a string.
 */
using System.Windows.Forms;

namespace CYDAFEN.Controls.Tree.NodeControls
{
	public class NodeTextBox : BaseTextControl
	{
		protected override Control CreateEditor(TreeNodeAdv node)
		{
			return new TextBox { Text = GetLabel(node) };
		}

		protected override object EditorValue(Control editor)
		{
			return editor.Text;
		}
	}
}
