// Stand-in for DevExpress.XtraGrid: a grid control built on WinForms' DataGridView, and a view
// that tracks the focused row of its data source.
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid
{
    public class GridControl : DataGridView
    {
        public GridControl()
        {
            ReadOnly = true;
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            MultiSelect = false;
        }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public class FocusedRowChangedEventArgs : EventArgs { }

    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);
}

namespace DevExpress.XtraGrid.Views.Grid
{
    /// <summary>
    /// Follows the grid's current row, and focuses the first row again whenever the grid gets a
    /// new data source.
    /// </summary>
    public class GridView : Component
    {
        GridControl grid;
        int focusedRowHandle = -1;

        public GridControl GridControl
        {
            get { return grid; }
            set
            {
                grid = value;
                grid.CurrentCellChanged += (s, e) => { if (grid.CurrentCellAddress.Y >= 0) FocusedRowHandle = grid.CurrentCellAddress.Y; };
                grid.DataSourceChanged += (s, e) => { focusedRowHandle = -1; FocusedRowHandle = RowCount > 0 ? 0 : -1; };
            }
        }

        IList Rows { get { return ListBindingHelper.GetList(grid.DataSource) as IList; } }

        int RowCount { get { return Rows == null ? 0 : Rows.Count; } }

        public int FocusedRowHandle
        {
            get { return focusedRowHandle; }
            set
            {
                if (value == focusedRowHandle) return;
                focusedRowHandle = value;
                if (FocusedRowChanged != null) FocusedRowChanged(this, new FocusedRowChangedEventArgs());
            }
        }

        public object GetFocusedRow()
        {
            return focusedRowHandle >= 0 && focusedRowHandle < RowCount ? Rows[focusedRowHandle] : null;
        }

        public event FocusedRowChangedEventHandler FocusedRowChanged;
    }
}
