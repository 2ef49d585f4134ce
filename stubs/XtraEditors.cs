// Stand-in for DevExpress.XtraEditors: a message box and a memo editor, built on WinForms.
using System;
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    public static class XtraMessageBox
    {
        public static DialogResult Show(IWin32Window owner, string text, string caption)
        {
            return MessageBox.Show(owner, text, caption);
        }
    }

    /// <summary>A multi-line text box whose EditValue is its text.</summary>
    public class MemoEdit : TextBox
    {
        public MemoEdit()
        {
            Multiline = true;
            ScrollBars = ScrollBars.Both;
            WordWrap = false;
        }

        public object EditValue { get { return Text; } set { Text = Convert.ToString(value); } }
    }
}
