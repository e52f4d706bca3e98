/*
 * Wraps the progress bar ActiveX control for Windows Forms. AttachInterfaces fetches the control
 * into ocx, and Value forwards to it, throwing InvalidActiveXStateException while ocx is null.
 * CreateSink uses ocx to connect an event sink and stores the cookie that DetachSink later
 * disconnects.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Reflection;
using System.Security.Permissions;
using stdole;
using BriveVia;



using System.Runtime.CompilerServices;

namespace AxBriveVia {
	/// <summary>
	/// Hosts the progress bar control. It exposes only Value and subscribes to no events.
	/// </summary>
	[AxHost.ClsidAttribute("{c6ac4579-fbe2-4aa1-82f7-291c256e8fc8}")]
	[DesignTimeVisible(true)]
	public class AxBelrovioProgressBar : System.Windows.Forms.AxHost {
		BriveVia._BelrovioProgressBar ocx;
		AxBelrovioProgressBarEventMulticaster eventMulticaster;
		AxHost.ConnectionPointCookie cookie;
		/// <summary>
		/// This CLSID string must equal the ClsidAttribute value, or a different COM class is
		/// created.
		/// </summary>
		public AxBelrovioProgressBar() : base("c6ac4579-fbe2-4aa1-82f7-291c256e8fc8") {
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027072)]
		public virtual float Value { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Value", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Value; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Value", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.Value = value; 
			}
		}
		protected override void CreateSink() {
			try  { 
				eventMulticaster = new AxBelrovioProgressBarEventMulticaster(this);
				// Any failure is swallowed and leaves cookie unset.
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioProgressBar));
			} 
			catch ( Exception ) {
			} 
		}
		protected override void DetachSink() {
			try  { 
				// If CreateSink failed, cookie is null, and the resulting exception is swallowed
				// here as well.
				cookie.Disconnect();
			} 
			catch ( Exception ) {
			} 
		}
		protected override void AttachInterfaces() {
			try  { 
				// A failed cast leaves ocx null, so Value keeps throwing.
				ocx = (BriveVia._BelrovioProgressBar) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
	}
}
