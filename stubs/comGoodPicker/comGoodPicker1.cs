// Stand-in for the comGoodPicker COM class, a dialog in which the user picks a good. It keeps the
// connection and user values it is given; it has no dialog, so Clearshow clears the previous pick
// and leaves it empty.
namespace comGoodPicker
{
	using System.Runtime.InteropServices;

	[ProgId("comGoodPicker.comGoodPicker1")]
	public class comGoodPicker1
	{
		public string OLEConnectionString { get; set; } = "";

		public short UserID { get; set; }

		public short PositionID { get; set; }

		public short EmployeeID { get; set; }

		public string GoodBarcode { get; private set; } = "";

		public string GoodTitle { get; private set; } = "";

		public void Clearshow()
		{
			GoodBarcode = "";
			GoodTitle = "";
		}
	}
}
