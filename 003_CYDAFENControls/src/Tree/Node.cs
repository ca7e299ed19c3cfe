using System.Collections.ObjectModel;
using System.Drawing;

namespace CYDAFEN.Controls.Tree
{
	/// <summary>
	/// A node of a TreeModel. Adding, removing or renaming a node tells the model, so the trees
	/// showing it redraw.
	/// </summary>
	public class Node
	{
		private readonly NodeCollection nodes;
		private string text;
		private Image image;

		/// <summary>
		/// Set on the hidden root node of a model only.
		/// </summary>
		internal TreeModel model;

		public Node()
		{
			nodes = new NodeCollection(this);
		}

		public Node Parent { get; private set; }

		public Collection<Node> Nodes
		{
			get { return nodes; }
		}

		public object Tag { get; set; }

		public virtual string Text
		{
			get { return text; }
			set { text = value; NotifyModel(); }
		}

		public Image Image
		{
			get { return image; }
			set { image = value; NotifyModel(); }
		}

		internal void NotifyModel()
		{
			Node n = this;
			while (n.Parent != null)
				n = n.Parent;
			if (n.model != null)
				n.model.OnChanged();
		}

		/// <summary>
		/// Keeps each node's Parent in step: a node added here leaves its former parent first.
		/// </summary>
		private class NodeCollection : Collection<Node>
		{
			private readonly Node owner;

			public NodeCollection(Node owner)
			{
				this.owner = owner;
			}

			protected override void InsertItem(int index, Node item)
			{
				if (item.Parent != null)
					item.Parent.nodes.Remove(item);
				base.InsertItem(index > Count ? Count : index, item);
				item.Parent = owner;
				owner.NotifyModel();
			}

			protected override void RemoveItem(int index)
			{
				this[index].Parent = null;
				base.RemoveItem(index);
				owner.NotifyModel();
			}

			protected override void ClearItems()
			{
				foreach (Node n in this)
					n.Parent = null;
				base.ClearItems();
				owner.NotifyModel();
			}
		}
	}
}
