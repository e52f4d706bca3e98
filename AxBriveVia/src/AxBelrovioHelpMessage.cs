/*
 * Wraps a COM help message popup in a Windows Forms AxHost. The x and Y coordinates and the
 * Message text forward to ocx, and Display calls the control's Display method. AttachInterfaces
 * sets ocx, and every member throws InvalidActiveXStateException while ocx is null. CreateSink and
 * DetachSink connect and disconnect an AxBelrovioHelpMessageEventMulticaster through a
 * ConnectionPointCookie, though this class declares no events of its own.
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
	/// Hosts the help message popup. Position and text are forwarded as plain properties.
	/// </summary>
	[AxHost.ClsidAttribute("{752842cc-c497-4f1d-b139-0e1bc0babde8}")]
	[DesignTimeVisible(true)]
	public class AxBelrovioHelpMessage : System.Windows.Forms.AxHost {
		/// <summary>
		/// Null until AttachInterfaces succeeds, which every member tests before forwarding.
		/// </summary>
		BriveVia._BelrovioHelpMessage ocx;
		AxBelrovioHelpMessageEventMulticaster eventMulticaster;
		AxHost.ConnectionPointCookie cookie;
		/// <summary>
		/// AxHost creates the COM control from this CLSID string, which must name the same class as
		/// the ClsidAttribute above.
		/// </summary>
		public AxBelrovioHelpMessage() : base("752842cc-c497-4f1d-b139-0e1bc0babde8") {
		}
		/// <summary>
		/// The lowercase name and DispId follow the control's own member x.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027074)]
		public virtual float x { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("x", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.x; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("x", AxHost.ActiveXInvokeKind.PropertySet); }
				// x and Y are floats passed unchanged, with no unit conversion or range check on
				// this side.
				ocx.x = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027073)]
		public virtual float Y { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Y", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Y; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Y", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.Y = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027072)]
		public virtual string Message { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Message", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Message; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Message", AxHost.ActiveXInvokeKind.PropertySet); }
				// Setting Message before the control is attached throws, and the value is not kept
				// on the host.
				ocx.Message = value; 
			}
		}
		/// <summary>
		/// Display returns whatever the control returns, as a plain object.
		/// </summary>
		public virtual object Display() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Display", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.Display();
		}
		protected override void CreateSink() {
			try  { 
				eventMulticaster = new AxBelrovioHelpMessageEventMulticaster(this);
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioHelpMessage));
			} 
			catch ( Exception ) {
			} 
		}
		protected override void DetachSink() {
			try  { 
				// If CreateSink never assigned cookie, this call throws on null and the catch
				// absorbs it.
				cookie.Disconnect();
			} 
			catch ( Exception ) {
			} 
		}
		protected override void AttachInterfaces() {
			try  { 
				// If the cast fails, the catch leaves ocx null, so every member throws
				// InvalidActiveXStateException afterwards.
				ocx = (BriveVia._BelrovioHelpMessage) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
	}
}
