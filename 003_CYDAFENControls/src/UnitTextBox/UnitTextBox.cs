/*
 * A text box that holds a TasUnit value. It shows GetDisplayString while unfocused and the plain
 * GetDisplayVal number while focused. Typed text is parsed on Enter, on focus loss, or one second
 * after typing stops. A successful parse on focus loss or on the timer raises ValueUpdated. Init
 * must run first because it creates m_pTasUnit. m_bInit marks writes to Text made by the code, so
 * those writes do not start the edit timer.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using TasConv;

namespace CYDAFEN.Controls.UnitTextBox
{
	public class UnitTextBox : System.Windows.Forms.TextBox
	{
		/// <summary>
		/// Text last written by FormatText. Parse compares the typed text against it to detect a
		/// change.
		/// </summary>
		protected string m_strOldText;
		protected bool m_bHasFocus;
		protected bool m_bEdited;
		protected TasConv.TasUnit m_pTasUnit;
		protected Timer m_timer;

		private bool m_bInit;
		private bool m_bEditing;

		private System.ComponentModel.IContainer components;

		public event EventHandler ValueUpdated;

		public UnitTextBox()
		{
			InitializeComponent();
		}

		public UnitTextBox(IContainer container)
		{
			container.Add(this);
			InitializeComponent();
		}

		#region extern method

		/// <summary>
		/// The unit is created and shown with m_bInit set, so the Text write does not start the
		/// edit timer.
		/// </summary>
		public void Init(double val, TasConv.UnitType unitType)
		{
			m_bInit = true;

			m_pTasUnit = new TasUnitClass();
			m_pTasUnit.Init(val, ((int)unitType));
			m_bHasFocus = false;
			m_bEdited = false;
			Update();

			m_bInit = false;
		}

		/// <summary>
		/// The two bool flags are passed on as 1 or 0.
		/// </summary>
		public void InitValidator(bool bLower, double dLower, bool bUpper, double dUpper, string strName)
		{
			m_pTasUnit.SetValidator(bLower == true ? 1 : 0, dLower, bUpper == true ? 1 : 0, dUpper, strName);
		}

		protected string FormatText()
		{
			m_bInit = true;
			string str;

			// While editing, the bare number is shown so the user types a value without unit text.
			if (m_bHasFocus)
			{
				str = (m_pTasUnit.GetDisplayVal()).ToString();
			}
			else
			{
				str = m_pTasUnit.GetDisplayString();
			}

			Text = str;

			m_strOldText = str;

			m_bInit = false;
			return str;
		}

		protected override void OnGotFocus(EventArgs e)
		{
			if (m_bHasFocus == false)
			{
				m_bHasFocus = true;
				FormatText();
				this.Select(0, Text.Length);
				base.OnGotFocus(e);
			}
		}

		protected override void OnLostFocus(EventArgs e)
		{
			// If the parse is rejected, the message is shown, focus is taken back and the text is
			// reselected for correction.
			if (Parse() >= 0)
			{
				m_bHasFocus = false;
				Update();
				if (ValueUpdated != null)
					ValueUpdated((object)this, e);
				base.OnLostFocus(e);
			}
			else
			{
				DoShowValidatorMessage();
				this.Focus();
				this.Select(0, Text.Length);
			}
		}


		/// <summary>
		/// The SI value is read before Validate runs, so it is returned even when validation fails.
		/// </summary>
		public double GetValue(int iForceParse, bool bSilent)
		{
			if (iForceParse >= 1)
				Parse(0);

			double dValue = m_pTasUnit.GetSIVal();

			Validate(bSilent);

			return dValue;
		}
		public int SetValue(double dValue)
		{
			int iReturn = m_pTasUnit.SetSIVal(dValue);

			Update();

			return iReturn;
		}
		public int SetValue(float fValue)
		{
			int iReturn = m_pTasUnit.SetSIVal(((double)fValue));

			Update();

			return iReturn;
		}

		public virtual void Update()
		{
			Update(0);
		}

		/// <summary>
		/// Modes -1 and 0 reformat the text. Mode 1 parses without reformatting and reports a
		/// rejection. Mode 10 does 1 then 0. Any other mode does nothing.
		/// </summary>
		public virtual void Update(int iMode)
		{
			switch (iMode)
			{
				case -1:
					{
						FormatText();
						break;
					}
				case 0:
					{
						FormatText();
						break;
					}
				case 1:
					{
						if (Parse(0) < 0)
						{
							DoShowValidatorMessage();
						}
						break;
					}
				case 10:
					{
						Update(1);
						Update(0);
						break;
					}
			}
		}

		#endregion

		protected override void OnMouseDoubleClick(MouseEventArgs e)
		{
			base.OnMouseDoubleClick(e);
			this.Select(0, Text.Length);
		}

		protected override void OnKeyUp(KeyEventArgs e)
		{
			int iRtn = 1;

			// Only Enter parses; other keys keep iRtn at 1 and pass through.
			if (e.KeyCode == Keys.Return)
			{
				iRtn = Parse();
			}

			if (iRtn >= 0)
			{
				base.OnKeyUp(e);
			}
			else
			{
				DoShowValidatorMessage();
				this.Focus();
				this.Select(0, -1);
			}
		}

		public int Parse()
		{
			return Parse(1);
		}
		/// <summary>
		/// Both the typed text and the old text are converted by a scratch unit built with the
		/// current value and unit type. Text that differs only in formatting therefore returns 0.
		/// The method returns 1 when SetDisplayVal accepts a changed value and -1 when it returns
		/// 0.
		/// </summary>
		public int Parse(int iSet)
		{
			int iReturn;
			string strText = Text;

			TasUnitClass pTasUnit = new TasUnitClass();
			pTasUnit.Init(m_pTasUnit.GetSIVal(), m_pTasUnit.GetUnitType());
			pTasUnit.SetDisplayString(strText);
			double dText = pTasUnit.GetDisplayVal();

			pTasUnit.SetDisplayString(m_strOldText);
			double dOldText = pTasUnit.GetDisplayVal();

			// For example, old text "~5" and typed "5" give the same number but still count as a
			// change, because the '~' was removed.
			if (dText != dOldText || (m_strOldText[0] == '~' && strText[0] != '~'))
			{
				if (m_pTasUnit.SetDisplayVal(dText) != 0)
				{
					iReturn = 1;
					m_bEdited = true;
				}
				else
				{
					iReturn = -1;
				}
			}
			else
			{
				iReturn = 0;
			}
			// Parse(0), called from Update(1), GetValue and Validate, leaves the typed text in
			// place.
			if (iSet > 0)
				FormatText();

			return iReturn;
		}

		public int Validate()
		{
			return Validate(true);
		}
		public int Validate(bool bSilent)
		{
			return Validate(bSilent, 0);
		}
		public int Validate(bool bSilent, int iForceParse)
		{
			if (iForceParse >= 1)
				Parse(0);

			int iReturn = m_pTasUnit.Validate();

			if (iReturn == 0 && bSilent == false)
				DoShowValidatorMessage();

			return iReturn;
		}

		public void DoShowValidatorMessage()
		{
			// Clearing the flag lets OnGotFocus's guard pass if focus returns while the modal box
			// is open. The prior value is restored afterwards.
			bool bTmp = m_bHasFocus;
			m_bHasFocus = false;
			MessageBox.Show(m_pTasUnit.GetValidatorMessage());
			m_bHasFocus = bTmp;
		}

		public virtual TasConv.TasUnit GetTasUnit()
		{
			return m_pTasUnit;
		}

		/// <summary>
		/// Handles a pause in typing the same way as a focus loss, then stops the timer so it fires
		/// once per burst of edits.
		/// </summary>
		private void Timer_Tick(object sender, EventArgs e)
		{
			if (Enabled == false)
				return;

			if (Parse() >= 0)
			{
				m_bHasFocus = false;
				Update();
				if (ValueUpdated != null)
					ValueUpdated((object)this, e);
			}
			else
			{
				DoShowValidatorMessage();

				this.Focus();
				this.Select(0, Text.Length);
			}

			m_timer.Stop();
			m_bEditing = false;
		}

		private void UnitTextBox_TextChanged(object sender, EventArgs e)
		{
			if (Enabled == false)
				return;

			if (m_bInit)
				return;

			// Stopping and then starting the timer restarts its interval, so the tick waits for
			// one second with no text changes.
			if (m_bEditing)
			{
				m_timer.Stop();
			}

			m_bEditing = true;
			m_timer.Start();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (this.components != null)
					this.components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Component Designer generated code
		/// <summary> 
		/// 디자이너 지원에 필요한 메서드입니다. 
		/// 이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		private void InitializeComponent()
		{
			this.SuspendLayout();
			// m_timer
			this.m_timer = new System.Windows.Forms.Timer();
			this.m_timer.Interval = 1000;
			this.m_timer.Tick += new System.EventHandler(this.Timer_Tick);

			this.TextChanged += new System.EventHandler(this.UnitTextBox_TextChanged);
			this.ResumeLayout(false);

		}
		#endregion
	}
}
