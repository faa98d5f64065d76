using renvelin.WebServices.Commons;
using Xunit;

public class RunTimeParamTests
{
    [Fact]
    public void ParsesValueToItsType()
    {
        var p = new RunTimeParam("count", "System.Int32", "17");
        Assert.True(p.TryParsingValueToType());
        Assert.Equal(17, p.ParsedValue);

        var d = new RunTimeParam("day", "System.DayOfWeek", "friday");
        Assert.True(d.TryParsingValueToType());
        Assert.Equal(System.DayOfWeek.Friday, d.ParsedValue);
    }

    [Fact]
    public void FailedParseKeepsPreviousValue()
    {
        var p = new RunTimeParam("count", "System.Int32", "x") { ParsedValue = 5 };
        Assert.False(p.TryParsingValueToType());
        Assert.Equal(5, p.ParsedValue);
        Assert.False(new RunTimeParam("n", "No.Such.Type", "1").TryParsingValueToType());
    }
}
