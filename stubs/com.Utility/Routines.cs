// Stand-in for com.Utility's Routines: a Farsi (right-to-left) message box.
namespace com.Utility
{
	using System.Windows.Forms;

	public static class Routines
	{
		public static DialogResult ShowMessageBoxFa(string text, string title, MessageBoxButtons buttons, MessageBoxIcon icon)
		{
			return MessageBox.Show(text, title, buttons, icon, MessageBoxDefaultButton.Button1,
				MessageBoxOptions.RtlReading | MessageBoxOptions.RightAlign);
		}
	}
}
