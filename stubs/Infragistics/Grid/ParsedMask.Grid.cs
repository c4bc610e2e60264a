// Stand-in for the control suite's masked-edit types (Infragistics.Win.UltraWinMaskedEdit) that the grid (part 014) uses
// to format masked cell text and to report invalid characters. Only the members 014 calls.
using System;
using System.Text;

namespace Infragistics.Win.UltraWinMaskedEdit
{
    /// <summary>
    /// An input mask: '#' and '9' take a digit, 'A'/'a' a letter or digit, 'L'/'?' a letter, '&amp;'/'C' any character;
    /// '\' makes the next character a literal, and every other character is a literal.
    /// </summary>
    public class ParsedMask
    {
        private readonly string mask;

        public ParsedMask(string mask)
        {
            this.mask = mask ?? string.Empty;
        }

        private static bool Accepts(char maskChar, char c)
        {
            switch (maskChar)
            {
                case '#': case '9': return char.IsDigit(c);
                case 'A': case 'a': return char.IsLetterOrDigit(c);
                case 'L': case '?': return char.IsLetter(c);
                case '&': case 'C': return true;
                default: return false;
            }
        }

        private static bool IsPlaceholder(char maskChar)
        {
            return "#9AaL?&C".IndexOf(maskChar) >= 0;
        }

        /// <summary>
        /// Fills the mask's places with the value's characters in order (literals in the value are skipped where they match).
        /// <paramref name="validated"/> is how many characters of the value were used.
        /// </summary>
        public string ApplyMask(string value, MaskMode maskMode, char promptChar, char padChar, out int validated)
        {
            value = value ?? string.Empty;
            StringBuilder sb = new StringBuilder();
            int v = 0;
            for (int i = 0; i < this.mask.Length; i++)
            {
                char m = this.mask[i];
                bool literal = !IsPlaceholder(m);
                if (m == '\\' && i + 1 < this.mask.Length)
                {
                    m = this.mask[++i];
                    literal = true;
                }
                if (literal)
                {
                    if (v < value.Length && value[v] == m)
                        v++;
                    if (maskMode == MaskMode.IncludeLiterals || maskMode == MaskMode.IncludeBoth)
                        sb.Append(m);
                    continue;
                }
                if (v < value.Length && Accepts(m, value[v]))
                    sb.Append(value[v++]);
                else if (maskMode == MaskMode.IncludePromptChars || maskMode == MaskMode.IncludeBoth)
                    sb.Append(promptChar);
                else
                    sb.Append(padChar);
            }
            validated = v;
            return sb.ToString();
        }
    }

    public class MaskErrorInfo
    {
        public MaskErrorInfo(string invalidText, int startPosition)
        {
            this.InvalidText = invalidText;
            this.StartPosition = startPosition;
        }

        public string InvalidText { get; private set; }

        public int StartPosition { get; private set; }

        public bool CancelBeep { get; set; }
    }

    public class InvalidCharEventArgs : EventArgs
    {
        public InvalidCharEventArgs(char c, object displayChar)
        {
            this.Char = c;
            this.DisplayChar = displayChar;
            this.Beep = true;
        }

        public char Char { get; private set; }

        public object DisplayChar { get; private set; }

        public bool Beep { get; set; }
    }

    public delegate void InvalidCharEventHandler(object sender, InvalidCharEventArgs e);

    public class InvalidOperationEventArgs : EventArgs
    {
        public bool Beep { get; set; }
    }

    public delegate void InvalidOperationEventHandler(object sender, InvalidOperationEventArgs e);
}
