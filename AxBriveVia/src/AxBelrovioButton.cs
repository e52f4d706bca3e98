/*
 * Hosts a button ActiveX control in Windows Forms and turns its COM events into .NET events.
 * AxHost creates the control from the CLSID, AttachInterfaces then stores its interface in ocx,
 * and CreateSink connects an AxBelrovioButtonEventMulticaster to the control's event interface.
 * The multicaster calls RaiseOnClickEvent or RaiseOnMouseMoveEvent here, and those run the
 * handlers added to ClickEvent or MouseMoveEvent. Both properties need ocx and throw
 * InvalidActiveXStateException while it is null.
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
	[AxHost.ClsidAttribute("{ebf3fd68-4160-44ea-a41d-068db2dd747f}")]
	[DesignTimeVisible(true)]
	[DefaultEvent("ClickEvent")]
	public class AxBelrovioButton : System.Windows.Forms.AxHost {
		/// <summary>
		/// Null until AttachInterfaces succeeds. A failed cast is swallowed there, so ocx then
		/// stays null and every property throws.
		/// </summary>
		BriveVia._BelrovioButton ocx;
		AxBelrovioButtonEventMulticaster eventMulticaster;
		/// <summary>
		/// Set by CreateSink and used by DetachSink to end the event connection.
		/// </summary>
		AxHost.ConnectionPointCookie cookie;
		public AxBelrovioButton() : base("ebf3fd68-4160-44ea-a41d-068db2dd747f") {
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027073)]
		public virtual string Caption { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Caption; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.Caption = value; 
			}
		}
		/// <summary>
		/// Reads and writes the control's own Enabled, apart from the inherited Control.Enabled,
		/// which this property does not touch.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027072)]
		public virtual bool CtlEnabled { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("CtlEnabled", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Enabled; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("CtlEnabled", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.Enabled = value; 
			}
		}
		/// <summary>
		/// The accessors are synchronized, so handler adds and removes on one instance are
		/// serialized by a lock on that instance.
		/// </summary>
		public event  System.EventHandler ClickEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnClickEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnClickEvent -= value;}
		}
		System.EventHandler _OnClickEvent;
		public event  __BelrovioButton_MouseMoveEventHandler MouseMoveEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnMouseMoveEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnMouseMoveEvent -= value;}
		}
		__BelrovioButton_MouseMoveEventHandler _OnMouseMoveEvent;
		protected override void CreateSink() {
			try  { 
				eventMulticaster = new AxBelrovioButtonEventMulticaster(this);
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioButton));
			} 
			catch ( Exception ) {
			} 
		}
		protected override void DetachSink() {
			try  { 
				// Any exception is caught here, including the one raised when cookie is null
				// because CreateSink did not finish.
				cookie.Disconnect();
			} 
			catch ( Exception ) {
			} 
		}
		protected override void AttachInterfaces() {
			try  { 
				ocx = (BriveVia._BelrovioButton) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
		internal void RaiseOnClickEvent(object sender, EventArgs e) {
			if (_OnClickEvent != null) { _OnClickEvent(sender, e); }
		}
		internal void RaiseOnMouseMoveEvent(object sender, __BelrovioButton_MouseMoveEvent e) {
			if (_OnMouseMoveEvent != null) { _OnMouseMoveEvent(sender, e); }
		}
	}
	/// <summary>
	/// Carries one mouse-move call. The fields are public and writable, so a handler can change
	/// them, and the multicaster copies them back to the control.
	/// </summary>
	public class __BelrovioButton_MouseMoveEvent{
		public short button;
		public short shift;
		public float x;
		public float y;
		public __BelrovioButton_MouseMoveEvent(short button,short shift,float x,float y) {
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	
	}
}
