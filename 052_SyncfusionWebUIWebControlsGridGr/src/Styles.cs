/*
 * Provides fixed style palettes, one class per scheme, each with the same members: a font name and
 * size, plus Color values for record, alternate record, column header, group caption, summary
 * background, summary foreground and empty cells. Nothing here reads or changes state. Every
 * member is a const or a static readonly field, so callers read them through the class name, and
 * no call order matters.
 */
using System.Drawing;

/// <summary>
/// Each palette class below repeats this member layout exactly. A member added to one class needs
/// adding to every class to keep them aligned.
/// </summary>
public class Office2003Blue
{
	/// <summary>
	/// An instance holds no data, since every member is static or const, so constructing one gives
	/// nothing the class name does not already give.
	/// </summary>
	public Office2003Blue()
	{
	}
	/// <summary>
	/// As consts, FontName and FontSize are copied into calling assemblies at compile time, so
	/// changing them needs those callers rebuilt. The Color fields are static readonly because
	/// Color is a struct and cannot be a const.
	/// </summary>
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	/// <summary>
	/// RecordFieldCell and AlternateRecordFieldCell hold the same value here, so cells styled from
	/// either field come out alike. The same holds in most schemes; only Monochrome, Orange,
	/// SandyBrown and NavyBlue set the two apart.
	/// </summary>
	public static readonly Color RecordFieldCell = Color.FromArgb(213, 234, 255);
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(213, 234, 255);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(187, 209, 255);
	public static readonly Color GroupCaptionCell = Color.FromArgb(231, 230, 255);
	/// <summary>
	/// GroupCaptionCell and SummaryRowCell differ here and in Office2003Olive. From
	/// Office2003Silver onward the two always hold equal values.
	/// </summary>
	public static readonly Color SummaryRowCell = Color.FromArgb(49, 101, 190);
	public static readonly Color SummaryRowForeColor = Color.FromArgb(225, 232, 245);
	/// <summary>
	/// Color.Transparent has alpha 0, unlike the opaque values from the three-argument
	/// Color.FromArgb, and every class uses it for EmptyFieldCell.
	/// </summary>
	public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class Office2003Olive
{
	public Office2003Olive()
	{
	}
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	public static readonly Color RecordFieldCell = Color.FromArgb(239, 235, 206);
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(239, 235, 206);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(255, 251, 222);
	public static readonly Color GroupCaptionCell = Color.FromArgb(189, 207, 156);
	public static readonly Color SummaryRowCell = Color.FromArgb(228, 230, 199);
	/// <summary>
	/// Color.White has the same ARGB as FromArgb(255, 255, 255), but the two compare unequal with
	/// ==, because a named color keeps its name in the comparison.
	/// </summary>
	public static readonly Color SummaryRowForeColor = Color.White;
	public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class Office2003Silver
{
	public Office2003Silver()
	{
	}
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	public static readonly Color RecordFieldCell = Color.FromArgb(240, 243, 248);
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(240, 243, 248);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(228, 227, 234);
	/// <summary>
	/// Because GroupCaptionCell and SummaryRowCell share one value here, changing only one of them
	/// splits them apart in this scheme alone.
	/// </summary>
	public static readonly Color GroupCaptionCell = Color.FromArgb(123, 122, 140);
	public static readonly Color SummaryRowCell = Color.FromArgb(123, 122, 140);
	public static readonly Color SummaryRowForeColor = Color.White;
	public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class Office2007Blue
{
	public Office2007Blue()
	{
	}
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	public static readonly Color RecordFieldCell = Color.FromArgb(240, 243, 248);
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(240, 243, 248);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(212, 229, 255);
	public static readonly Color GroupCaptionCell = Color.FromArgb(50, 93, 148);
	public static readonly Color SummaryRowCell = Color.FromArgb(50, 93, 148);
	public static readonly Color SummaryRowForeColor = Color.White;
	public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class Office2007Silver
{
	public Office2007Silver()
	{
	}
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	public static readonly Color RecordFieldCell = Color.FromArgb(240, 243, 248);
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(240, 243, 248);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(210, 212, 216);
	public static readonly Color GroupCaptionCell = Color.FromArgb(113, 117, 120);
	public static readonly Color SummaryRowCell = Color.FromArgb(113, 117, 120);
	public static readonly Color SummaryRowForeColor = Color.White;
	public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class Office2007Black
{
    public Office2007Black()
    {
    }
    public const string FontName = "Tahoma";
    public const int FontSize = 8;
    public static readonly Color RecordFieldCell = Color.FromArgb(240, 243, 248);
    public static readonly Color AlternateRecordFieldCell = Color.FromArgb(240, 243, 248);
    public static readonly Color ColumnHeaderCell = Color.FromArgb(134, 134, 134);
    public static readonly Color GroupCaptionCell = Color.FromArgb(229, 231, 233);
    public static readonly Color SummaryRowCell = Color.FromArgb(229, 231, 233);
    /// <summary>
    /// SummaryRowForeColor is Color.Black here and in every class after Monochrome.
    /// Office2003Olive, Office2003Silver, Office2007Blue, Office2007Silver and Monochrome use
    /// White, and Office2003Blue uses an RGB value.
    /// </summary>
    public static readonly Color SummaryRowForeColor = Color.Black;
    public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class Monochrome
{
	public Monochrome()
	{
	}
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	public static readonly Color RecordFieldCell = Color.FromArgb(247, 247, 247);
	/// <summary>
	/// The alternate value differs from RecordFieldCell: 247 against 235 on each channel.
	/// </summary>
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(235, 235, 235);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(73, 73, 73);
	public static readonly Color GroupCaptionCell = Color.FromArgb(216, 216, 216);
	public static readonly Color SummaryRowCell = Color.FromArgb(216, 216, 216);
	public static readonly Color SummaryRowForeColor = Color.White;
	public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class Vista
{
	public Vista()
	{
	}
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	public static readonly Color RecordFieldCell = Color.FromArgb(240, 243, 248);
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(240, 243, 248);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(122, 168, 178);
	/// <summary>
	/// Vista uses (240, 243, 248) for record, alternate record, group caption and summary cells, so
	/// the column header is the only opaque fill that differs.
	/// </summary>
	public static readonly Color GroupCaptionCell = Color.FromArgb(240, 243, 248);
	public static readonly Color SummaryRowCell = Color.FromArgb(240, 243, 248);
	public static readonly Color SummaryRowForeColor = Color.Black;
	public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class Orange
{
	public Orange()
	{
	}
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	public static readonly Color RecordFieldCell = Color.FromArgb(240, 243, 248);
	/// <summary>
	/// AlternateRecordFieldCell is (255, 255, 255) here, while RecordFieldCell is (240, 243, 248),
	/// the record value shared with Office2003Silver, the Office2007 classes and Vista.
	/// </summary>
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(255, 255, 255);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(188, 139, 80);
	public static readonly Color GroupCaptionCell = Color.FromArgb(255, 220, 182);
	public static readonly Color SummaryRowCell = Color.FromArgb(255, 220, 182);
	public static readonly Color SummaryRowForeColor = Color.Black;
	public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class Green
{
	public Green()
	{
	}
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	public static readonly Color RecordFieldCell = Color.FromArgb(231, 254, 226);
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(231, 254, 226);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(38, 140, 16);
	public static readonly Color GroupCaptionCell = Color.FromArgb(235, 239, 241);
	public static readonly Color SummaryRowCell = Color.FromArgb(235, 239, 241);
	public static readonly Color SummaryRowForeColor = Color.Black;
	public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class SandyBrown
{
	public SandyBrown()
	{
	}
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	public static readonly Color RecordFieldCell = Color.FromArgb(255, 255, 255);
	/// <summary>
	/// The order is reversed relative to Orange: RecordFieldCell is (255, 255, 255) and the
	/// alternate value is (255, 241, 225).
	/// </summary>
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(255, 241, 225);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(213, 124, 71);
	public static readonly Color GroupCaptionCell = Color.FromArgb(255, 212, 166);
	public static readonly Color SummaryRowCell = Color.FromArgb(255, 212, 166);
	public static readonly Color SummaryRowForeColor = Color.Black;
	public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class DarkYellowGreen
{
	public DarkYellowGreen()
	{
	}
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	public static readonly Color RecordFieldCell = Color.FromArgb(255, 255, 255);
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(255, 255, 255);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(140, 153, 79);
	public static readonly Color GroupCaptionCell = Color.FromArgb(255, 213, 121);
	public static readonly Color SummaryRowCell = Color.FromArgb(255, 213, 121);
	public static readonly Color SummaryRowForeColor = Color.Black;
	public static readonly Color EmptyFieldCell = Color.Transparent;
}

public class NavyBlue
{
	public NavyBlue()
	{
	}
	public const string FontName = "Tahoma";
	public const int FontSize = 8;
	public static readonly Color RecordFieldCell = Color.FromArgb(246, 247, 252);
	public static readonly Color AlternateRecordFieldCell = Color.FromArgb(239, 235, 246);
	public static readonly Color ColumnHeaderCell = Color.FromArgb(103, 110, 154);
	public static readonly Color GroupCaptionCell = Color.FromArgb(146, 147, 151);
	public static readonly Color SummaryRowCell = Color.FromArgb(146, 147, 151);
	public static readonly Color SummaryRowForeColor = Color.Black;
	public static readonly Color EmptyFieldCell = Color.Transparent;
}
