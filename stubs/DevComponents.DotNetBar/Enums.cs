// Stand-in for the DevComponents UI suite (DotNetBar): the style and layout enums the parts name.
// Style values change nothing here; layout values (orientation, image position) are read by the item views.
namespace DevComponents.DotNetBar
{
    public enum eDotNetBarStyle { OfficeXP, VS2005, Office2010, Office2013, OfficeMobile2014, Metro, StyleManagerControlled, StyleManagerControls }
    public enum eStyle { Office2007Blue, Metro, Windows8Metro, OfficeMobile2014 }
    public enum eCornerType { Inherit, Square }
    public enum eButtonColor { Flat, Orange, OrangeWithBackground, BlueWithBackground, BlueOrb, Office2007WithBackground }
    public enum eButtonStyle { Default, ImageAndText, TextOnlyAlways }
    public enum eImagePosition { Left, Top, Right, Bottom }
    public enum eOrientation { Horizontal, Vertical }
    public enum eVerticalItemsAlignment { Top, Middle, Bottom }
    public enum eHorizontalItemsAlignment { Left, Center, Right }
    public enum eItemAlignment { Near, Center, Far }
    public enum eColorSchemePart { None, BarBackground, BarBackground2, BarDockedBorder, ItemBorder, ItemHotBackground, ItemHotBackground2, ItemPressedBackground, ItemPressedBackground2, ItemPressedBorder, ItemText, PanelBackground, PanelBackground2, PanelBorder, PanelText }
    public enum eCheckBoxStyle { CheckBox, RadioButton }
    public enum eSliderLabelPosition { Left, Right, Bottom }
    public enum eSplitterStyle { Office2007, Office2010 }
    public enum eStyleBorderType { None, Solid }
    public enum eStyleTextAlignment { Near, Center, Far }
    public enum eSuperTabLayoutType { SingleLine, SingleLineFit }
    public enum eSuperTabStyle { Office2007, VisualStudio2008Dock }
    public enum eTabItemColor { Default }
    public enum eRibbonTabColor { Default, Red, Green }
    public enum eCategorizeMode { Categories, Panel }
    public enum eCircularProgressType { Line, Donut }
}
