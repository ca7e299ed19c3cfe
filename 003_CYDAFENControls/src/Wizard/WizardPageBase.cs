using System.Windows.Forms;

namespace CYDAFEN.Controls.Wizard
{
	/// <summary>
	/// One page of a WizardForm. Its Title and Description appear in the wizard's header while the
	/// page is shown; Index is the page's position in WizardForm.Pages.
	/// </summary>
	public class WizardPageBase : UserControl
	{
		private string title;
		private string description;
		private bool helpAvailable;

		public string Title
		{
			get { return title; }
			set { title = value; OnTextsChanged(); }
		}

		public string Description
		{
			get { return description; }
			set { description = value; OnTextsChanged(); }
		}

		public int Index { get; set; }

		/// <summary>
		/// The wizard holding this page, told when the page's texts or help change.
		/// </summary>
		public WizardForm WizardPageParent { get; set; }

		/// <summary>
		/// Shows the wizard's Help button while this page is current.
		/// </summary>
		public bool HelpAvailable
		{
			get { return helpAvailable; }
			set { helpAvailable = value; WizardPageParent?.RefreshPage(this); }
		}

		/// <summary>
		/// False for pages that show their own title, so the wizard hides its header for them.
		/// </summary>
		internal virtual bool ShowsHeader
		{
			get { return true; }
		}

		protected virtual void OnTextsChanged()
		{
			WizardPageParent?.RefreshPage(this);
		}
	}
}
