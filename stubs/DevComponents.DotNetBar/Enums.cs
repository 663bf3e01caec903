// Stand-in for DevComponents DotNetBar: the enumerations the suite's files name.
namespace DevComponents.DotNetBar
{
    public enum eCornerType { Inherit, Square, Rounded, Diagonal }
    public enum eDotNetBarStyle { OfficeXP, Office2003, VS2005, Office2007, Office2010, Windows7, StyleManagerControlled, Metro, OfficeMobile2014, Office2016 }
    public enum eButtonColor { Flat, Orange, OrangeWithBackground, Blue, BlueWithBackground, Magenta, MagentaWithBackground, Office2007WithBackground, BlueOrb }
    /// <summary>
    /// DotNetBar's eShortcut lists many more key combinations; this one carries four. Numbers
    /// stored from it need not match the library's values.
    /// </summary>
    public enum eShortcut { None, F2, AltDown, AltDownArrow }
    public enum eItemAlignment { Near, Center, Far }
    public enum eColorSchemePart
    {
        None, PanelBackground, PanelBackground2, PanelBorder, PanelText, ItemBackground, ItemBackground2,
        ItemPressedBackground, ItemPressedBackground2, BarBackground, BarBackground2, BarDockedBorder
    }
    public enum eTooltipColor { Default, Yellow, Gray, Blue, Green, Red }
    public enum eStyleBorderType { None, Solid, Dash, Dot, DashDot, DashDotDot, Double, Etched }
    public enum eToastPosition { TopLeft, TopCenter, TopRight, MiddleLeft, MiddleCenter, MiddleRight, BottomLeft, BottomCenter, BottomRight }
    public enum eSymbolSet { Awesome, Material }
    public enum eStyle { Office2007Blue, Office2010Silver, Metro, OfficeMobile2014, Office2016 }
    public enum eSelectionMode { None, One, MultiSimple, MultiExtended }
    public enum eDesignMarkerOrientation { NotSet, Horizontal, Vertical }
}

namespace DevComponents.DotNetBar.Metro
{
    public enum eMetroTileColor { Default, Blue, Green, Orange, Magenta, Gray, Teal, Yellow, RedViolet, Plum, Olive, Maroon, Coffee, Azure, Blueish, DarkBlue, DarkGreen, DarkOlive, Orchid, PlumLight, RedOrange }
}

namespace DevComponents.Editors
{
    public enum eDateTimePickerFormat { Short, Long, ShortTime, LongTime, Custom }
    public enum eInputFieldNavigation { None, Tab, Arrows, Permissive }
}
