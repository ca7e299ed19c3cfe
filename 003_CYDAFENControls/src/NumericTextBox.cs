using System.Globalization;
using System.Windows.Forms;

namespace CYDAFEN.Controls
{
	/// <summary>
	/// A text box taking digits only, plus one decimal separator and a leading negative sign
	/// where allowed.
	/// </summary>
	public class NumericTextBox : TextBox
	{
		public bool AllowDecimalSeperator { get; set; } = true;
		public bool AllowNegativeSign { get; set; } = true;

		protected override void OnKeyPress(KeyPressEventArgs e)
		{
			base.OnKeyPress(e);
			NumberFormatInfo format = CultureInfo.CurrentCulture.NumberFormat;
			string key = e.KeyChar.ToString();
			bool allowed = char.IsDigit(e.KeyChar) || char.IsControl(e.KeyChar)
				|| (AllowDecimalSeperator && key == format.NumberDecimalSeparator && !Text.Contains(key))
				|| (AllowNegativeSign && key == format.NegativeSign && SelectionStart == 0 && !Text.Contains(key));
			if (!allowed)
				e.Handled = true;
		}
	}
}
