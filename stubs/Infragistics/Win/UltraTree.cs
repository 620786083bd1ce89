// Stand-in: replaces the tree control of the outside library behind the namespace
// Infragistics.Win.UltraWinTree, as a plain WinForms TreeView. Written from the pivot grid part's
// calls only.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win.Touch;

namespace Infragistics.Win.UltraWinTree
{
	public enum SelectType { None, Single, SingleAutoDrag }

	public enum UltraTreeDisplayStyle { Standard, WindowsVista }

	/// <summary>Settings that apply to every node of a tree.</summary>
	public class UltraTreeOverride
	{
		public SelectType SelectionType { get; set; }
	}

	/// <summary>A tree whose nodes carry data in their Tag and can be dragged out.</summary>
	public class UltraTree : TreeView, ISupportInitialize
	{
		private readonly TreeNodesCollection nodes;
		private readonly Dictionary<Image, int> imageIndexes = new Dictionary<Image, int>();
		private readonly UltraTreeOverride treeOverride = new UltraTreeOverride();
		private UltraTreeDisplayStyle displayStyle;
		private AppearanceHolder appearanceHolder;

		public UltraTree()
		{
			this.HideSelection = false;
			this.nodes = new TreeNodesCollection(base.Nodes);
		}

		/// <summary>Raised when the user starts to drag the selection (SelectType.SingleAutoDrag).</summary>
		public event EventHandler SelectionDragStart;

		/// <summary>Raised on a touch press and hold; there is no touch input here.</summary>
		public event EventHandler<PressAndHoldGestureEventArgs> PressAndHoldGesture;

		public new TreeNodesCollection Nodes
		{
			get { return this.nodes; }
		}

		/// <summary>The selected nodes: the one selected node, or none.</summary>
		public IList<UltraTreeNode> SelectedNodes
		{
			get
			{
				List<UltraTreeNode> selected = new List<UltraTreeNode>();
				if (this.SelectedNode is UltraTreeNode)
					selected.Add((UltraTreeNode)this.SelectedNode);
				return selected.AsReadOnly();
			}
		}

		public UltraTreeOverride Override
		{
			get { return this.treeOverride; }
		}

		/// <summary>WindowsVista draws no lines between the nodes.</summary>
		public UltraTreeDisplayStyle DisplayStyle
		{
			get { return this.displayStyle; }
			set
			{
				this.displayStyle = value;
				this.ShowLines = value != UltraTreeDisplayStyle.WindowsVista;
			}
		}

		public AppearanceBase Appearance
		{
			get
			{
				if (this.appearanceHolder == null)
				{
					this.appearanceHolder = new AppearanceHolder();
					this.appearanceHolder.SubObjectPropChanged += this.OnAppearanceChanged;
				}
				return this.appearanceHolder.Appearance;
			}
		}

		void ISupportInitialize.BeginInit()
		{
			this.BeginUpdate();
		}

		void ISupportInitialize.EndInit()
		{
			this.EndUpdate();
		}

		protected override void OnItemDrag(ItemDragEventArgs e)
		{
			base.OnItemDrag(e);

			if (this.treeOverride.SelectionType == SelectType.SingleAutoDrag && e.Item is UltraTreeNode)
			{
				this.SelectedNode = (UltraTreeNode)e.Item;

				EventHandler handler = this.SelectionDragStart;
				if (handler != null)
					handler(this, EventArgs.Empty);
			}
		}

		/// <summary>The image list index of an image, added to the tree's image list on first use.</summary>
		internal int GetImageIndex(Image image)
		{
			int index;
			if (!this.imageIndexes.TryGetValue(image, out index))
			{
				if (this.ImageList == null)
					this.ImageList = new ImageList { ColorDepth = ColorDepth.Depth32Bit };

				index = this.ImageList.Images.Count;
				this.ImageList.Images.Add(image);
				this.imageIndexes[image] = index;
			}
			return index;
		}

		private void OnAppearanceChanged(PropChangeInfo propChange)
		{
			if (this.Appearance.ForeColor.IsEmpty)
				this.ResetForeColor();
			else
				this.ForeColor = this.Appearance.ForeColor;
		}
	}

	/// <summary>A node of an UltraTree.</summary>
	public class UltraTreeNode : TreeNode
	{
		private readonly TreeNodesCollection nodes;

		public UltraTreeNode(string key, string text)
			: base(text)
		{
			this.Name = key;
			this.nodes = new TreeNodesCollection(base.Nodes);
			this.LeftImages = new NodeImagesCollection(this);
		}

		public new TreeNodesCollection Nodes
		{
			get { return this.nodes; }
		}

		public bool Expanded
		{
			get { return this.IsExpanded; }
			set
			{
				if (value)
					this.Expand();
				else
					this.Collapse();
			}
		}

		/// <summary>The images left of the text; the tree shows the first.</summary>
		public NodeImagesCollection LeftImages { get; private set; }

		/// <summary>The element of the node: the tree and the node's bounds in it.</summary>
		public TreeNodeUIElement UIElement
		{
			get { return new TreeNodeUIElement(this); }
		}
	}

	public class TreeNodeUIElement : UIElement
	{
		public TreeNodeUIElement(UltraTreeNode node)
			: base(node.TreeView, node.Bounds)
		{
		}
	}

	public class NodeImagesCollection : List<Image>
	{
		private readonly UltraTreeNode node;

		internal NodeImagesCollection(UltraTreeNode node)
		{
			this.node = node;
		}

		public new void Add(Image image)
		{
			base.Add(image);

			UltraTree tree = this.node.TreeView as UltraTree;
			if (this.Count == 1 && tree != null)
				this.node.ImageIndex = this.node.SelectedImageIndex = tree.GetImageIndex(image);
		}
	}

	/// <summary>The child nodes of a tree or of a node.</summary>
	public class TreeNodesCollection : IEnumerable<UltraTreeNode>
	{
		private readonly TreeNodeCollection nodes;

		internal TreeNodesCollection(TreeNodeCollection nodes)
		{
			this.nodes = nodes;
		}

		public int Count
		{
			get { return this.nodes.Count; }
		}

		public UltraTreeNode this[int index]
		{
			get { return (UltraTreeNode)this.nodes[index]; }
		}

		public UltraTreeNode Add(string key, string text)
		{
			UltraTreeNode node = new UltraTreeNode(key, text);
			this.nodes.Add(node);
			return node;
		}

		public void Clear()
		{
			this.nodes.Clear();
		}

		public IEnumerator<UltraTreeNode> GetEnumerator()
		{
			foreach (TreeNode node in this.nodes)
				yield return (UltraTreeNode)node;
		}

		System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
		{
			return this.GetEnumerator();
		}
	}
}
