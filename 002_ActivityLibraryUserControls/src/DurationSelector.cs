using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// One part of a duration (days, hours, minutes, seconds); Left, Middle and Right are the first,
    /// inner and last fields of a row, which differ only in their borders.
    /// </summary>
    public class DurationSelectorLeft : NumericUpDown
    {
    }

    public class DurationSelectorMiddle : NumericUpDown
    {
    }

    public class DurationSelectorRight : NumericUpDown
    {
    }
}
