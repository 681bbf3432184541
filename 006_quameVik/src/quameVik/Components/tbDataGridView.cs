using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Newtonsoft.Json;
using quameVik.CoreModule;

namespace quameVik.Components
{
    // The table of the script manager (BTPhone's frmScript): a DataGridView whose rows are built
    // cell by cell, with a button cell described by CellButtonArgs. Only what frmScript uses.

    public class tbDataGridViewEx : DataGridView
    {
        public event EventHandler<CellButtonEventArgs> CellButtonClick;

        /// <summary>
        /// A click on a button cell (one added by AddButton) raises CellButtonClick.
        /// </summary>
        protected override void OnCellClick(DataGridViewCellEventArgs e)
        {
            base.OnCellClick(e);
            if (e.RowIndex >= 0 && e.ColumnIndex >= 0 && Rows[e.RowIndex].Cells[e.ColumnIndex].Value is CellButtonArgs)
            {
                CellButtonClick?.Invoke(this, new CellButtonEventArgs());
            }
        }
    }

    public class tbDataGridViewRow : DataGridViewRow
    {
        public Color CellColor
        {
            get { return DefaultCellStyle.BackColor; }
            set { DefaultCellStyle.BackColor = value; }
        }

        public tbDataCell AddCheckBoxCell(string text)
        {
            return AddTextCell(text);
        }

        public tbDataCell AddTextCell(string text)
        {
            tbDataCell cell = new tbDataCell { Value = text };
            Cells.Add(cell);
            return cell;
        }

        public void AddImageCell(Image image)
        {
            Cells.Add(new DataGridViewImageCell { Value = image });
        }

        public void AddButton(CellButtonArgs args)
        {
            Cells.Add(new tbDataCell { Value = args });
        }
    }

    public class tbDataCell : DataGridViewTextBoxCell
    {
        private skStringAlignment mTextAlignment;

        public skStringAlignment TextAlignment
        {
            get { return mTextAlignment; }
            set
            {
                mTextAlignment = value;
                Style.Alignment = value == skStringAlignment.Center ? DataGridViewContentAlignment.MiddleCenter : value == skStringAlignment.Far ? DataGridViewContentAlignment.MiddleRight : DataGridViewContentAlignment.MiddleLeft;
            }
        }

        public Color FontColor
        {
            get { return Style.ForeColor; }
            set { Style.ForeColor = value; }
        }
    }

    public enum CellButtonItemState
    {
        Normal,
        Select
    }

    public enum CellButtonEventInfo
    {
        Support,
        Recommend
    }

    /// <summary>
    /// The state of each named item of a button cell.
    /// </summary>
    public class CellButtonStates : Dictionary<string, CellButtonItemState>
    {
    }

    /// <summary>
    /// What a button cell shows: the running/install/available flags with the menu JSON, the
    /// states of its items, or the states of its three buttons.
    /// </summary>
    public class CellButtonArgs
    {
        public bool IsRunning;
        public bool IsInstall;
        public bool IsAvaliable;
        public string MenuJson;
        public CellButtonStates States;

        public CellButtonArgs(bool isRunning, bool isInstall, bool isAvaliable, string menuJson)
        {
            IsRunning = isRunning;
            IsInstall = isInstall;
            IsAvaliable = isAvaliable;
            MenuJson = menuJson;
        }

        public CellButtonArgs(CellButtonStates states)
        {
            States = states;
        }

        public CellButtonArgs(CellButtonItemState first, CellButtonItemState second, CellButtonItemState third, string menuJson)
        {
            States = new CellButtonStates { { "0", first }, { "1", second }, { "2", third } };
            MenuJson = menuJson;
        }
    }

    public class CellButtonEventArgs : EventArgs
    {
    }

    public class BtnClickEventArgs : EventArgs
    {
    }

    /// <summary>
    /// A button cell's menu: its state, the extra info and the menu entries (as JSON).
    /// </summary>
    public class CellButtonMenuData
    {
        public CellButtonItemState State;
        public Dictionary<string, string> Ext;
        public Dictionary<CellButtonEventInfo, string> Menu;

        public CellButtonMenuData(CellButtonItemState state, Dictionary<string, string> ext, Dictionary<CellButtonEventInfo, string> menu)
        {
            State = state;
            Ext = ext;
            Menu = menu;
        }

        public string ToJson()
        {
            return JsonConvert.SerializeObject(this);
        }
    }
}
