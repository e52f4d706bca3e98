// Stand-in for the AxBelrovioReport ActiveX wrapper of the report control: a plain control that
// keeps its settings, the OcxState the designers hand it, and the report it was asked to view. It
// draws no report.
namespace AxBelrovioReport
{
	using System;
	using System.ComponentModel;
	using System.Windows.Forms;

	public delegate void __BelrovioReport1_InvokeViewEventHandler(object sender, __BelrovioReport1_InvokeViewEvent e);

	public delegate void __BelrovioReport1_InvokeClearShowEventHandler(object sender, __BelrovioReport1_InvokeClearShowEvent e);

	public delegate void __BelrovioReport1_DblClickEventHandler(object sender, __BelrovioReport1_DblClickEvent e);

	public class AxBelrovioReport1 : Control, ISupportInitialize
	{
		private int reportID = -1;
		private string paramStr = "";
		private string invokerValueStr = "";

		public event __BelrovioReport1_DblClickEventHandler DblClick;

		// Raised by the real control for its report rows; the stand-in shows no rows.
#pragma warning disable CS0067
		public event __BelrovioReport1_InvokeViewEventHandler InvokeView;

		public event __BelrovioReport1_InvokeClearShowEventHandler InvokeClearShow;

		public event EventHandler ViewCelChange;
#pragma warning restore CS0067

		public AxHost.State OcxState { get; set; }

		public int OperationMode { get; set; }

		public int UserID { get; set; }

		public int EmployeeID { get; set; }

		public int PositionID { get; set; }

		public string OleConnectionString { get; set; } = "";

		/// <summary>
		/// The where clause that picks out the record of the current row.
		/// </summary>
		public string UniqueWC { get; set; } = "";

		public void BeginInit()
		{
		}

		public void EndInit()
		{
		}

		public void View(int ID, string ParamStr = "", string InvokerValueStr = "")
		{
			reportID = ID;
			paramStr = ParamStr;
			invokerValueStr = InvokerValueStr;
		}

		protected override void OnDoubleClick(EventArgs e)
		{
			base.OnDoubleClick(e);
			DblClick?.Invoke(this, new __BelrovioReport1_DblClickEvent(false));
		}

		public void setNull()
		{
			reportID = -1;
			paramStr = "";
			invokerValueStr = "";
			UniqueWC = "";
		}
	}

	public class __BelrovioReport1_InvokeViewEvent
	{
		public int formTypeID;
		public string uniqueWC;
		public string invokedValueStr;

		public __BelrovioReport1_InvokeViewEvent(int formTypeID, string uniqueWC, string invokedValueStr)
		{
			this.formTypeID = formTypeID;
			this.uniqueWC = uniqueWC;
			this.invokedValueStr = invokedValueStr;
		}
	}

	public class __BelrovioReport1_InvokeClearShowEvent
	{
		public int formTypeID;
		public string invokedValueStr;

		public __BelrovioReport1_InvokeClearShowEvent(int formTypeID, string invokedValueStr)
		{
			this.formTypeID = formTypeID;
			this.invokedValueStr = invokedValueStr;
		}
	}

	public class __BelrovioReport1_DblClickEvent
	{
		public bool cancel;

		public __BelrovioReport1_DblClickEvent(bool cancel)
		{
			this.cancel = cancel;
		}
	}
}
