// Stand-in for DevComponents.DotNetBar's styled controls: each is its plain Windows Forms
// counterpart and keeps the style values the forms set on it.
namespace DevComponents.DotNetBar
{
	using System.Windows.Forms;

	public class ButtonX : Button
	{
	}

	public class LabelX : Label
	{
		private eBorderSide borderSide = eBorderSide.None;

		/// <summary>
		/// A full border is drawn as a single line around the label; any other side set draws none.
		/// </summary>
		public eBorderSide BorderSide
		{
			get { return borderSide; }
			set
			{
				borderSide = value;
				BorderStyle = value == eBorderSide.All ? BorderStyle.FixedSingle : BorderStyle.None;
			}
		}
	}
}

namespace DevComponents.DotNetBar.Controls
{
	using System.Drawing;
	using System.Windows.Forms;

	public class TextBoxX : TextBox
	{
		public ElementStyle Border { get; } = new ElementStyle();

		public Color FocusHighlightColor { get; set; }
	}

	public class ComboBoxEx : ComboBox
	{
		public Color WatermarkColor { get; set; }

		/// <summary>
		/// Owner-drawn modes set by the designers get their items drawn here as plain text.
		/// </summary>
		protected override void OnDrawItem(DrawItemEventArgs e)
		{
			e.DrawBackground();
			if (e.Index >= 0)
			{
				TextRenderer.DrawText(e.Graphics, GetItemText(Items[e.Index]), e.Font, e.Bounds, e.ForeColor,
					RightToLeft == RightToLeft.Yes ? TextFormatFlags.Right | TextFormatFlags.RightToLeft : TextFormatFlags.Left);
			}
			e.DrawFocusRectangle();
			base.OnDrawItem(e);
		}
	}

	public class CheckBoxX : CheckBox
	{
	}

	public class DataGridViewX : DataGridView
	{
	}

	public class GroupPanel : Panel
	{
		public ElementStyle Style { get; } = new ElementStyle();

		public Color CanvasColor { get; set; }

		public eDotNetBarStyle ColorSchemeStyle { get; set; }
	}
}
