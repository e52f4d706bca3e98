// Stand-in for DevComponents.DotNetBar's items (buttons, ribbon tabs, colour picker, explorer
// groups, dock items): non-control components that keep the properties the forms set and raise
// Click when the bar that holds them has their button clicked.
namespace DevComponents.DotNetBar
{
	using System;
	using System.Collections.ObjectModel;
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;

	/// <summary>
	/// Items are shown as plain Windows Forms buttons built by ItemButton, which mirrors text,
	/// visibility, enabled state, cursor, image, image position, fore colour and a tab's checked
	/// state each time DisplayChanged fires; a click on that button reaches Click through
	/// RaiseClick and the virtual OnClick. SubItemsCollection raises ItemAdded from InsertItem, so
	/// the owning bar adds one button per item as it is added. ColorPickerDropDown, when
	/// AutoExpandOnClick is set, swaps its drop-down for a ColorDialog, raising ColorPreview once
	/// before SelectedColor changes. The other properties are only stored.
	/// </summary>
	public class BaseItem : Component
	{
		private string text = "";
		private bool enabled = true;
		private bool visible = true;
		private Cursor cursor;

		public event EventHandler Click;

		public event EventHandler EnabledChanged;

		/// <summary>
		/// Raised when something the holding bar shows (text, visibility, state, image) changes.
		/// </summary>
		internal event EventHandler DisplayChanged;

		public string Name { get; set; } = "";

		public object Tag { get; set; }

		public bool BeginGroup { get; set; }

		public string Text
		{
			get { return text; }
			set { text = value; OnDisplayChanged(); }
		}

		public bool Enabled
		{
			get { return enabled; }
			set
			{
				if (enabled == value) return;
				enabled = value;
				OnDisplayChanged();
				EnabledChanged?.Invoke(this, EventArgs.Empty);
			}
		}

		public bool Visible
		{
			get { return visible; }
			set { visible = value; OnDisplayChanged(); }
		}

		public Cursor Cursor
		{
			get { return cursor; }
			set { cursor = value; OnDisplayChanged(); }
		}

		internal void RaiseClick()
		{
			OnClick(EventArgs.Empty);
		}

		protected virtual void OnClick(EventArgs e)
		{
			Click?.Invoke(this, e);
		}

		protected void OnDisplayChanged()
		{
			DisplayChanged?.Invoke(this, EventArgs.Empty);
		}
	}

	public class ButtonItem : BaseItem
	{
		private Image image;
		private Color foreColor = Color.Empty;
		private eImagePosition imagePosition = eImagePosition.Left;

		public ButtonItem()
		{
		}

		public ButtonItem(string sItemName, string ItemText)
		{
			Name = sItemName;
			Text = ItemText;
		}

		public Image Image
		{
			get { return image; }
			set { image = value; OnDisplayChanged(); }
		}

		public Color ForeColor
		{
			get { return foreColor; }
			set { foreColor = value; OnDisplayChanged(); }
		}

		public eImagePosition ImagePosition
		{
			get { return imagePosition; }
			set { imagePosition = value; OnDisplayChanged(); }
		}

		public Image HoverImage { get; set; }
		public Image PressedImage { get; set; }
		public int ImagePaddingHorizontal { get; set; }
		public eButtonStyle ButtonStyle { get; set; }
		public Color HotForeColor { get; set; }
		public bool ThemeAware { get; set; }
		public bool RibbonWordWrap { get; set; }
		public eHotTrackingStyle HotTrackingStyle { get; set; }
		public bool HotFontUnderline { get; set; }
	}

	public class RibbonTabItem : ButtonItem
	{
		private bool isChecked;

		public RibbonPanel Panel { get; set; }

		public bool Checked
		{
			get { return isChecked; }
			set { isChecked = value; OnDisplayChanged(); }
		}
	}

	public delegate void ColorPreviewEventHandler(object sender, ColorPreviewEventArgs e);

	public class ColorPreviewEventArgs : EventArgs
	{
		public readonly Color Color;

		public ColorPreviewEventArgs(Color color)
		{
			Color = color;
		}
	}

	/// <summary>
	/// Its drop-down is a colour dialog: clicking the button opens it when AutoExpandOnClick is set,
	/// and the colour chosen there becomes SelectedColor.
	/// </summary>
	public class ColorPickerDropDown : ButtonItem
	{
		private Color selectedColor = Color.Empty;

		public event EventHandler SelectedColorChanged;

		public event ColorPreviewEventHandler ColorPreview;

		private bool expanded;

		public event EventHandler ExpandChange;

		public bool AutoExpandOnClick { get; set; }

		public bool Expanded
		{
			get { return expanded; }
			set
			{
				if (expanded == value) return;
				expanded = value;
				ExpandChange?.Invoke(this, EventArgs.Empty);
			}
		}

		public Color SelectedColor
		{
			get { return selectedColor; }
			set
			{
				if (selectedColor == value) return;
				selectedColor = value;
				SelectedColorChanged?.Invoke(this, EventArgs.Empty);
			}
		}

		protected override void OnClick(EventArgs e)
		{
			base.OnClick(e);
			if (!AutoExpandOnClick) return;
			Expanded = true;
			using (ColorDialog dialog = new ColorDialog())
			{
				dialog.Color = selectedColor;
				if (dialog.ShowDialog() == DialogResult.OK)
				{
					ColorPreview?.Invoke(this, new ColorPreviewEventArgs(dialog.Color));
					SelectedColor = dialog.Color;
				}
			}
			Expanded = false;
		}
	}

	public class ExplorerBarGroupItem : BaseItem
	{
		public SubItemsCollection SubItems { get; } = new SubItemsCollection();
		public ElementStyle BackStyle { get; } = new ElementStyle();
		public ElementStyle TitleStyle { get; } = new ElementStyle();
		public ElementStyle TitleHotStyle { get; } = new ElementStyle();
		public bool Expanded { get; set; }
		public Color ExpandBorderColor { get; set; }
		public Color ExpandForeColor { get; set; }
		public Color ExpandHotBorderColor { get; set; }
		public Color ExpandHotForeColor { get; set; }
		public Image Image { get; set; }
		public int SubItemsMargin { get; set; }
	}

	public class DockContainerItem : BaseItem
	{
	}

	public class SubItemsCollection : Collection<BaseItem>
	{
		/// <summary>
		/// Lets the bar or group that owns the collection show each item as it is added.
		/// </summary>
		internal event Action<BaseItem> ItemAdded;

		public void AddRange(BaseItem[] items)
		{
			foreach (BaseItem item in items)
			{
				Add(item);
			}
		}

		protected override void InsertItem(int index, BaseItem item)
		{
			base.InsertItem(index, item);
			ItemAdded?.Invoke(item);
		}
	}

	/// <summary>
	/// The plain button a bar shows for one item: it mirrors the item's text, image, state and
	/// visibility, and a click on it raises the item's Click.
	/// </summary>
	internal class ItemButton : Button
	{
		private readonly BaseItem item;

		public ItemButton(BaseItem item)
		{
			this.item = item;
			AutoSize = true;
			item.DisplayChanged += delegate { Mirror(); };
			Mirror();
		}

		private void Mirror()
		{
			Text = item.Text;
			Visible = item.Visible;
			Enabled = item.Enabled;
			if (item.Cursor != null) Cursor = item.Cursor;
			ButtonItem button = item as ButtonItem;
			if (button != null)
			{
				Image = button.Image;
				TextImageRelation = button.ImagePosition == eImagePosition.Top ? TextImageRelation.ImageAboveText : TextImageRelation.ImageBeforeText;
				if (!button.ForeColor.IsEmpty) ForeColor = button.ForeColor;
			}
			RibbonTabItem tab = item as RibbonTabItem;
			if (tab != null)
			{
				Font = new Font(Font, tab.Checked ? FontStyle.Bold : FontStyle.Regular);
			}
		}

		protected override void OnClick(EventArgs e)
		{
			base.OnClick(e);
			item.RaiseClick();
		}
	}
}
