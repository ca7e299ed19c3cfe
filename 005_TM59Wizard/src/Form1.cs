/*
 * Minimal Windows Forms window holding a single WizardForm control at the top-left; the
 * constructor only runs layout setup, and Dispose releases the components container when
 * disposing.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using CYDAFEN.Controls.Wizard;

namespace TM59Wizard
{
    public class Form1 : Form
    {
        private WizardForm wizardForm1;

        private IContainer components = null;

        public Form1()
        {
            InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            if ((disposing && (components != null)))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            wizardForm1 = new WizardForm();
            SuspendLayout();
            // 
            // WizardForm
            // 
            wizardForm1.Location = new System.Drawing.Point(0, 0);
            wizardForm1.Name = "WizardForm";
            wizardForm1.PageIndex = 0;
            wizardForm1.Size = new System.Drawing.Size(496, 372);
            wizardForm1.TabIndex = 0;
            // 
            // Form1
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(11F, 24F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(1014, 968);
            Name = "Form1";
            Text = "Form1";
            ResumeLayout(false);
        }
    }
}
