using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace AdvancedConfigEditor
{
    public delegate void ItemChangedEventHandler(int row, int col, string oldText, string newText);

    /// <summary>
    /// A details list with editable cells. A click on a button cell raises ItemChanged, and the host
    /// fills the cell with SetCellText; a combo cell opens a drop-down list whose choice is written into
    /// the cell, then ItemChanged is raised. Row -1 sets a cell up on every row; setting a cell up again
    /// replaces it.
    /// </summary>
    public class ListViewEx : ListView
    {
        private const int ButtonWidth = 18;

        // Key (row, col), row -1 for every row; value null for a button cell, else the combo's items.
        private readonly Dictionary<Point, string[]> cells = new Dictionary<Point, string[]>();
        private readonly ComboBox combo = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Visible = false };
        private int comboRow;
        private int comboCol;

        public event ItemChangedEventHandler ItemChanged;

        /// <summary>
        /// False: a double-click does not toggle an item's check box.
        /// </summary>
        public bool DoubleClickDoesCheck { get; set; }

        public ListViewEx()
        {
            OwnerDraw = true;
            combo.SelectionChangeCommitted += combo_Commit;
            combo.DropDownClosed += combo_Commit;
            combo.Leave += (s, e) => combo.Visible = false;
        }

        public ListViewEx(IContainer container) : this()
        {
            container.Add(this);
        }

        public void AddButtonCell(int row, int col)
        {
            AddCell(row, col, null);
        }

        public void AddComboBoxCell(int row, int col, string[] items)
        {
            AddCell(row, col, items);
        }

        private void AddCell(int row, int col, string[] items)
        {
            // Cells are set up after the rows are (re)filled, so an open editor belongs to old rows.
            combo.Visible = false;
            cells[new Point(row, col)] = items;
            Invalidate();
        }

        /// <summary>
        /// Sets a cell's text without raising ItemChanged.
        /// </summary>
        public void SetCellText(int row, int col, string text)
        {
            Items[row].SubItems[col].Text = text;

            if (combo.Visible && row == comboRow && col == comboCol)
                combo.SelectedItem = text;
        }

        private bool TryGetCell(int row, int col, out string[] items)
        {
            return cells.TryGetValue(new Point(row, col), out items) || cells.TryGetValue(new Point(-1, col), out items);
        }

        private Rectangle CellBounds(ListViewItem item, int col)
        {
            Rectangle bounds = item.SubItems[col].Bounds;
            // The first sub-item's bounds span the whole row.
            bounds.Width = Columns[col].Width;
            return bounds;
        }

        /// <summary>
        /// The combo sits on the list's parent, above the list (Mono draws the rows over a child).
        /// </summary>
        private Rectangle ComboBounds(Rectangle cell)
        {
            return Parent.RectangleToClient(RectangleToScreen(cell));
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);

            ListViewHitTestInfo hit = HitTest(e.Location);
            if (hit.Item == null || hit.SubItem == null)
                return;

            int row = hit.Item.Index;
            int col = hit.Item.SubItems.IndexOf(hit.SubItem);
            string[] items;

            if (!TryGetCell(row, col, out items))
                return;

            if (items == null)
            {
                if (ItemChanged != null)
                    ItemChanged(row, col, hit.SubItem.Text, hit.SubItem.Text);
                return;
            }

            comboRow = row;
            comboCol = col;
            combo.Items.Clear();
            combo.Items.AddRange(items);
            combo.SelectedItem = hit.SubItem.Text;
            Parent.Controls.Add(combo);
            combo.Bounds = ComboBounds(CellBounds(hit.Item, col));
            combo.Visible = true;
            combo.BringToFront();
            combo.Focus();
            combo.DroppedDown = true;
        }

        /// <summary>
        /// Writes the combo's choice into its cell and closes it. Mono commits a keyboard choice only
        /// when the drop-down closes, so both events come here.
        /// </summary>
        private void combo_Commit(object sender, System.EventArgs e)
        {
            if (!combo.Visible || combo.SelectedItem == null)
                return;

            string oldText = Items[comboRow].SubItems[comboCol].Text;
            string newText = (string)combo.SelectedItem;

            combo.Visible = false;
            SetCellText(comboRow, comboCol, newText);

            if (ItemChanged != null)
                ItemChanged(comboRow, comboCol, oldText, newText);
        }

        protected override void OnColumnWidthChanging(ColumnWidthChangingEventArgs e)
        {
            combo.Visible = false;
            base.OnColumnWidthChanging(e);
        }

        protected override void OnDrawColumnHeader(DrawListViewColumnHeaderEventArgs e)
        {
            e.DrawDefault = true;
        }

        protected override void OnDrawSubItem(DrawListViewSubItemEventArgs e)
        {
            string[] items;

            if (!TryGetCell(e.ItemIndex, e.ColumnIndex, out items))
            {
                e.DrawDefault = true;
                return;
            }

            Rectangle bounds = CellBounds(e.Item, e.ColumnIndex);

            // A scroll moves the cell away from its open editor.
            if (combo.Visible && e.ItemIndex == comboRow && e.ColumnIndex == comboCol && ComboBounds(bounds).Location != combo.Location)
                combo.Visible = false;

            bool selected = e.Item.Selected && (FullRowSelect || e.ColumnIndex == 0);
            bool highlight = selected && Focused;
            using (var brush = new SolidBrush(highlight ? SystemColors.Highlight : selected ? SystemColors.Control : e.SubItem.BackColor))
                e.Graphics.FillRectangle(brush, bounds);

            var button = new Rectangle(bounds.Right - ButtonWidth, bounds.Top, ButtonWidth, bounds.Height);
            if (items == null)
            {
                ControlPaint.DrawButton(e.Graphics, button, ButtonState.Normal);
                TextRenderer.DrawText(e.Graphics, "...", Font, button, SystemColors.ControlText);
            }
            else
            {
                ControlPaint.DrawComboButton(e.Graphics, button, ButtonState.Normal);
            }

            bounds.Width -= ButtonWidth;
            TextRenderer.DrawText(e.Graphics, e.SubItem.Text, Font, bounds, highlight ? SystemColors.HighlightText : e.SubItem.ForeColor,
                TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }
    }
}
