// Stand-in for DevComponents.DotNetBar's style types and enumerations: they hold the values the
// forms give them.
namespace DevComponents.DotNetBar
{
	using System.Drawing;

	/// <summary>
	/// Only eImagePosition.Top, which puts a bar button's image above its text, and
	/// eBorderSide.All, which gives LabelX a single-line border, change anything shown; the other
	/// enumerations and the ElementStyle and ColorScheme properties only hold what is set.
	/// </summary>
	public enum eButtonStyle { Default, ImageAndText }

	public enum eImagePosition { Left, Top }

	public enum eHotTrackingStyle { Default, Image }

	public enum eStyleBorderType { None, Solid }

	public enum eCornerType { Inherit, Rounded }

	public enum eDotNetBarStyle { Office2007 }

	public enum eColorSchemePart { None, PanelBackground, PanelBackground2, PanelText, PanelBorder }

	public enum eStyleTextAlignment { Near, Center, Far }

	public enum eBorderSide { None, All }

	public enum eExplorerBarStockStyle { Blue }

	public class ElementStyle
	{
		public string Class { get; set; } = "";
		public Color BackColor { get; set; }
		public Color BackColor2 { get; set; }
		public int BackColorGradientAngle { get; set; }
		public eColorSchemePart BackColorSchemePart { get; set; }
		public eColorSchemePart BackColor2SchemePart { get; set; }
		public Color TextColor { get; set; }
		public eColorSchemePart TextColorSchemePart { get; set; }
		public eStyleTextAlignment TextAlignment { get; set; }
		public eStyleTextAlignment TextLineAlignment { get; set; }
		public Color BorderColor { get; set; }
		public eColorSchemePart BorderColorSchemePart { get; set; }
		public eStyleBorderType BorderTop { get; set; }
		public eStyleBorderType BorderBottom { get; set; }
		public eStyleBorderType BorderLeft { get; set; }
		public eStyleBorderType BorderRight { get; set; }
		public int BorderTopWidth { get; set; }
		public int BorderBottomWidth { get; set; }
		public int BorderLeftWidth { get; set; }
		public int BorderRightWidth { get; set; }
		public int CornerDiameter { get; set; }
		public eCornerType CornerType { get; set; }
		public eCornerType CornerTypeTopLeft { get; set; }
		public eCornerType CornerTypeTopRight { get; set; }
	}

	public class ColorScheme
	{
		public Color ItemText { get; set; }
		public Color ItemHotText { get; set; }
		public Color ItemPressedText { get; set; }
		public Color ItemHotBackground { get; set; }
		public Color ItemHotBackground2 { get; set; }
		public Color ItemHotBorder { get; set; }
		public Color ItemPressedBackground { get; set; }
		public Color ItemPressedBackground2 { get; set; }
		public Color ItemPressedBorder { get; set; }
		public Color ItemExpandedText { get; set; }
		public Color ItemExpandedBackground { get; set; }
		public Color ItemExpandedBackground2 { get; set; }
		public Color ItemExpandedShadow { get; set; }
		public Color MenuBackground { get; set; }
		public Color MenuBackground2 { get; set; }
		public Color MenuBarBackground { get; set; }
		public Color MenuBarBackground2 { get; set; }
		public Color MenuBorder { get; set; }
		public Color MenuSide { get; set; }
		public Color MenuSide2 { get; set; }
	}
}
