/*
 * Wraps a COM entity picker in a Windows Forms AxHost. Three properties and the SetNull method
 * forward to ocx, each throwing InvalidActiveXStateException while ocx is null. AttachInterfaces
 * sets ocx, and CreateSink then connects an AxBelrovioEntityPickerEventMulticaster to the
 * control's __BelrovioEntityPicker interface. That multicaster calls the internal RaiseOn methods,
 * which invoke the public events with the wrapper as sender. Key data travels in the writable
 * argument classes at the end, and the multicaster copies their fields back to the control after
 * the handlers run.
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
	/// Hosts the entity picker control. Every member forwards to ocx and throws
	/// InvalidActiveXStateException until the control's interfaces are attached.
	/// </summary>
	[AxHost.ClsidAttribute("{8d943143-dc33-42f3-8d76-95b0b41482d6}")]
	[DesignTimeVisible(true)]
	[DefaultEvent("KeyDownEvent")]
	public class AxBelrovioEntityPicker : System.Windows.Forms.AxHost {
		/// <summary>
		/// Null until AttachInterfaces succeeds, and every member tests it before forwarding.
		/// </summary>
		BriveVia._BelrovioEntityPicker ocx;
		AxBelrovioEntityPickerEventMulticaster eventMulticaster;
		/// <summary>
		/// Set by CreateSink and disconnected by DetachSink. It stays null if CreateSink threw
		/// before assigning it.
		/// </summary>
		AxHost.ConnectionPointCookie cookie;
		/// <summary>
		/// AxHost creates the COM control from this CLSID string, which must name the same class as
		/// the ClsidAttribute above.
		/// </summary>
		public AxBelrovioEntityPicker() : base("8d943143-dc33-42f3-8d76-95b0b41482d6") {
		}
		/// <summary>
		/// FormID and FormTypeID pass any int, including 0 and negatives, to the control unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027074)]
		public virtual int FormID { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FormID", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.FormID; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FormID", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.FormID = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027073)]
		public virtual int FormTypeID { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FormTypeID", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.FormTypeID; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FormTypeID", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.FormTypeID = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027072)]
		public virtual string OLEConnectionString { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.OLEConnectionString; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertySet); }
				// The string is handed to the control as given, including null or empty, and no
				// check is made here.
				ocx.OLEConnectionString = value; 
			}
		}
		/// <summary>
		/// The Event suffix keeps the key events apart from the inherited Control key events.
		/// </summary>
		public event  __BelrovioEntityPicker_KeyDownEventHandler KeyDownEvent {
			// Synchronized locks on this instance, so concurrent subscribes and unsubscribes
			// cannot lose handlers.
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyDownEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyDownEvent -= value;}
		}
		__BelrovioEntityPicker_KeyDownEventHandler _OnKeyDownEvent;
		public event  __BelrovioEntityPicker_KeyPressEventHandler KeyPressEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyPressEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyPressEvent -= value;}
		}
		__BelrovioEntityPicker_KeyPressEventHandler _OnKeyPressEvent;
		public event  __BelrovioEntityPicker_KeyUpEventHandler KeyUpEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyUpEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyUpEvent -= value;}
		}
		__BelrovioEntityPicker_KeyUpEventHandler _OnKeyUpEvent;
		public event  System.EventHandler Change {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnChange += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnChange -= value;}
		}
		System.EventHandler _OnChange;
		public event  System.EventHandler DblClick {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnDblClick += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnDblClick -= value;}
		}
		System.EventHandler _OnDblClick;
		/// <summary>
		/// Returns whatever the control hands back, unconverted.
		/// </summary>
		public virtual object SetNull() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetNull", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.SetNull();
		}
		protected override void CreateSink() {
			try  { 
				eventMulticaster = new AxBelrovioEntityPickerEventMulticaster(this);
				// Each call builds a fresh multicaster, and ocx, set earlier by AttachInterfaces,
				// is the event source given to the cookie.
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioEntityPicker));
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
				ocx = (BriveVia._BelrovioEntityPicker) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
		internal void RaiseOnKeyDownEvent(object sender, __BelrovioEntityPicker_KeyDownEvent e) {
			// The multicaster calls this with the wrapper as sender and reads e back afterwards,
			// so any change a handler makes to keyCode or shift reaches the control.
			if (_OnKeyDownEvent != null) { _OnKeyDownEvent(sender, e); }
		}
		internal void RaiseOnKeyPressEvent(object sender, __BelrovioEntityPicker_KeyPressEvent e) {
			if (_OnKeyPressEvent != null) { _OnKeyPressEvent(sender, e); }
		}
		internal void RaiseOnKeyUpEvent(object sender, __BelrovioEntityPicker_KeyUpEvent e) {
			if (_OnKeyUpEvent != null) { _OnKeyUpEvent(sender, e); }
		}
		internal void RaiseOnChange(object sender, EventArgs e) {
			if (_OnChange != null) { _OnChange(sender, e); }
		}
		internal void RaiseOnDblClick(object sender, EventArgs e) {
			if (_OnDblClick != null) { _OnDblClick(sender, e); }
		}
	}
	/// <summary>
	/// Carries the control's key code and shift state as 16-bit values.
	/// </summary>
	public class __BelrovioEntityPicker_KeyDownEvent{
		/// <summary>
		/// The fields are writable because the multicaster copies them back to the control once the
		/// handlers return.
		/// </summary>
		public short keyCode;
		public short shift;
		public __BelrovioEntityPicker_KeyDownEvent(short keyCode,short shift) {
			this.keyCode = keyCode;
			this.shift = shift;
		}
	
	}
	/// <summary>
	/// Carries the control's character code as a 16-bit value.
	/// </summary>
	public class __BelrovioEntityPicker_KeyPressEvent{
		public short keyAscii;
		public __BelrovioEntityPicker_KeyPressEvent(short keyAscii) {
			this.keyAscii = keyAscii;
		}
	
	}
	/// <summary>
	/// Same shape as the key-down arguments.
	/// </summary>
	public class __BelrovioEntityPicker_KeyUpEvent{
		public short keyCode;
		public short shift;
		public __BelrovioEntityPicker_KeyUpEvent(short keyCode,short shift) {
			this.keyCode = keyCode;
			this.shift = shift;
		}
	
	}
}
