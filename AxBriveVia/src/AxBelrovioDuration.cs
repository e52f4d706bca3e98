using System;
using System.Drawing;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using BriveVia;

namespace AxBriveVia {

	/// <summary>
	/// Hosts the duration entry control. It exposes only methods, each forwarding to ocx and
	/// throwing InvalidActiveXStateException until the control's interfaces are attached.
	/// </summary>
	[AxHost.ClsidAttribute("{7e549e71-37c6-458e-84a9-b7e8264dc3b5}")]
	[DesignTimeVisible(true)]
	[DefaultEvent("Change")]
	public class AxBelrovioDuration : System.Windows.Forms.AxHost {
		BriveVia._BelrovioDuration ocx;
		AxBelrovioDurationEventMulticaster eventMulticaster;
		AxHost.ConnectionPointCookie cookie;
		public AxBelrovioDuration() : base("7e549e71-37c6-458e-84a9-b7e8264dc3b5") {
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
		/// The Event suffix keeps these apart from the inherited Control.KeyDown and KeyPress.
		/// </summary>
		public event  __BelrovioDuration_KeyDownEventHandler KeyDownEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyDownEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyDownEvent -= value;}
		}
		__BelrovioDuration_KeyDownEventHandler _OnKeyDownEvent;
		public event  __BelrovioDuration_KeyPressEventHandler KeyPressEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyPressEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyPressEvent -= value;}
		}
		__BelrovioDuration_KeyPressEventHandler _OnKeyPressEvent;
		public virtual void Clear() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Clear", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.Clear();
		}
		/// <summary>
		/// The duration comes back as a DateTime (an OLE DATE), not as a TimeSpan.
		/// </summary>
		public virtual System.DateTime GetDuration() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("GetDuration", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.GetDuration();
		}
		public virtual short GetDurationValue() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("GetDurationValue", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.GetDurationValue();
		}
		/// <summary>
		/// The control receives durationValue by reference and may change it. The caller sees the
		/// changed value after the call.
		/// </summary>
		public virtual bool SetDurationValue(ref short durationValue) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetDurationValue", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.SetDurationValue(ref durationValue);
		}
		public virtual void SetNull() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetNull", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.SetNull();
		}
		public virtual bool IsNull() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("IsNull", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.IsNull();
		}
		protected override void CreateSink() {
			try  { 
				eventMulticaster = new AxBelrovioDurationEventMulticaster(this);
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioDuration));
			} 
			catch ( Exception ) {
			} 
		}
		protected override void DetachSink() {
			try  { 
				cookie.Disconnect();
			} 
			catch ( Exception ) {
			} 
		}
		protected override void AttachInterfaces() {
			try  { 
				ocx = (BriveVia._BelrovioDuration) GetOcx(); 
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
		internal void RaiseOnKeyDownEvent(object sender, __BelrovioDuration_KeyDownEvent e) {
			if (_OnKeyDownEvent != null) { _OnKeyDownEvent(sender, e); }
		}
		internal void RaiseOnKeyPressEvent(object sender, __BelrovioDuration_KeyPressEvent e) {
			if (_OnKeyPressEvent != null) { _OnKeyPressEvent(sender, e); }
		}
	}
	/// <summary>
	/// Carries the control's key code and shift state as 16-bit values.
	/// </summary>
	public class __BelrovioDuration_KeyDownEvent{
		public short keyCode;
		public short shift;
		public __BelrovioDuration_KeyDownEvent(short keyCode,short shift) {
			this.keyCode = keyCode;
			this.shift = shift;
		}
	
	}
	/// <summary>
	/// Carries the control's character code as a 16-bit value.
	/// </summary>
	public class __BelrovioDuration_KeyPressEvent{
		public short keyAscii;
		public __BelrovioDuration_KeyPressEvent(short keyAscii) {
			this.keyAscii = keyAscii;
		}
	
	}
}
