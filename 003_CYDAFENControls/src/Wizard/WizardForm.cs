using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace CYDAFEN.Controls.Wizard
{
	/// <summary>
	/// Holds the pages in order and shows one at a time, under a header with the page's title and
	/// description and above the Back / Next / Finish / Cancel / Help buttons. Next and Back raise
	/// their event with Step 1; a handler may change Step (0 keeps the current page), after which
	/// the wizard moves Step pages forward or back from PageIndex as it then stands. Cancel closes
	/// the form holding the wizard.
	/// </summary>
	public class WizardForm : UserControl
	{
		public enum TWizardsButtons
		{
			// 0 (no buttons) is unnamed; the report generator assigns it while generating.
			wzNextBackCancel = 1,
			wzBackFinishHelp,
			wzBackHelp
		}

		public class EventNextArgs : EventArgs
		{
			internal EventNextArgs(WizardPageBase currentPage)
			{
				CurrentPage = currentPage;
				Step = 1;
			}

			/// <summary>
			/// The page shown when the button was pressed.
			/// </summary>
			public WizardPageBase CurrentPage { get; }

			/// <summary>
			/// How many pages to move, forward for Next and back for Back; 0 stays.
			/// </summary>
			public int Step { get; set; }
		}

		public delegate void WizardNextEventHandler(object sender, EventNextArgs e);

		public class PageCollection
		{
			private readonly WizardForm owner;
			private readonly List<WizardPageBase> pages = new List<WizardPageBase>();

			internal PageCollection(WizardForm owner)
			{
				this.owner = owner;
			}

			public WizardPageBase this[int index]
			{
				get { return pages[index]; }
			}

			internal int Count
			{
				get { return pages.Count; }
			}

			public void AddRange(WizardPageBase[] newPages)
			{
				pages.AddRange(newPages);
				owner.ShowPage();
			}
		}

		public event WizardNextEventHandler Next;
		public event WizardNextEventHandler Back;
		public event WizardNextEventHandler Finish;
		public event EventHandler Help;

		private readonly Panel header = new Panel();
		private readonly Label lblTitle = new Label();
		private readonly Label lblDescription = new Label();
		private readonly Panel body = new Panel();
		private readonly Button btnBack = new Button();
		private readonly Button btnNext = new Button();
		private readonly Button btnFinish = new Button();
		private readonly Button btnCancel = new Button();
		private readonly Button btnHelp = new Button();
		private TWizardsButtons wizardButtons = TWizardsButtons.wzNextBackCancel;
		private int pageIndex;
		private bool controlsLocked;
		private bool backLocked;

		public WizardForm()
		{
			Pages = new PageCollection(this);
			SuspendLayout();

			lblTitle.Name = "lblTitle";
			lblTitle.Font = new Font(Font, FontStyle.Bold);
			lblTitle.SetBounds(16, 10, 900, 18);
			lblDescription.SetBounds(32, 30, 900, 30);
			lblTitle.Anchor = lblDescription.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			header.Dock = DockStyle.Top;
			header.Height = 64;
			header.BackColor = Color.White;
			header.Controls.Add(lblTitle);
			header.Controls.Add(lblDescription);

			body.Dock = DockStyle.Fill;

			FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 47, FlowDirection = FlowDirection.RightToLeft, Padding = new Padding(8, 10, 8, 0) };
			AddButton(buttons, btnCancel, "Cancel", (s, e) => FindForm()?.Close());
			AddButton(buttons, btnFinish, "Finish", (s, e) => Finish?.Invoke(this, new EventNextArgs(CurrentPage) { Step = 0 }));
			AddButton(buttons, btnNext, "Next >", (s, e) => StepBy(Next, 1));
			AddButton(buttons, btnBack, "< Back", (s, e) => StepBy(Back, -1));
			AddButton(buttons, btnHelp, "Help", (s, e) => Help?.Invoke(this, EventArgs.Empty));

			Controls.Add(body);
			Controls.Add(header);
			Controls.Add(buttons);
			ResumeLayout(false);
			UpdateButtons();
		}

		public PageCollection Pages { get; }

		/// <summary>
		/// The shown page's position in Pages. A value with no page there is ignored, as when the
		/// designer sets it before adding the pages, so the wizard then opens on the first page.
		/// </summary>
		public int PageIndex
		{
			get { return pageIndex; }
			set
			{
				if (value < 0 || value >= Pages.Count)
					return;
				pageIndex = value;
				ShowPage();
			}
		}

		public TWizardsButtons WizardButtons
		{
			get { return wizardButtons; }
			set { wizardButtons = value; UpdateButtons(); }
		}

		private WizardPageBase CurrentPage
		{
			get { return Pages.Count == 0 ? null : Pages[pageIndex]; }
		}

		/// <summary>
		/// Moves step pages (negative: back) without raising Next or Back.
		/// </summary>
		public void StepNext(int step)
		{
			PageIndex = pageIndex + step;
		}

		public void LockControls()
		{
			controlsLocked = true;
			UpdateButtons();
		}

		public void UnlockControls()
		{
			controlsLocked = false;
			UpdateButtons();
		}

		/// <summary>
		/// Back stays disabled, on every page, until UnlockBackBtn.
		/// </summary>
		public void LockBackBtn()
		{
			backLocked = true;
			UpdateButtons();
		}

		public void UnlockBackBtn()
		{
			backLocked = false;
			UpdateButtons();
		}

		/// <summary>
		/// Called by a page whose texts or help changed, to show them if it is the current page.
		/// </summary>
		internal void RefreshPage(WizardPageBase page)
		{
			if (page == CurrentPage)
				ShowPage();
		}

		private void AddButton(FlowLayoutPanel panel, Button button, string text, EventHandler click)
		{
			button.Name = "btn" + text.Trim('<', '>', ' ');
			button.Text = text;
			button.Click += click;
			panel.Controls.Add(button);
		}

		/// <summary>
		/// Raises Next (direction 1) or Back (direction -1) and then moves by the Step the
		/// handlers left.
		/// </summary>
		private void StepBy(WizardNextEventHandler handler, int direction)
		{
			EventNextArgs e = new EventNextArgs(CurrentPage);
			handler?.Invoke(this, e);
			if (e.Step != 0)
				StepNext(direction * e.Step);
		}

		private void ShowPage()
		{
			WizardPageBase page = CurrentPage;
			if (page == null)
				return;
			if (!body.Controls.Contains(page))
			{
				body.Controls.Clear();
				page.Dock = DockStyle.Fill;
				body.Controls.Add(page);
			}
			header.Visible = page.ShowsHeader;
			lblTitle.Text = page.Title;
			lblDescription.Text = page.Description;
			UpdateButtons();
		}

		private void UpdateButtons()
		{
			WizardPageBase page = CurrentPage;
			bool last = pageIndex >= Pages.Count - 1 || (page as WizardFinalPage)?.FinishPage == true;
			btnBack.Visible = Enum.IsDefined(typeof(TWizardsButtons), wizardButtons);
			btnNext.Visible = btnCancel.Visible = wizardButtons == TWizardsButtons.wzNextBackCancel;
			btnFinish.Visible = wizardButtons == TWizardsButtons.wzBackFinishHelp;
			btnHelp.Visible = wizardButtons == TWizardsButtons.wzBackFinishHelp || wizardButtons == TWizardsButtons.wzBackHelp || page?.HelpAvailable == true;

			btnBack.Enabled = !controlsLocked && !backLocked && pageIndex > 0;
			btnNext.Enabled = !controlsLocked && !last;
			btnFinish.Enabled = btnCancel.Enabled = btnHelp.Enabled = !controlsLocked;
		}
	}
}
