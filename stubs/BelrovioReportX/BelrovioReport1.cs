// Stand-in for the BelrovioReportX report control: a plain control that keeps its settings and
// the report it was asked to view. It draws no report.
namespace BelrovioReportX
{
	using System;
	using System.Windows.Forms;

	public delegate void myDblClickEventHandler(object sender, ref bool cancel);

	public delegate void myInvokeViewEventHandler(object sender, int FormTypeID, string UniqueWC, string InvokedValueStr);

	public delegate void myInvokeClearShowEventHandler(object sender, int FormTypeID, string InvokedValueStr);

	public delegate void myViewCelChangeEventHandler(object sender);

	public class BelrovioReport1 : Control
	{
		private int reportID = -1;
		private string paramStr = "";
		private string invokerValueStr = "";

		public event myDblClickEventHandler myDblClick;

		// Raised by the real control for its report rows; the stand-in shows no rows.
#pragma warning disable CS0067
		public event myInvokeViewEventHandler myInvokeView;

		public event myInvokeClearShowEventHandler myInvokeClearShow;

		public event myViewCelChangeEventHandler myViewCelChange;
#pragma warning restore CS0067

		public int OperationMode { get; set; }

		public int UserID { get; set; }

		public int EmployeeID { get; set; }

		public int PositionID { get; set; }

		public string OleConnectionString { get; set; } = "";

		/// <summary>
		/// The where clause that picks out the record of the current row.
		/// </summary>
		public string UniqueWC { get; set; } = "";

		public void View(int ID, string ParamStr, string InvokerValueStr)
		{
			reportID = ID;
			paramStr = ParamStr;
			invokerValueStr = InvokerValueStr;
		}

		public void setNull()
		{
			reportID = -1;
			paramStr = "";
			invokerValueStr = "";
			UniqueWC = "";
		}

		protected override void OnDoubleClick(EventArgs e)
		{
			base.OnDoubleClick(e);
			bool cancel = false;
			myDblClick?.Invoke(this, ref cancel);
		}
	}
}
