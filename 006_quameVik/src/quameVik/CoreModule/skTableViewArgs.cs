/*
 * Carries event data for a table view as an EventArgs subclass: selection, a cell and its button,
 * a column, a group frame, and drag-and-drop details. Each constructor fills only the members one
 * kind of event needs, and the rest keep their defaults (null, zero or an empty Rectangle), so a
 * handler should read only what its event sets. Every member is publicly settable, so a receiver
 * can also write results back, such as DragDropResult.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    public class skTableViewArgs : EventArgs
    {
        private int[] selectedRowIndexs;
        private skTableCell cell;
        private skCellButton button;
        private int columnIndex;
        private int groupIndex;
        private Rectangle frameInParent;
        private DataGridViewColumn column;
        public Rectangle CellFrameInWindow;
        /// <summary>
        /// Starts at -1 rather than 0, so an unset drop row stays distinct from row index 0.
        /// </summary>
        public int DropRowIndex = -1;
        public List<string> DropItems;
        public Point DragPointAtScreen;
        public List<skTableRow> DragRows;
        public List<string> DragItems;
        public string DragDestinationPath;
        public bool DragDropResult;
        public int[] SelectedRowIndexs {
            get {
                return selectedRowIndexs;
            }
            set {
                selectedRowIndexs = value;
            }
        }
        public skTableCell Cell {
            get {
                return cell;
            }
            set {
                cell = value;
            }
        }
        public skCellButton Button {
            get {
                return button;
            }
            set {
                button = value;
            }
        }
        public int ColumnIndex {
            get {
                return columnIndex;
            }
            set {
                columnIndex = value;
            }
        }
        public int GroupIndex {
            get {
                return groupIndex;
            }
            set {
                groupIndex = value;
            }
        }
        public Rectangle FrameInParent {
            get {
                return frameInParent;
            }
            set {
                frameInParent = value;
            }
        }
        public DataGridViewColumn Column {
            get {
                return column;
            }
            set {
                column = value;
            }
        }
        public skTableViewArgs() {
        }
        /// <summary>
        /// Used for group-level events, so Cell, Column and SelectedRowIndexs stay null here.
        /// </summary>
        public skTableViewArgs(int groupIndex, Rectangle rectInParent) {
            GroupIndex = groupIndex;
            FrameInParent = rectInParent;
        }
        public skTableViewArgs(skTableCell cellData) {
            Cell = cellData;
        }
        /// <summary>
        /// Unlike FrameInParent, this frame goes into the public CellFrameInWindow field and holds
        /// the cell's position in window coordinates.
        /// </summary>
        public skTableViewArgs(skTableCell cellData, Rectangle cellFrameInWindow) {
            Cell = cellData;
            CellFrameInWindow = cellFrameInWindow;
        }
        public skTableViewArgs(int[] selectedRowIndexs) {
            SelectedRowIndexs = selectedRowIndexs;
        }
        /// <summary>
        /// ColumnIndex is passed separately and is not read from the column.
        /// </summary>
        public skTableViewArgs(DataGridViewColumn column, int columnIndex) {
            Column = column;
            ColumnIndex = columnIndex;
        }
    }
}
