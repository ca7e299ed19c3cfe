using System;
using System.Collections.ObjectModel;

namespace CYDAFEN.Controls.Tree
{
	/// <summary>
	/// The nodes a TreeViewAdv shows. Its top-level nodes are the children of a hidden root node,
	/// so a top-level node's Parent is that root.
	/// </summary>
	public class TreeModel
	{
		private readonly Node root = new Node();

		public TreeModel()
		{
			root.model = this;
		}

		public Collection<Node> Nodes
		{
			get { return root.Nodes; }
		}

		internal Node Root
		{
			get { return root; }
		}

		/// <summary>
		/// Raised on any change to a node of this model.
		/// </summary>
		internal event EventHandler Changed;

		internal void OnChanged()
		{
			Changed?.Invoke(this, EventArgs.Empty);
		}
	}
}
