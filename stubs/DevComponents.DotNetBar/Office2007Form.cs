// Stand-in for DevComponents.DotNetBar's Office2007Form: a plain Windows Forms Form that keeps the
// icon tooltip the designers set.
namespace DevComponents.DotNetBar
{
	using System.Windows.Forms;

	public class Office2007Form : Form
	{
		public string IconTooltip { get; set; } = "";
	}
}
