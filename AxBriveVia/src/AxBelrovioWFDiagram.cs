/*
 * Wraps the workflow diagram ActiveX control. ClearShow and Reload forward to ocx and throw
 * InvalidActiveXStateException until AttachInterfaces has cast the control. CreateSink connects an
 * event sink to ocx, and DetachSink disconnects it. Both swallow every exception.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using BriveVia;

namespace AxBriveVia {

	/// <summary>
	/// Hosts the workflow diagram control. It raises no .NET events, although a sink is still
	/// connected, as for AxBelrovioProgressBar.
	/// </summary>
	[AxHost.ClsidAttribute("{eb49fe66-2d7e-4a26-96e5-37a8c84f843f}")]
	[DesignTimeVisible(true)]
	public class AxBelrovioWFDiagram : System.Windows.Forms.AxHost {
		BriveVia._BelrovioWFDiagram ocx;
		AxBelrovioWFDiagramEventMulticaster eventMulticaster;
		AxHost.ConnectionPointCookie cookie;
		/// <summary>
		/// The CLSID passed here must match the ClsidAttribute above.
		/// </summary>
		public AxBelrovioWFDiagram() : base("eb49fe66-2d7e-4a26-96e5-37a8c84f843f") {
		}
		public virtual bool ClearShow() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ClearShow", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.ClearShow();
		}
		public virtual void Reload() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Reload", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.Reload();
		}
		protected override void CreateSink() {
			try  { 
				eventMulticaster = new AxBelrovioWFDiagramEventMulticaster(this);
				// Needs ocx already set. Any failure is swallowed, leaving cookie null.
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioWFDiagram));
			} 
			catch ( Exception ) {
			} 
		}
		protected override void DetachSink() {
			try  { 
				// A null cookie makes this throw, and that exception is swallowed too.
				cookie.Disconnect();
			} 
			catch ( Exception ) {
			} 
		}
		protected override void AttachInterfaces() {
			try  { 
				// A failed cast leaves ocx null, so ClearShow and Reload keep throwing.
				ocx = (BriveVia._BelrovioWFDiagram) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
	}
}
