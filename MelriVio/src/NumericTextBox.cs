/*
 * Limits typed input to digits, one decimal point and a leading minus sign, reformats the text
 * with the Format pattern after validation, and reads the text back as a decimal, treating percent
 * text as a fraction.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Globalization;

namespace MelriVio
{
    //a TextBox with an option to require numerals and not allow non-numeric characters from being entered.
    public class NumericTextBox : TextBox
    {
        public string Format { get; set; }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            bool isAllowed = false;

            //allow backspace
            if (e.KeyChar == (char)Keys.Back) 
                isAllowed = true;
            //allow an initial decimal point
            if (e.KeyChar == '.' && Text.IndexOf('.') < 0)
                isAllowed = true;
            //allow an initial negative sign
            if (e.KeyChar == '-' && SelectionStart == 0 && Text.IndexOf('-') < 0)
                isAllowed = true;

            // Anything not let through above must be a numeral or control character, or Handled is
            // set so the character is not inserted.
            if (!isAllowed)
            {
                if (!Char.IsNumber(e.KeyChar) && !Char.IsControl(e.KeyChar))
                    e.Handled = true;
            }
            base.OnKeyPress(e);
        }

        protected override void OnValidated(EventArgs e)
        {
            formatValue();
            base.OnValidated(e);
        }

        private void formatValue()
        {
            // With no Format, or text that does not parse as a double, Text stays as typed.
            if (String.IsNullOrWhiteSpace(Format)) return;
            double actual;
            if (double.TryParse(Text, out actual))
                Text = String.Format("{0:" + Format + "}", actual);
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public decimal Value
        {
            get
            {
                decimal actual;
                string text = Text;
                // Percent formats add the culture's percent symbol, so it is stripped and the
                // result divided by 100: "12.5%" reads as 0.125.
                string percentSymbol = NumberFormatInfo.CurrentInfo.PercentSymbol;
                bool isPercent = text.Contains(percentSymbol);
                if (isPercent)
                    text = text.Replace(percentSymbol, "");
                // NumberStyles.Any accepts group separators and currency symbols from formats such
                // as N2 or C; unparsable or empty text gives 0.
                if (decimal.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, out actual))
                    return isPercent ? actual / 100 : actual;
                else
                    return 0;
            }
            set
            {
                if (String.IsNullOrWhiteSpace(Format))
                    Text = value.ToString();
                else
                    Text = String.Format("{0:" + Format + "}", value);
            }
        }
    }
}
