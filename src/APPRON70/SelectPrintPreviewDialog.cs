using System;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace APPRON70
{
    /// <summary>
    /// Print preview whose print button first lets the user pick the printer in a PrintDialog,
    /// then prints, and closes after printing when AutoClose is set.
    /// </summary>
    public class SelectPrintPreviewDialog : PrintPreviewDialog
    {
        public bool AutoClose { get; set; }

        private PrintController controller;

        public SelectPrintPreviewDialog()
        {
            // The print button is the toolbar's first: Mono's preview has a ToolBar whose print
            // button does nothing itself, .NET's a ToolStrip whose print button prints at once
            // and is replaced here.
            foreach (Control control in Controls)
            {
                if (control is ToolBar bar)
                {
                    bar.ButtonClick += (sender, e) => { if (bar.Buttons.IndexOf(e.Button) == 0) SelectPrint(); };
                }
                else if (control is ToolStrip strip)
                {
                    ToolStripItem print = strip.Items[0];
                    print.Visible = false;
                    strip.Items.Insert(0, new ToolStripButton(print.Text, print.Image, (sender, e) => SelectPrint()) { DisplayStyle = print.DisplayStyle, ToolTipText = print.ToolTipText });
                }
            }
        }

        // Mono's preview leaves its own controller on the document, where .NET puts the old one
        // back: printing, and the document after the dialog, use the one it had before.
        protected override void OnLoad(EventArgs e)
        {
            controller = Document.PrintController;
            base.OnLoad(e);
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            Document.PrintController = controller;
            base.OnFormClosed(e);
        }

        private void SelectPrint()
        {
            using (PrintDialog printDialog = new PrintDialog { Document = Document, UseEXDialog = true })
            {
                if (printDialog.ShowDialog(this) != DialogResult.OK) return;
            }
            // Form_Result's pages go on from its static cursor, which the preview has run to the
            // end.
            Form_Result.colIndex = 0;
            Document.PrintController = controller;
            Document.Print();
            if (AutoClose) Close();
        }
    }
}
