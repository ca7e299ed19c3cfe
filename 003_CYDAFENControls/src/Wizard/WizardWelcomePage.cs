/*
 * Builds a coloured band docked to the left and a one-column table holding the title, description
 * and second description. OnTextsChanged copies the three texts into the labels and then lets the
 * base class refresh the wizard. ShowWelcomeLayout shows or hides both the band and the table
 * together.
 */
using System.Drawing;
using System.Windows.Forms;

namespace CYDAFEN.Controls.Wizard
{
	/// <summary>
	/// A page that fills the whole wizard (no header): a coloured band on the left and, beside it,
	/// the title in large type, the description and a second description.
	/// </summary>
	public class WizardWelcomePage : WizardPageBase
	{
		private readonly Label lblTitle = new Label();
		private readonly Label lblDescription = new Label();
		private readonly Label lblDescription2 = new Label();
		private readonly TableLayoutPanel layout = new TableLayoutPanel();
		private readonly Panel band = new Panel();
		private string description2;

		public WizardWelcomePage()
		{
			SuspendLayout();
			band.Dock = DockStyle.Left;
			band.Width = 164;
			band.BackColor = SystemColors.Highlight;
			lblTitle.Font = new Font(Font.FontFamily, 16F, FontStyle.Bold);
			foreach (Label label in new[] { lblTitle, lblDescription, lblDescription2 })
			{
				label.AutoSize = true;
				// A height of 0 leaves height unbounded, so each label wraps at 600 px and grows
				// downward.
				label.MaximumSize = new Size(600, 0);
				label.Margin = new Padding(0, 0, 0, 16);
			}
			layout.Dock = DockStyle.Fill;
			layout.Padding = new Padding(24);
			layout.ColumnCount = 1;
			layout.Controls.Add(lblTitle);
			layout.Controls.Add(lblDescription);
			layout.Controls.Add(lblDescription2);
			Controls.Add(layout);
			// The band is added after the filling table so that docking places the band on the
			// left first and the table takes the remaining space.
			Controls.Add(band);
			ResumeLayout(false);
		}

		public string Description2
		{
			get { return description2; }
			set { description2 = value; OnTextsChanged(); }
		}

		internal override bool ShowsHeader
		{
			get { return false; }
		}

		protected override void OnTextsChanged()
		{
			// The labels are updated before base.OnTextsChanged, so they already hold the new
			// texts when the wizard refreshes.
			lblTitle.Text = Title;
			lblDescription.Text = Description;
			lblDescription2.Text = Description2;
			base.OnTextsChanged();
		}

		internal void ShowWelcomeLayout(bool show)
		{
			band.Visible = show;
			layout.Visible = show;
		}
	}
}
