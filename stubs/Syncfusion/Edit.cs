// Stand-in for Syncfusion Essential Edit (a commercial code editor control that can't be had here):
// a plain multi-line text box that keeps the language it was configured for.
using System.Drawing;
using System.Windows.Forms;

namespace Syncfusion.Windows.Forms.Edit.Enums
{
    public enum KnownLanguages { Text, CSharp, VB }
}

namespace Syncfusion.Windows.Forms.Edit.Implementation.Config
{
    public partial class Config { }
}

namespace Syncfusion.Windows.Forms.Edit.Implementation.Parser { }
namespace Syncfusion.Windows.Forms.Edit.Implementation { }

namespace Syncfusion.Windows.Forms.Edit
{
    using Syncfusion.Windows.Forms.Edit.Enums;

    public partial class StatusPanel { public int MinWidth { get; set; } public bool AutoSize { get; set; } }
    public partial class StatusBarSettings
    {
        public StatusPanel StatusPanel { get; } = new StatusPanel();
        public StatusPanel TextPanel { get; } = new StatusPanel();
    }

    public partial class EditControl : TextBox, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public EditControl()
        {
            Multiline = true;
            AcceptsTab = true;
            AcceptsReturn = true;
            ScrollBars = ScrollBars.Both;
            WordWrap = false;
            Font = new Font(FontFamily.GenericMonospace, 9f);
        }

        public KnownLanguages Language { get; private set; }
        public Implementation.Config.Config Configurator { get; set; }
        public bool ContextMenuEnabled { get; set; }
        public bool FilterAutoCompleteItems { get; set; }
        public Font LineNumbersFont { get; set; }
        public bool SaveOnClose { get; set; }
        public Point ScrollPosition { get; set; }
        public bool ShowBookmarkTooltip { get; set; }
        public bool ShowContextTooltip { get; set; }
        public bool ShowOutliningTooltip { get; set; }
        public StatusBarSettings StatusBarSettings { get; } = new StatusBarSettings();
        public bool TransparentSelection { get; set; }
        public bool UseAutoreplaceTriggers { get; set; }
        public int VisualColumn { get; set; }

        public void ApplyConfiguration(KnownLanguages language) { Language = language; }
    }
}
