using BidiTextHelper;
using Xunit;

public class HebrewHelperTests
{
    [Fact]
    public void HebrewWordsAreMirroredAndNumbersKeepTheirOrder()
    {
        // "שלום 123" typed in logical order; a left-to-right device shows it mirrored with the number intact.
        Assert.Equal("123 \u05DD\u05D5\u05DC\u05E9", HebrewHelper.FixHebrewOnly("\u05E9\u05DC\u05D5\u05DD 123".ToCharArray()));
    }

    [Fact]
    public void OnlyTheHebrewWordIsMirroredBeforeANumber()
    {
        // "שלום, 123": the comma and the space keep their place after the word.
        Assert.Equal("\u05DD\u05D5\u05DC\u05E9, 123", HebrewHelper.FixHebrewChars("\u05E9\u05DC\u05D5\u05DD, 123".ToCharArray()));
    }

    [Fact]
    public void TextWithoutHebrewIsUnchanged()
    {
        Assert.Equal("abc\r\n\r\nxyz", HebrewHelper.FixHebrewOnly("abc\r\n\r\nxyz".ToCharArray()));
    }
}
