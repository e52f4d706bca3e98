// Stand-in for DevComponents.DotNetBar's ribbon, explorer bar and dock site: plain containers that
// show the items they are given as plain buttons.
namespace DevComponents.DotNetBar
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;

	/// <summary>
	/// Shows a strip of tab buttons above its panels; clicking a tab checks it and shows only its
	/// panel.
	/// </summary>
	public class RibbonControl : Control
	{
		private readonly FlowLayoutPanel tabStrip = new FlowLayoutPanel();

		public RibbonControl()
		{
			tabStrip.Dock = DockStyle.Top;
			tabStrip.Height = 25;
			tabStrip.WrapContents = false;
			Controls.Add(tabStrip);
			Items.ItemAdded += ShowTab;
		}

		public SubItemsCollection Items { get; } = new SubItemsCollection();
		public Font KeyTipsFont { get; set; }
		public eDotNetBarStyle Style { get; set; }
		public int TabGroupHeight { get; set; }

		/// <summary>
		/// Keeps the tab strip last in z-order, so it is docked before the panels fill the rest.
		/// </summary>
		protected override void OnControlAdded(ControlEventArgs e)
		{
			base.OnControlAdded(e);
			if (e.Control != tabStrip) tabStrip.SendToBack();
		}

		private void ShowTab(BaseItem item)
		{
			tabStrip.Controls.Add(new ItemButton(item));
			item.Click += TabClick;
		}

		private void TabClick(object sender, EventArgs e)
		{
			foreach (BaseItem item in Items)
			{
				RibbonTabItem tab = item as RibbonTabItem;
				if (tab == null) continue;
				tab.Checked = tab == sender;
				if (tab.Panel != null) tab.Panel.Visible = tab.Checked;
			}
		}
	}

	public class RibbonPanel : Panel
	{
		public eDotNetBarStyle ColorSchemeStyle { get; set; }
	}

	public class RibbonBar : FlowLayoutPanel
	{
		public RibbonBar()
		{
			WrapContents = false;
			Items.ItemAdded += item => Controls.Add(new ItemButton(item));
		}

		public SubItemsCollection Items { get; } = new SubItemsCollection();
		public bool AutoOverflowEnabled { get; set; }
		public eDotNetBarStyle Style { get; set; }
		public bool ThemeAware { get; set; }
		public bool TitleVisible { get; set; }
		public bool AutoSizeItems { get; set; }
		public Font KeyTipsFont { get; set; }
		public bool ResizeItemsToFit { get; set; }
	}

	/// <summary>
	/// Shows each group as its title followed by its items' buttons, one group under another;
	/// items added to a group later appear in that group.
	/// </summary>
	public class ExplorerBar : FlowLayoutPanel, ISupportInitialize
	{
		public ExplorerBar()
		{
			FlowDirection = FlowDirection.TopDown;
			WrapContents = false;
			AutoScroll = true;
			Groups.ItemAdded += ShowGroup;
		}

		public SubItemsCollection Groups { get; } = new SubItemsCollection();
		public ElementStyle BackStyle { get; } = new ElementStyle();
		public int ContentMargin { get; set; }
		public ImageList GroupImages { get; set; }
		public ImageList Images { get; set; }
		public int GroupSpacing { get; set; }
		public eExplorerBarStockStyle StockStyle { get; set; }

		public void BeginInit()
		{
			SuspendLayout();
		}

		public void EndInit()
		{
			ResumeLayout();
		}

		private void ShowGroup(BaseItem group)
		{
			FlowLayoutPanel view = new FlowLayoutPanel();
			view.FlowDirection = FlowDirection.TopDown;
			view.WrapContents = false;
			view.AutoSize = true;
			Label title = new Label();
			title.AutoSize = true;
			title.Font = new Font(Font, FontStyle.Bold);
			view.Controls.Add(title);
			EventHandler mirror = delegate
			{
				title.Text = group.Text;
				view.Visible = group.Visible;
			};
			group.DisplayChanged += mirror;
			mirror(group, EventArgs.Empty);
			ExplorerBarGroupItem explorerGroup = group as ExplorerBarGroupItem;
			if (explorerGroup != null)
			{
				foreach (BaseItem item in explorerGroup.SubItems)
				{
					view.Controls.Add(new ItemButton(item));
				}
				explorerGroup.SubItems.ItemAdded += item => view.Controls.Add(new ItemButton(item));
			}
			Controls.Add(view);
		}
	}

	public class DockSite : Control
	{
	}
}
