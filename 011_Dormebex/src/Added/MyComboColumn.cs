// Combo-box column of the load-case table (NemAll_FemPlatte_Last_Form, column "Einwirkungsgruppe"):
// the cell holds the value member of a row of the given table and shows its display member.
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace Dormebex.NemAll_FemPlatte
{
    public class MyComboColumn : DataGridColumnStyle
    {
        private readonly ComboBox m_combo = new ComboBox();
        private readonly DataTable m_table;
        private readonly string m_displayMember;
        private readonly string m_valueMember;
        private bool m_editing;

        /// <param name="dropDownList">true: only the table's entries can be chosen</param>
        public MyComboColumn(DataTable table, string displayMember, string valueMember, bool dropDownList)
        {
            m_table = table;
            m_displayMember = displayMember;
            m_valueMember = valueMember;
            m_combo.DropDownStyle = dropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
            m_combo.DataSource = table;
            m_combo.DisplayMember = displayMember;
            m_combo.ValueMember = valueMember;
            m_combo.Visible = false;
            m_combo.SelectionChangeCommitted += (s, e) => { m_editing = true; ColumnStartedEditing(m_combo); };
        }

        /// <summary>The display text of a value, or the value itself when no row holds it.</summary>
        public string GetText(object value)
        {
            foreach (DataRow row in m_table.Rows)
                if (Equals(row[m_valueMember], value))
                    return Convert.ToString(row[m_displayMember]);
            return value == null || value == DBNull.Value ? "" : value.ToString();
        }

        protected override void SetDataGridInColumn(DataGrid value)
        {
            base.SetDataGridInColumn(value);
            if (m_combo.Parent != null)
                m_combo.Parent.Controls.Remove(m_combo);
            if (value != null)
                value.Controls.Add(m_combo);
        }

        protected override void Abort(int rowNum)
        {
            m_editing = false;
            m_combo.Visible = false;
            Invalidate();
        }

        protected override bool Commit(CurrencyManager dataSource, int rowNum)
        {
            if (m_editing && m_combo.SelectedValue != null)
                SetColumnValueAtRow(dataSource, rowNum, m_combo.SelectedValue);
            m_editing = false;
            m_combo.Visible = false;
            Invalidate();
            return true;
        }

        protected override void Edit(CurrencyManager source, int rowNum, Rectangle bounds, bool readOnly, string displayText, bool cellIsVisible)
        {
            if (readOnly || ReadOnly || !cellIsVisible || bounds.Width <= 0)
                return;
            object value = GetColumnValueAtRow(source, rowNum);
            m_combo.Bounds = bounds;
            if (value != null && value != DBNull.Value)
                m_combo.SelectedValue = value;
            m_combo.Visible = true;
            m_combo.BringToFront();
            m_combo.Focus();
        }

        protected override Size GetPreferredSize(Graphics g, object value)
        {
            Size size = TextRenderer.MeasureText(GetText(value), DataGridTableStyle.DataGrid.Font);
            return new Size(size.Width + 20, m_combo.PreferredHeight);
        }

        protected override int GetMinimumHeight()
        {
            return m_combo.PreferredHeight;
        }

        protected override int GetPreferredHeight(Graphics g, object value)
        {
            return m_combo.PreferredHeight;
        }

        protected override void Paint(Graphics g, Rectangle bounds, CurrencyManager source, int rowNum)
        {
            Paint(g, bounds, source, rowNum, false);
        }

        protected override void Paint(Graphics g, Rectangle bounds, CurrencyManager source, int rowNum, bool alignToRight)
        {
            Paint(g, bounds, source, rowNum, Brushes.White, Brushes.Black, alignToRight);
        }

        protected override void Paint(Graphics g, Rectangle bounds, CurrencyManager source, int rowNum, Brush backBrush, Brush foreBrush, bool alignToRight)
        {
            g.FillRectangle(backBrush, bounds);
            string text = GetText(GetColumnValueAtRow(source, rowNum));
            using (StringFormat format = new StringFormat { LineAlignment = StringAlignment.Center, Trimming = StringTrimming.EllipsisCharacter })
                g.DrawString(text, DataGridTableStyle.DataGrid.Font, foreBrush, bounds, format);
        }
    }
}
