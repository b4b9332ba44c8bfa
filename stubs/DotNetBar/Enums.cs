// Stand-in for DevComponents DotNetBar (not the vendor's code): only the members Fennedex calls.
// The enumerations the designers name.
namespace DevComponents.DotNetBar
{
    public enum eCornerType { Square, Rounded }
    public enum eColorSchemePart { None, ItemText, PanelText }
    public enum eBorderType { None, SingleLine, DashLineBorder, MultiFrame, Sunken }
    public enum eDotNetBarStyle { Default, Office2007, VS2010, Metro, StyleManagerControlled }
    public enum eBorderSide { None = 0, All = 15 }
    public enum eStyleBorderType { None, Solid }
    public enum eShortcut { None, AltDown, AltDownArrow }
}
