/*
 * Exercises TreeViewAdv through a subclass that calls its protected mouse, key and drag handlers
 * directly, so no real input is needed. Floors builds a two-level model of floors and zones. Tree
 * attaches node controls that bind to node properties by DataPropertyName. The tests check that
 * model changes show as rows, how range selection behaves in each selection mode, that a check box
 * writes its property back, and that a drag carries the selected nodes to another tree.
 */
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using CYDAFEN.Controls.Tree;
using CYDAFEN.Controls.Tree.NodeControls;
using Xunit;

namespace CYDAFEN.Tests.Tree
{
	public class TreeViewAdvTests
	{
		/// <summary>
		/// Area and Selected exist only to be bound: Area by a text box column, Selected by a check
		/// box.
		/// </summary>
		private class ZoneNode : Node
		{
			public ZoneNode(string name, double area)
			{
				Text = name;
				Area = area;
			}

			public double Area { get; set; }
			public bool Selected { get; set; }
		}

		/// <summary>
		/// Raises the mouse and key events a user would.
		/// </summary>
		private class TestTree : TreeViewAdv
		{
			/// <summary>
			/// The point is the vertical middle of the given row, below the header. For example,
			/// row 2 sits at HeaderHeight + 2.5 × RowHeight.
			/// </summary>
			public Point RowPoint(int row, int x = 60)
			{
				return new Point(x, HeaderHeight + row * RowHeight + RowHeight / 2);
			}

			public void Press(Point p)
			{
				OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
			}

			public void Release(Point p)
			{
				OnMouseUp(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
			}

			public void MoveWithButton(Point p)
			{
				// The move carries the left button held with a click count of 0, which is how a
				// drag is started after Press.
				OnMouseMove(new MouseEventArgs(MouseButtons.Left, 0, p.X, p.Y, 0));
			}

			public void Key(Keys keys)
			{
				OnKeyDown(new KeyEventArgs(keys));
			}

			public void Drop(IDataObject data)
			{
				OnDragDrop(new DragEventArgs(data, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move));
			}
		}

		/// <summary>
		/// The floors are handed out so tests can add to or move between them after the tree is
		/// built.
		/// </summary>
		private static TreeModel Floors(out Node floor1, out Node floor2)
		{
			var model = new TreeModel();
			floor1 = new Node { Text = "Floor 1" };
			floor1.Nodes.Add(new ZoneNode("Office", 40));
			floor1.Nodes.Add(new ZoneNode("Store", 12.5));
			floor2 = new Node { Text = "Floor 2" };
			floor2.Nodes.Add(new ZoneNode("Hall", 60));
			model.Nodes.Add(floor1);
			model.Nodes.Add(floor2);
			return model;
		}

		private static TestTree Tree(TreeModel model, params NodeControl[] controls)
		{
			// The 300 × 300 size leaves room for every row of the sample model.
			var tree = new TestTree { Size = new Size(300, 300), Model = model };
			foreach (NodeControl c in controls)
				tree.NodeControls.Add(c);
			return tree;
		}

		[Fact]
		public void ShowsNestedModelInColumnsBoundByPropertyName()
		{
			Node floor1, floor2;
			TreeModel model = Floors(out floor1, out floor2);
			var name = new TreeColumn { Header = "Zone", Width = 150 };
			var area = new TreeColumn { Header = "Area", Width = 80 };
			var nameBox = new NodeTextBox { DataPropertyName = "Text", ParentColumn = name };
			var areaBox = new NodeTextBox { DataPropertyName = "Area", ParentColumn = area };
			TestTree tree = Tree(model, nameBox, areaBox);
			tree.Columns.Add(name);
			tree.Columns.Add(area);
			tree.UseColumns = true;

			// AllNodes lists collapsed children too, depth first. Floors are at level 1, below the
			// hidden root.
			Assert.Equal(new[] { "Floor 1", "Office", "Store", "Floor 2", "Hall" }, tree.AllNodes.Select(n => ((Node)n.Tag).Text));
			Assert.Equal(new[] { 1, 2, 2, 1, 2 }, tree.AllNodes.Select(n => n.Level));
			// While collapsed, only the two floors take rows, so row 1 is Floor 2 and row 2 is
			// empty.
			Assert.Same(floor2, tree.GetNodeAt(tree.RowPoint(1)).Tag);
			Assert.Null(tree.GetNodeAt(tree.RowPoint(2)));

			tree.ExpandAll();
			TreeNodeAdv store = tree.GetNodeAt(tree.RowPoint(2));
			Assert.Equal("Store", nameBox.GetLabel(store));
			// The label uses the double's own ToString, which depends on culture, so the expected
			// text is built the same way.
			Assert.Equal(12.5.ToString(), areaBox.GetLabel(store));
			Assert.Same(floor1, store.Parent.Tag);

			// Changes to the model show: a new zone gets a row; a zone added elsewhere leaves its
			// old parent.
			floor2.Nodes.Add(new ZoneNode("Plant", 8));
			// After ExpandAll, the rows are Floor 1, Office, Store, Floor 2, Hall, so the new zone
			// takes row 5.
			Assert.Equal("Plant", nameBox.GetLabel(tree.GetNodeAt(tree.RowPoint(5))));
			// Adding an existing node under another parent moves it, and the tree follows.
			floor2.Nodes.Add((Node)store.Tag);
			Assert.Equal(new[] { "Floor 1", "Office", "Floor 2", "Hall", "Plant", "Store" }, tree.AllNodes.Select(n => ((Node)n.Tag).Text));
			Assert.Equal(floor2, ((Node)store.Tag).Parent);

			// No assertion follows; painting with columns must simply not throw.
			using (var bitmap = new Bitmap(300, 300))
				tree.DrawToBitmap(bitmap, new Rectangle(0, 0, 300, 300));
		}

		[Fact]
		public void ShiftSelectsRangeAndMultiSameParentKeepsOneParent()
		{
			Node floor1, floor2;
			TestTree tree = Tree(Floors(out floor1, out floor2), new NodeTextBox { DataPropertyName = "Text" });
			tree.SelectionMode = TreeSelectionMode.Multi;
			tree.ExpandAll();

			// Clicking Office and pressing Shift+Down twice crosses into Floor 2 while in Multi
			// mode.
			tree.Press(tree.RowPoint(1));
			tree.Release(tree.RowPoint(1));
			tree.Key(Keys.Down | Keys.Shift);
			tree.Key(Keys.Down | Keys.Shift);
			Assert.Equal(new[] { "Office", "Store", "Floor 2" }, tree.SelectedNodes.Select(n => ((Node)n.Tag).Text));

			tree.SelectionMode = TreeSelectionMode.MultiSameParent;
			// In MultiSameParent mode, a further Shift+Down keeps only the nodes sharing Office's
			// parent.
			tree.Key(Keys.Down | Keys.Shift);
			Assert.Equal(new[] { "Office", "Store" }, tree.SelectedNodes.Select(n => ((Node)n.Tag).Text));

			// A plain click on a selected node leaves it selected alone once released.
			tree.Press(tree.RowPoint(2));
			// On press, both selected nodes stay selected; the release then narrows the selection
			// to Store.
			Assert.Equal(2, tree.SelectedNodes.Count);
			tree.Release(tree.RowPoint(2));
			Assert.Equal("Store", ((Node)tree.SelectedNode.Tag).Text);
		}

		[Fact]
		public void CheckBoxClickWritesPropertyBack()
		{
			Node floor1, floor2;
			var check = new NodeCheckBox { DataPropertyName = "Selected" };
			TestTree tree = Tree(Floors(out floor1, out floor2), check, new NodeTextBox { DataPropertyName = "Text" });
			tree.ExpandAll();
			var office = (ZoneNode)floor1.Nodes[0];

			// Level 2: the check box starts after two indents.
			tree.Press(tree.RowPoint(1, 2 * 19 + 5));
			Assert.True(office.Selected);
			Assert.Null(tree.SelectedNode);
			tree.Press(tree.RowPoint(1, 2 * 19 + 5));
			Assert.False(office.Selected);
		}

		[Fact]
		public void DraggedSelectionReachesDropHandlerOfOtherTree()
		{
			Node floor1, floor2;
			TestTree source = Tree(Floors(out floor1, out floor2), new NodeTextBox { DataPropertyName = "Text" });
			source.SelectionMode = TreeSelectionMode.Multi;
			source.ExpandAll();
			var reportModel = new TreeModel();
			TestTree target = Tree(reportModel, new NodeTextBox { DataPropertyName = "Text" });

			DataObject dragged = null;
			// The drop handler reads e.Data as TreeNodeAdv[], so the item raised by ItemDrag is
			// the array of selected nodes.
			source.ItemDrag += (s, e) => dragged = new DataObject(e.Item);
			target.DragDrop += (s, e) =>
			{
				foreach (TreeNodeAdv n in (TreeNodeAdv[])e.Data.GetData(typeof(TreeNodeAdv[])))
					reportModel.Nodes.Add((Node)n.Tag);
			};

			source.Press(source.RowPoint(1));
			source.Release(source.RowPoint(1));
			source.Key(Keys.Down | Keys.Shift);
			// Pressing on Store, already selected, and moving with the button held to row 4 raises
			// ItemDrag.
			source.Press(source.RowPoint(2));
			source.MoveWithButton(source.RowPoint(4));
			Assert.NotNull(dragged);
			// The drop adds the same Node objects to reportModel, which removes them from Floor 1.
			// That is why the source loses them and its selection empties.
			target.Drop(dragged);

			Assert.Equal(new[] { "Office", "Store" }, target.AllNodes.Select(n => ((Node)n.Tag).Text));
			Assert.Equal(new[] { "Floor 1", "Floor 2", "Hall" }, source.AllNodes.Select(n => ((Node)n.Tag).Text));
			Assert.Empty(source.SelectedNodes);
		}
	}
}
