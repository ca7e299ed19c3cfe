using System.Windows.Forms;
using CYDAFEN.Controls.Wizard;
using Xunit;

namespace CYDAFEN.Tests.Wizard
{
	public class WizardFormTests
	{
		/// <summary>
		/// Builds the wizard as the designers of both wizards do (PageIndex set before the pages
		/// are added) and shows it, so its buttons can be clicked.
		/// </summary>
		private static Form Show(WizardForm wizard, params WizardPageBase[] pages)
		{
			wizard.PageIndex = 1;
			for (int i = 0; i < pages.Length; i++)
			{
				pages[i].Index = i;
				pages[i].Title = "Page " + i;
				pages[i].WizardPageParent = wizard;
			}
			wizard.Pages.AddRange(pages);
			wizard.Dock = DockStyle.Fill;
			Form form = new Form();
			form.Controls.Add(wizard);
			form.Show();
			Application.DoEvents();
			return form;
		}

		private static void Click(WizardForm wizard, string button)
		{
			((Button)wizard.Controls.Find(button, true)[0]).PerformClick();
		}

		[Fact]
		public void NextAndBackMovePagesAndStepZeroKeepsThePage()
		{
			var wizard = new WizardForm();
			var welcome = new WizardWelcomePage();
			var options = new WizardPageBase();
			var finish = new WizardFinalPage { FinishPage = true };
			bool valid = false;
			wizard.Next += (s, e) => { if (e.CurrentPage == options && !valid) e.Step = 0; };
			Form form = Show(wizard, welcome, options, finish);

			Assert.Equal(0, wizard.PageIndex);
			Click(wizard, "btnNext");
			Assert.Equal(1, wizard.PageIndex);
			Assert.Equal("Page 1", wizard.Controls.Find("lblTitle", true)[0].Text);

			Click(wizard, "btnNext");
			Assert.Equal(1, wizard.PageIndex);
			valid = true;
			Click(wizard, "btnNext");
			Assert.Equal(2, wizard.PageIndex);
			Assert.False(wizard.Controls.Find("btnNext", true)[0].Enabled);

			Click(wizard, "btnBack");
			Assert.Equal(1, wizard.PageIndex);
			Click(wizard, "btnCancel");
			Assert.False(form.Visible);
		}

		[Fact]
		public void HandlersStepSeveralPagesAndStepNextDuringNextCounts()
		{
			var wizard = new WizardForm();
			var pages = new[] { new WizardPageBase(), new WizardPageBase(), new WizardPageBase(), new WizardPageBase(), new WizardPageBase() };
			// As the report generator: page 1 skips page 2; preparing page 3 finds nothing to ask
			// and steps on itself; Back over a skipped page goes one further.
			wizard.Next += (s, e) =>
			{
				if (e.CurrentPage == pages[1]) e.Step = 2;
				if (e.CurrentPage == pages[0]) wizard.StepNext(1);
			};
			wizard.Back += (s, e) => { if (wizard.PageIndex - e.Step == 2) e.Step += 1; };
			Form form = Show(wizard, pages);

			Click(wizard, "btnNext");
			Assert.Equal(2, wizard.PageIndex);
			wizard.StepNext(-1);
			Click(wizard, "btnNext");
			Assert.Equal(3, wizard.PageIndex);
			Click(wizard, "btnBack");
			Assert.Equal(1, wizard.PageIndex);

			wizard.LockBackBtn();
			Click(wizard, "btnNext");
			Assert.False(wizard.Controls.Find("btnBack", true)[0].Enabled);
			form.Close();
		}
	}
}
