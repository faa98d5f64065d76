/*
 * Reorders mixed Hebrew text into visual order for output laid out left to right. FixHebrewOnly
 * mirrors each line of text containing Hebrew, then flips runs of digits and Latin letters back to
 * reading order. FixHebrewChars keeps lines and Latin text in place and reverses only runs of
 * Hebrew letters. Both scans track a Mode and the index where the current run began.
 */
namespace BidiTextHelper
{
    using System;
    using System.Linq;

    public static class HebrewHelper
    {
        enum Mode
        {
            Init,
            Hebrew,
            English,
            Numeric,
            NonNumeric,
        }

        public static readonly string[] NEW_LINE = new string[] { Environment.NewLine };

        public static string FixHebrewOnly(char[] chars)
        {
            // Text with no Hebrew letter comes back unchanged.
            if (chars.Count(ch => ch.IsHebrewChar()) == 0)
                return new string(chars);

            string tmp = new string(chars);
            // RemoveEmptyEntries drops blank lines. Reversing the line order and then every
            // character restores the line order, so each line ends up mirrored in place.
            var tmparr = tmp.Split(NEW_LINE, StringSplitOptions.RemoveEmptyEntries);
            Array.Reverse(tmparr);
            chars = String.Join(Environment.NewLine, tmparr).ToCharArray();
            Array.Reverse(chars);
            
            int i = 0, last = 0;
            Mode mode = Mode.Init;
            // Each run of digits or Latin letters is reversed again; for example "אב 12" mirrors
            // to "21 בא" and then becomes "12 בא".
            for (; i < chars.Length;)
            {
                if (chars[i].IsNumericChar() || chars[i].IsEnglishChar())
                {
                    if(mode == Mode.Numeric)
                        i++;
                    else
                    {
                        mode = Mode.Numeric;
                        last = i++;
                    }
                }
                else
                {
                    if (mode == Mode.Numeric)
                    {
                        mode = Mode.NonNumeric;
                        Array.Reverse(chars, last, i - last);
                    }
                    i++;
                }
            }

            // A run that reaches the end of the text is never closed inside the loop.
            if(mode == Mode.Numeric)
                Array.Reverse(chars, last, i - last);

            return new string(chars);
        }

        public static string FixHebrewChars(char[] chars)
        {
            int i = 0, last = 0;
            Mode mode = Mode.Init;
            for (; i < chars.Length; )
            {
                if (chars[i].IsNumericChar() || chars[i].IsEnglishChar())
                {
                    if (mode == Mode.Hebrew)
                    {
                        int len = i - last;
                        // Spaces or punctuation after the Hebrew run stay in place; for example
                        // "שלום abc" reverses only the four letters.
                        while(!chars[last + len - 1].IsHebrewChar())
                            len--;
                        Array.Reverse(chars, last, len);
                        mode = Mode.English;
                    }
                    last++;
                    i++;
                }
                else if (chars[i].IsHebrewChar())
                {
                    if (mode == Mode.Hebrew)
                        i++;
                    else
                    {
                        mode = Mode.Hebrew;
                        last = i++;
                    }
                }
                else
                    i++;
            }

            // A final Hebrew run is reversed whole, including any trailing non-Hebrew characters.
            if (mode == Mode.Hebrew)
                Array.Reverse(chars, last, i - last);

            return new string(chars);
        }

        private static bool IsHebrewChar(this char c)
        {
            // Counts only the letters alef through tav; points and punctuation are excluded.
            return c >= '\u05D0' && c <= '\u05EA';
        }
        private static bool IsNumericChar(this char c)
        {
            return c >= '0' && c <= '9';
        }

        private static bool IsEnglishChar(this char c)
        {
            // Counts only ASCII Latin letters.
            return c >= 'a' && c <= 'z'
                || c >= 'A' && c <= 'Z';
        }
    }
}
