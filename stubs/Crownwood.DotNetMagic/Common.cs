// Stand-in for Crownwood.DotNetMagic (styles and shared enums), written from the callers: not the vendor's library.
namespace Crownwood.DotNetMagic.Common
{
    public enum VisualStyle { Office2003, IDE2005, Office2007Blue, Office2007Silver, Office2007Black, Plain, IDE, IDE2005_Lunar, Office2007, VisualStudio, Command2007 }
    public enum LayoutDirection { Vertical, Horizontal }
}

namespace Crownwood.DotNetMagic.Controls
{
    public enum OfficeStyle { Blue, Professional, LightEnhanced }
    public enum IDE2005Style { Blue, Enhanced }
    public enum HideTabsModes { ShowAlways, HideAlways }
    public enum VisualAppearance { MultiDocument }
    public enum GradientColoring { Light, Dark, BackNarrowBottomRight, LightBackToDarkBack, UseGradientBrush, AlwaysOn }
    public enum LineBoxVisibility { Nowhere, InGroupBox }
    public enum ScrollVisibility { Never, Always }
    public enum SelectMode { Single }
    public enum TreeBorderStyle { None }
    public enum GroupBorderStyle { None }
    public enum TreeControlStyles { Office2007, Whidbey, OfficeXP, IDE }
}
