/*
 * Hosts a time entry ActiveX control in Windows Forms and exposes its hour, minute, colors, font
 * and time value methods. AxHost creates the control from the CLSID, and AttachInterfaces stores
 * its interface in ocx. CreateSink then connects an AxBelrovioTimeEventMulticaster, so the
 * control's events can reach the Raise methods and from there the handlers on Change, DblClick,
 * KeyDownEvent and KeyPressEvent. Font is mirrored in the base control and forwarded when a
 * control is attached. Every other member needs ocx and throws InvalidActiveXStateException while
 * it is null.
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
	[AxHost.ClsidAttribute("{51d19803-6af7-483a-9b36-3dff90ab0fac}")]
	[DesignTimeVisible(true)]
	[DefaultEvent("Change")]
	public class AxBelrovioTime : System.Windows.Forms.AxHost {
		/// <summary>
		/// Null until AttachInterfaces casts the result of GetOcx. A failed cast is caught, which
		/// leaves it null.
		/// </summary>
		BriveVia._BelrovioTime ocx;
		AxBelrovioTimeEventMulticaster eventMulticaster;
		AxHost.ConnectionPointCookie cookie;
		public AxBelrovioTime() : base("51d19803-6af7-483a-9b36-3dff90ab0fac") {
		}
		/// <summary>
		/// Hour and Minute pass 16-bit values straight through, and no range check is done here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027076)]
		public virtual short Minute { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Minute", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Minute; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Minute", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.Minute = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027075)]
		public virtual short Hour { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Hour", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Hour; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Hour", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.Hour = value; 
			}
		}
		/// <summary>
		/// ComAliasName marks the COM type as an unsigned OLE color. GetColorFromOleColor and
		/// GetOleColorFromColor convert between it and System.Drawing.Color.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027074), ComAliasName("System.UInt32")]
		public virtual Color CtlForeColor { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("CtlForeColor", AxHost.ActiveXInvokeKind.PropertyGet); }
				return AxHost.GetColorFromOleColor(ocx.ForeColor); 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("CtlForeColor", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.ForeColor = AxHost.GetOleColorFromColor(value); 
			}
		}
		/// <summary>
		/// Reads and writes the control's own Enabled, not the inherited Control.Enabled.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027073)]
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
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027072), ComAliasName("System.UInt32")]
		public virtual Color CtlBackColor { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("CtlBackColor", AxHost.ActiveXInvokeKind.PropertyGet); }
				return AxHost.GetColorFromOleColor(ocx.BackColor); 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("CtlBackColor", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.BackColor = AxHost.GetOleColorFromColor(value); 
			}
		}
		/// <summary>
		/// DispId -512 is the standard font property id. The getter falls back to base.Font until
		/// ocx exists and PropsValid is true.
		/// </summary>
		[Browsable(true), DispId(-512), ComAliasName("stdole.StdFont"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override System.Drawing.Font Font { 
			get { 
				if (ocx != null && PropsValid()) { return AxHost.GetFontFromIFont(ocx.Font); }
				return base.Font; 
			}
			set { 
				// The base keeps the font first. The control gets it only when attached, converted
				// to an IFont and cast to StdFont.
				base.Font = value; 
				if (ocx != null) { ocx.Font = (stdole.StdFont)AxHost.GetIFontFromFont(value); }
			}
		}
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
		/// These events are separate from the inherited Control.KeyDown and KeyPress. Handlers
		/// receive the control's 16-bit codes in the event objects defined below.
		/// </summary>
		public event  __BelrovioTime_KeyDownEventHandler KeyDownEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyDownEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyDownEvent -= value;}
		}
		__BelrovioTime_KeyDownEventHandler _OnKeyDownEvent;
		public event  __BelrovioTime_KeyPressEventHandler KeyPressEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyPressEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyPressEvent -= value;}
		}
		__BelrovioTime_KeyPressEventHandler _OnKeyPressEvent;
		public virtual string GetTimeFormatted() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("GetTimeFormatted", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.GetTimeFormatted();
		}
		/// <summary>
		/// Returns the time from the control as a DateTime. SetTime takes the same type.
		/// </summary>
		public virtual System.DateTime GetTime() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("GetTime", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.GetTime();
		}
		public virtual short GetTimeValue() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("GetTimeValue", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.GetTimeValue();
		}
		/// <summary>
		/// The control receives timeValue by reference and may change it, so the caller sees the
		/// control's value after the call.
		/// </summary>
		public virtual bool SetTimeValue(ref short timeValue) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetTimeValue", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.SetTimeValue(ref timeValue);
		}
		public virtual void SetNull() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetNull", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.SetNull();
		}
		public virtual bool IsNull() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("IsNull", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.IsNull();
		}
		public virtual void SetTime(DateTime t) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetTime", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.SetTime(t);
		}
		public virtual void Clear() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Clear", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.Clear();
		}
		protected override void CreateSink() {
			try  { 
				eventMulticaster = new AxBelrovioTimeEventMulticaster(this);
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioTime));
			} 
			catch ( Exception ) {
			} 
		}
		protected override void DetachSink() {
			try  { 
				// Any exception is swallowed, including the one raised when cookie is null because
				// CreateSink did not finish.
				cookie.Disconnect();
			} 
			catch ( Exception ) {
			} 
		}
		protected override void AttachInterfaces() {
			try  { 
				// Runs once AxHost has the control. The cast fixes the interface that every
				// property and method here calls through.
				ocx = (BriveVia._BelrovioTime) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
		internal void RaiseOnChange(object sender, EventArgs e) {
			if (_OnChange != null) { _OnChange(sender, e); }
		}
		internal void RaiseOnDblClick(object sender, EventArgs e) {
			if (_OnDblClick != null) { _OnDblClick(sender, e); }
		}
		/// <summary>
		/// Each Raise method invokes the handlers with the given sender and does nothing when none
		/// is attached.
		/// </summary>
		internal void RaiseOnKeyDownEvent(object sender, __BelrovioTime_KeyDownEvent e) {
			if (_OnKeyDownEvent != null) { _OnKeyDownEvent(sender, e); }
		}
		internal void RaiseOnKeyPressEvent(object sender, __BelrovioTime_KeyPressEvent e) {
			if (_OnKeyPressEvent != null) { _OnKeyPressEvent(sender, e); }
		}
	}
	/// <summary>
	/// The fields are public and writable, so handlers may change them in place.
	/// </summary>
	public class __BelrovioTime_KeyDownEvent{
		public short keyCode;
		public short shift;
		public __BelrovioTime_KeyDownEvent(short keyCode,short shift) {
			this.keyCode = keyCode;
			this.shift = shift;
		}
	
	}
	/// <summary>
	/// Holds a character code as a 16-bit value, and a handler may overwrite keyAscii.
	/// </summary>
	public class __BelrovioTime_KeyPressEvent{
		public short keyAscii;
		public __BelrovioTime_KeyPressEvent(short keyAscii) {
			this.keyAscii = keyAscii;
		}
	
	}
}
