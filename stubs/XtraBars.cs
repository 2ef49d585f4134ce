// Stand-in for DevExpress.XtraBars: the ribbon form, a ribbon and its button, built on WinForms.
using System;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Ribbon
{
    public enum ShowPageHeadersMode { Default }

    public class RibbonForm : Form { }

    /// <summary>A tool strip that holds the bar items.</summary>
    public class RibbonControl : ToolStrip { }
}

namespace DevExpress.XtraBars
{
    public class ItemClickEventArgs : EventArgs { }

    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class BarButtonItem : ToolStripButton
    {
        public string Caption { get { return Text; } set { Text = value; } }

        public event ItemClickEventHandler ItemClick;

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            if (ItemClick != null) ItemClick(this, new ItemClickEventArgs());
        }
    }
}
