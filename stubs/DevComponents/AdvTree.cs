// Stand-in for DevComponents AdvTree (part of the commercial DotNetBar suite): a tree whose nodes carry
// cells (columns). Here a TreeView whose node text shows the node's cells side by side.
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar;

namespace DevComponents.AdvTree
{
    public enum eNodeExpandVisibility { Auto, Visible, Hidden }

    public class AdvTree : TreeView
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
    }

    /// <summary>One cell (column value) of a node.</summary>
    public class Cell
    {
        public Cell() { }
        public Cell(string text) { Text = text; }
        public string Text { get; set; }
    }

    /// <summary>The cells of a node; the first is the node's own text.</summary>
    public class CellCollection : Collection<Cell>
    {
        private readonly Node _owner;
        internal CellCollection(Node owner) { _owner = owner; }
        protected override void InsertItem(int index, Cell item) { base.InsertItem(index, item); _owner.ShowCells(); }
        protected override void SetItem(int index, Cell item) { base.SetItem(index, item); _owner.ShowCells(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); _owner.ShowCells(); }
    }

    public class Node : TreeNode
    {
        public Node() : this("") { }
        public Node(string text)
        {
            Cells = new CellCollection(this);
            Cells.Add(new Cell(text));
        }
        public CellCollection Cells { get; }
        public eNodeExpandVisibility ExpandVisibility { get; set; }

        internal void ShowCells()
        {
            Text = string.Join("    ", Cells.Where(c => !string.IsNullOrEmpty(c.Text)).Select(c => c.Text));
        }
    }
}
