/*
 * Wraps an ActiveX currency entry box as a Windows Forms control. Properties and methods go
 * through the COM interface in ocx, and the control's mouse, key, click and change events come
 * back as .NET events. AttachInterfaces fills ocx from GetOcx. CreateSink then connects an
 * AxBelrovioCurrencyEventMulticaster, which turns each control callback into a call to one of the
 * internal RaiseOn methods here, and DetachSink drops that connection. The argument classes at the
 * end hold each event's values in public fields that handlers may change before the multicaster
 * copies them back.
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
	/// Hosts the currency entry control. Members forward to ocx; until the control's interfaces are
	/// attached they throw InvalidActiveXStateException, except Text, which keeps a host copy.
	/// </summary>
	[AxHost.ClsidAttribute("{8d534787-e46a-4158-842c-665f6dcb78f4}")]
	[DesignTimeVisible(true)]
	[DefaultEvent("MouseDownEvent")]
	public class AxBelrovioCurrency : System.Windows.Forms.AxHost {
		/// <summary>
		/// If GetOcx or the cast fails in AttachInterfaces, the failure is swallowed and this stays
		/// null. A bad attachment therefore shows up only as InvalidActiveXStateException on first
		/// use.
		/// </summary>
		BriveVia._BelrovioCurrency ocx;
		/// <summary>
		/// Built in CreateSink with this wrapper as its parent. The control calls it, and it calls
		/// the RaiseOn methods below.
		/// </summary>
		AxBelrovioCurrencyEventMulticaster eventMulticaster;
		/// <summary>
		/// Handle for the event connection, which DetachSink disconnects. It is null if CreateSink
		/// failed.
		/// </summary>
		AxHost.ConnectionPointCookie cookie;
		public AxBelrovioCurrency() : base("8d534787-e46a-4158-842c-665f6dcb78f4") {
		}
		/// <summary>
		/// Maps to the control's boolean RightToLeft; the Ctl prefix keeps it apart from the
		/// inherited Control.RightToLeft enum property.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027081)]
		public virtual bool CtlRightToLeft { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("CtlRightToLeft", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.RightToLeft; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("CtlRightToLeft", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.RightToLeft = value; 
			}
		}
		/// <summary>
		/// Forwards to the control's own Enabled flag. This is separate from the inherited
		/// Control.Enabled, which this wrapper leaves unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027080)]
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
		/// SelStart and SelLength go to the control unchecked. How a start past the end of the
		/// text, or a negative length, is handled is up to the control.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027079)]
		public virtual int SelStart { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SelStart", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.SelStart; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SelStart", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.SelStart = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027078)]
		public virtual int SelLength { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SelLength", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.SelLength; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SelLength", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.SelLength = value; 
			}
		}
		/// <summary>
		/// The control's own Text overrides Control.Text, as in AxBelrovioSearchTextBox, so callers
		/// that read Text get the control's string. Until the control's properties are usable it
		/// returns the host copy kept by the setter.
		/// </summary>
		[Browsable(true), DispId(1745027077), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override string Text { 
			get { 
				// PropsValid is AxHost's test that property calls can reach the control now.
				// Example: setting Text to "12.50" before attachment stores it only in base.Text,
				// so reads return "12.50". After attachment, reads ask the control, which was
				// never sent that string.
				if (ocx != null && PropsValid()) { return ocx.Text; }
				return base.Text; 
			}
			set { 
				// The host copy is updated first on every set. A fallback read still returns the
				// latest value even if the forward below throws.
				base.Text = value; 
				// Unlike the other setters, this does not throw when ocx is null; the value is
				// simply not sent, and this wrapper does not resend it later.
				if (ocx != null) { ocx.Text = value; }
			}
		}
		/// <summary>
		/// A VARIANT: the control decides whether a number, a string or null comes back.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027076)]
		public virtual object Value { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Value", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Value; 
			}
			set {
				// The object is passed as is, with no conversion or type check in the wrapper.
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Value", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.Value = value; 
			}
		}
		/// <summary>
		/// Only forwarded. The wrapper does not block its own key or mouse events while this is
		/// set.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027075)]
		public virtual bool Locked { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Locked", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Locked; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Locked", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.Locked = value; 
			}
		}
		/// <summary>
		/// A 16-bit code passed through unchanged. The wrapper defines no named values or range for
		/// it.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027074)]
		public virtual short Alignment { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Alignment", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Alignment; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Alignment", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.Alignment = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027073)]
		public virtual string SelText { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SelText", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.SelText; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SelText", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.SelText = value; 
			}
		}
		/// <summary>
		/// Set on the control alone. The inherited Font property of the host is not updated to
		/// match.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027072)]
		public virtual float FontSize { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FontSize", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.FontSize; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FontSize", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.FontSize = value; 
			}
		}
		/// <summary>
		/// The Event suffix keeps the mouse, click and key events apart from the inherited Control
		/// events of the same names, which have different handler types.
		/// </summary>
		public event  __BelrovioCurrency_MouseDownEventHandler MouseDownEvent {
			// As with every event accessor in this class, Synchronized locks on this instance, so
			// concurrent subscribe and unsubscribe calls do not lose handlers.
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnMouseDownEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnMouseDownEvent -= value;}
		}
		/// <summary>
		/// Null until the first handler is added; RaiseOnMouseDownEvent skips the call in that
		/// case.
		/// </summary>
		__BelrovioCurrency_MouseDownEventHandler _OnMouseDownEvent;
		public event  __BelrovioCurrency_MouseMoveEventHandler MouseMoveEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnMouseMoveEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnMouseMoveEvent -= value;}
		}
		__BelrovioCurrency_MouseMoveEventHandler _OnMouseMoveEvent;
		public event  __BelrovioCurrency_MouseUpEventHandler MouseUpEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnMouseUpEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnMouseUpEvent -= value;}
		}
		__BelrovioCurrency_MouseUpEventHandler _OnMouseUpEvent;
		/// <summary>
		/// Handlers get an empty EventArgs with no old or new value, so they must read Text or
		/// Value themselves.
		/// </summary>
		public event  System.EventHandler Change {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnChange += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnChange -= value;}
		}
		System.EventHandler _OnChange;
		public event  System.EventHandler ClickEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnClickEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnClickEvent -= value;}
		}
		System.EventHandler _OnClickEvent;
		public event  System.EventHandler DblClick {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnDblClick += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnDblClick -= value;}
		}
		System.EventHandler _OnDblClick;
		public event  __BelrovioCurrency_KeyDownEventHandler KeyDownEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyDownEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyDownEvent -= value;}
		}
		__BelrovioCurrency_KeyDownEventHandler _OnKeyDownEvent;
		public event  __BelrovioCurrency_KeyPressEventHandler KeyPressEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyPressEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyPressEvent -= value;}
		}
		__BelrovioCurrency_KeyPressEventHandler _OnKeyPressEvent;
		public event  __BelrovioCurrency_KeyUpEventHandler KeyUpEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyUpEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyUpEvent -= value;}
		}
		__BelrovioCurrency_KeyUpEventHandler _OnKeyUpEvent;
		/// <summary>
		/// Returns whatever the control hands back, unconverted.
		/// </summary>
		public virtual object SetNull() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetNull", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.SetNull();
		}
		/// <summary>
		/// Asks the control each time; the wrapper keeps no null flag of its own.
		/// </summary>
		public virtual bool IsNull() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("IsNull", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.IsNull();
		}
		/// <summary>
		/// Unlike the Text property, this has no host-side fallback. It throws while ocx is null,
		/// and otherwise returns whatever the control reports.
		/// </summary>
		public virtual string getText() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("getText", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.getText();
		}
		/// <summary>
		/// Any failure in building the multicaster or connecting it is swallowed. Properties and
		/// methods still work, but none of the control's events then reach the events above.
		/// </summary>
		protected override void CreateSink() {
			try  { 
				eventMulticaster = new AxBelrovioCurrencyEventMulticaster(this);
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioCurrency));
			} 
			catch ( Exception ) {
			} 
		}
		/// <summary>
		/// A null cookie after a failed CreateSink, or a failed disconnect, is caught here so
		/// teardown continues.
		/// </summary>
		protected override void DetachSink() {
			try  { 
				cookie.Disconnect();
			} 
			catch ( Exception ) {
			} 
		}
		/// <summary>
		/// GetOcx returns the hosted COM object. If it does not implement _BelrovioCurrency, the
		/// cast throws and ocx remains null.
		/// </summary>
		protected override void AttachInterfaces() {
			try  { 
				ocx = (BriveVia._BelrovioCurrency) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
		/// <summary>
		/// Each RaiseOn method calls its delegate directly on the caller's thread. Exceptions from
		/// handlers are not caught and flow back to the multicaster.
		/// </summary>
		internal void RaiseOnMouseDownEvent(object sender, __BelrovioCurrency_MouseDownEvent e) {
			if (_OnMouseDownEvent != null) { _OnMouseDownEvent(sender, e); }
		}
		internal void RaiseOnMouseMoveEvent(object sender, __BelrovioCurrency_MouseMoveEvent e) {
			if (_OnMouseMoveEvent != null) { _OnMouseMoveEvent(sender, e); }
		}
		internal void RaiseOnMouseUpEvent(object sender, __BelrovioCurrency_MouseUpEvent e) {
			if (_OnMouseUpEvent != null) { _OnMouseUpEvent(sender, e); }
		}
		internal void RaiseOnChange(object sender, EventArgs e) {
			if (_OnChange != null) { _OnChange(sender, e); }
		}
		internal void RaiseOnClickEvent(object sender, EventArgs e) {
			if (_OnClickEvent != null) { _OnClickEvent(sender, e); }
		}
		internal void RaiseOnDblClick(object sender, EventArgs e) {
			if (_OnDblClick != null) { _OnDblClick(sender, e); }
		}
		internal void RaiseOnKeyDownEvent(object sender, __BelrovioCurrency_KeyDownEvent e) {
			if (_OnKeyDownEvent != null) { _OnKeyDownEvent(sender, e); }
		}
		internal void RaiseOnKeyPressEvent(object sender, __BelrovioCurrency_KeyPressEvent e) {
			if (_OnKeyPressEvent != null) { _OnKeyPressEvent(sender, e); }
		}
		internal void RaiseOnKeyUpEvent(object sender, __BelrovioCurrency_KeyUpEvent e) {
			if (_OnKeyUpEvent != null) { _OnKeyUpEvent(sender, e); }
		}
	}
	/// <summary>
	/// Carries the control's button and shift values as 16-bit numbers and the pointer position as
	/// floats, with no conversion to Windows Forms types or units.
	/// </summary>
	public class __BelrovioCurrency_MouseDownEvent{
		/// <summary>
		/// These are public fields, not properties, so handlers can write them; the multicaster
		/// copies them back to the control after the handlers run.
		/// </summary>
		public short button;
		public short shift;
		public float x;
		public float y;
		public __BelrovioCurrency_MouseDownEvent(short button,short shift,float x,float y) {
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	
	}
	/// <summary>
	/// Same shape as the mouse-down arguments.
	/// </summary>
	public class __BelrovioCurrency_MouseMoveEvent{
		public short button;
		public short shift;
		public float x;
		public float y;
		public __BelrovioCurrency_MouseMoveEvent(short button,short shift,float x,float y) {
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	
	}
	/// <summary>
	/// Same shape as the mouse-down arguments.
	/// </summary>
	public class __BelrovioCurrency_MouseUpEvent{
		public short button;
		public short shift;
		public float x;
		public float y;
		public __BelrovioCurrency_MouseUpEvent(short button,short shift,float x,float y) {
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	
	}
	/// <summary>
	/// Carries the control's key code and shift state as 16-bit values.
	/// </summary>
	public class __BelrovioCurrency_KeyDownEvent{
		/// <summary>
		/// keyCode is the control's own 16-bit code, not a Windows Forms Keys value, and no
		/// conversion is done.
		/// </summary>
		public short keyCode;
		public short shift;
		public __BelrovioCurrency_KeyDownEvent(short keyCode,short shift) {
			this.keyCode = keyCode;
			this.shift = shift;
		}
	
	}
	/// <summary>
	/// Carries the control's character code as a 16-bit value.
	/// </summary>
	public class __BelrovioCurrency_KeyPressEvent{
		/// <summary>
		/// Whatever value this holds after the handlers run is passed back to the control through
		/// the multicaster's ref parameter.
		/// </summary>
		public short keyAscii;
		public __BelrovioCurrency_KeyPressEvent(short keyAscii) {
			this.keyAscii = keyAscii;
		}
	
	}
	/// <summary>
	/// Same shape as the key-down arguments.
	/// </summary>
	public class __BelrovioCurrency_KeyUpEvent{
		public short keyCode;
		public short shift;
		public __BelrovioCurrency_KeyUpEvent(short keyCode,short shift) {
			this.keyCode = keyCode;
			this.shift = shift;
		}
	
	}
}
