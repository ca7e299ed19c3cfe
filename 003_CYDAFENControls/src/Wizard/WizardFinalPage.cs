namespace CYDAFEN.Controls.Wizard
{
	/// <summary>
	/// The closing page. Laid out as a welcome page while WelcomePage is set; otherwise as an
	/// ordinary page under the wizard's header.
	/// </summary>
	public class WizardFinalPage : WizardWelcomePage
	{
		private bool welcomePage;

		/// <summary>
		/// Marks the end of the wizard: Next is not offered on it.
		/// </summary>
		public bool FinishPage { get; set; }

		public bool WelcomePage
		{
			get { return welcomePage; }
			set
			{
				welcomePage = value;
				ShowWelcomeLayout(value);
				WizardPageParent?.RefreshPage(this);
			}
		}

		public WizardFinalPage()
		{
			WelcomePage = false;
		}

		internal override bool ShowsHeader
		{
			get { return !welcomePage; }
		}
	}
}
