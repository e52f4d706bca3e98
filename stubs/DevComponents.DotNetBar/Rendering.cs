// Stand-in for DevComponents.DotNetBar's Office 2007 colour schemes and global renderer: changing
// the colour table records the scheme it was given, and the renderer hands it back.
namespace DevComponents.DotNetBar.Rendering
{
	public enum eOffice2007ColorScheme { Blue, Silver, Black }

	public class Office2007ColorTable
	{
		public eOffice2007ColorScheme InitialColorScheme { get; set; } = eOffice2007ColorScheme.Blue;
	}

	public class BaseRenderer
	{
	}

	public class Office2007Renderer : BaseRenderer
	{
		public Office2007ColorTable ColorTable { get; set; } = new Office2007ColorTable();
	}

	public static class GlobalManager
	{
		public static BaseRenderer Renderer { get; set; } = new Office2007Renderer();
	}
}

namespace DevComponents.DotNetBar
{
	using System.Drawing;
	using System.Windows.Forms;
	using DevComponents.DotNetBar.Rendering;

	public static class RibbonPredefinedColorSchemes
	{
		public static void ChangeOffice2007ColorTable(Control executingForm, eOffice2007ColorScheme colorScheme)
		{
			Office2007Renderer renderer = GlobalManager.Renderer as Office2007Renderer;
			if (renderer != null)
			{
				renderer.ColorTable.InitialColorScheme = colorScheme;
			}
		}

		/// <summary>
		/// The blend colour only tints the real library's drawing; the stand-in draws plain
		/// controls, so only the scheme is kept.
		/// </summary>
		public static void ChangeOffice2007ColorTable(Control executingForm, eOffice2007ColorScheme colorScheme, Color blendColor)
		{
			ChangeOffice2007ColorTable(executingForm, colorScheme);
		}
	}
}
