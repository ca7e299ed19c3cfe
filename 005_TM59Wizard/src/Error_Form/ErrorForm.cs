/*
 * Fills a details-view list once, in the constructor, from the given issues; the form keeps no
 * other state and has no buttons.
 */
using System.Collections.Generic;
using System.Windows.Forms;

namespace TM59Wizard.Error_Form
{
    /// <summary>
    /// Lists the issues found in a paste, one row each with its grade, zone, column and message.
    /// </summary>
    public class ErrorForm : Form
    {
        private ListView lvwErrors;

        public ErrorForm(List<ErrorNodes> errors)
        {
            InitializeComponent();

            foreach (ErrorNodes error in errors)
            {
                // The four values follow the column order set in InitializeComponent.
                lvwErrors.Items.Add(new ListViewItem(new[] { error.IssueType.ToString(), error.Zone, error.Column, error.Message }));
            }
        }

        private void InitializeComponent()
        {
            this.lvwErrors = new ListView();
            this.SuspendLayout();
            // 
            // lvwErrors
            // 
            this.lvwErrors.Dock = DockStyle.Fill;
            this.lvwErrors.FullRowSelect = true;
            this.lvwErrors.Name = "lvwErrors";
            this.lvwErrors.View = View.Details;
            this.lvwErrors.Columns.Add("Type", 90);
            this.lvwErrors.Columns.Add("Zone", 160);
            this.lvwErrors.Columns.Add("Column", 160);
            this.lvwErrors.Columns.Add("Message", 400);
            // 
            // ErrorForm
            // 
            this.ClientSize = new System.Drawing.Size(830, 300);
            this.Controls.Add(this.lvwErrors);
            this.Name = "ErrorForm";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Errors";
            this.ResumeLayout(false);
        }
    }
}
