/*
 * Wraps a COM date control in a Windows Forms AxHost, so a form can read and set its date as Farsi
 * text, Farsi parts or a DateTime, adjust its look, call its date helpers and subscribe to its
 * events. AttachInterfaces stores the control's interface in ocx. Every property and method then
 * forwards to ocx and throws InvalidActiveXStateException while ocx is null. CreateSink connects
 * an AxBelrovioDateEventMulticaster to the control's __BelrovioDate interface through a
 * ConnectionPointCookie, and DetachSink disconnects it. The internal RaiseOn methods invoke the
 * public events, and the classes at the end carry key data as writable 16-bit fields.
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
	/// Hosts the Persian-calendar date control. Every member forwards to ocx and throws
	/// InvalidActiveXStateException until the control's interfaces are attached.
	/// </summary>
	[AxHost.ClsidAttribute("{144dd4ec-faee-4bcc-b0fd-42a6e7feff32}")]
	[DesignTimeVisible(true)]
	[DefaultEvent("KeyDownEvent")]
	public class AxBelrovioDate : System.Windows.Forms.AxHost {
		/// <summary>
		/// Set only by AttachInterfaces. It stays null before that call, or if the cast there
		/// fails, and every member tests it before forwarding.
		/// </summary>
		BriveVia._BelrovioDate ocx;
		/// <summary>
		/// Sink object built in CreateSink with this wrapper as its argument and handed to the
		/// ConnectionPointCookie.
		/// </summary>
		AxBelrovioDateEventMulticaster eventMulticaster;
		/// <summary>
		/// Made in CreateSink and disconnected in DetachSink. It stays null if CreateSink threw
		/// before assigning it.
		/// </summary>
		AxHost.ConnectionPointCookie cookie;
		/// <summary>
		/// AxHost creates the COM control from this CLSID string, which is the ClsidAttribute value
		/// without braces; the two must name the same class.
		/// </summary>
		public AxBelrovioDate() : base("144dd4ec-faee-4bcc-b0fd-42a6e7feff32") {
		}
		/// <summary>
		/// Hidden serialization keeps the designer from writing these values into form code. The
		/// getters would throw before the control is attached anyway.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027085)]
		public virtual short Error { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Error", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Error; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Error", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.Error = value; 
			}
		}
		/// <summary>
		/// FarsiDate and EnglishDate are two views of the one date the control holds.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027084)]
		public virtual string FarsiDate { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FarsiDate", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.FarsiDate; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FarsiDate", AxHost.ActiveXInvokeKind.PropertySet); }
				// No format check is made here, so the string, including null or empty, goes to
				// the control exactly as given.
				ocx.FarsiDate = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027083)]
		public virtual BriveVia.TypeOfDate TypeOfDate { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("TypeOfDate", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.TypeOfDate; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("TypeOfDate", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.TypeOfDate = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027082)]
		public virtual System.DateTime EnglishDate { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("EnglishDate", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.EnglishDate; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("EnglishDate", AxHost.ActiveXInvokeKind.PropertySet); }
				// No range check is made here, so the DateTime is passed to the control unchanged.
				ocx.EnglishDate = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027081)]
		public virtual short FarsiYear { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FarsiYear", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.FarsiYear; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FarsiYear", AxHost.ActiveXInvokeKind.PropertySet); }
				// FarsiYear, FarsiMonth and FarsiDay accept any short, including 0 and negatives,
				// and apply no range check on this side.
				ocx.FarsiYear = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027080)]
		public virtual short FarsiMonth { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FarsiMonth", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.FarsiMonth; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FarsiMonth", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.FarsiMonth = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027079)]
		public virtual short FarsiDay { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FarsiDay", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.FarsiDay; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("FarsiDay", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.FarsiDay = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027078)]
		public virtual bool isValid { 
			get {
				// There is no setter, so any code that assigns isValid does not compile.
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("isValid", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.isValid; 
			}
		}
		/// <summary>
		/// OLE colours cross as UInt32; the Ctl prefix keeps these apart from the inherited
		/// Control.BackColor and Control.ForeColor.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027077), ComAliasName("System.UInt32")]
		public virtual Color CtlBackColor { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("CtlBackColor", AxHost.ActiveXInvokeKind.PropertyGet); }
				// OLE colours are laid out as 0x00BBGGRR. Color.Red therefore crosses as
				// 0x000000FF (255) and converts back to a Color with the same RGB.
				return AxHost.GetColorFromOleColor(ocx.BackColor); 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("CtlBackColor", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.BackColor = AxHost.GetOleColorFromColor(value); 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027076), ComAliasName("System.UInt32")]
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
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027075)]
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
		/// The control exposes MousePointer for writing only, so there is no getter.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027074)]
		public virtual short MousePointer { 
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("MousePointer", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.MousePointer = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027073)]
		public virtual short Appearance { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Appearance", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.Appearance; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Appearance", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.Appearance = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027072)]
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
		/// DispId -512 is the standard COM font property; until the control is attached the font
		/// kept on the host is used, as in AxBelrovioTime.
		/// </summary>
		[Browsable(true), DispId(-512), ComAliasName("stdole.StdFont"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override System.Drawing.Font Font { 
			get { 
				// PropsValid is also required. Until AxHost reports the control's properties
				// ready, the host's font is returned even when ocx is already set.
				if (ocx != null && PropsValid()) { return AxHost.GetFontFromIFont(ocx.Font); }
				return base.Font; 
			}
			set { 
				// The value is stored on the host first even when ocx is null, and that stored
				// font is what the getter falls back to.
				base.Font = value; 
				// The font reaches the control only if ocx is already set at the moment of this
				// assignment.
				if (ocx != null) { ocx.Font = (stdole.StdFont)AxHost.GetIFontFromFont(value); }
			}
		}
		/// <summary>
		/// The Event suffix keeps the key events apart from the inherited Control.KeyDown, KeyPress
		/// and KeyUp, which have different handler types.
		/// </summary>
		public event  __BelrovioDate_KeyDownEventHandler KeyDownEvent {
			// Synchronized locks on this instance, so concurrent subscribes and unsubscribes on
			// one control cannot lose handlers from the delegate field.
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyDownEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyDownEvent -= value;}
		}
		/// <summary>
		/// Backing delegate. It is null while no handler is attached, which the matching RaiseOn
		/// method tests before invoking it.
		/// </summary>
		__BelrovioDate_KeyDownEventHandler _OnKeyDownEvent;
		public event  __BelrovioDate_KeyPressEventHandler KeyPressEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyPressEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyPressEvent -= value;}
		}
		__BelrovioDate_KeyPressEventHandler _OnKeyPressEvent;
		public event  __BelrovioDate_KeyUpEventHandler KeyUpEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnKeyUpEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnKeyUpEvent -= value;}
		}
		__BelrovioDate_KeyUpEventHandler _OnKeyUpEvent;
		public event  System.EventHandler Changed {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnChanged += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnChanged -= value;}
		}
		System.EventHandler _OnChanged;
		/// <summary>
		/// Handlers may replace e.message; the multicaster hands the new text back to the control.
		/// </summary>
		public event  __BelrovioDate_DateErrorEventHandler DateError {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnDateError += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnDateError -= value;}
		}
		/// <summary>
		/// Multicast handlers run in subscription order on the same e object, so a later handler
		/// sees any change an earlier one made to e.
		/// </summary>
		__BelrovioDate_DateErrorEventHandler _OnDateError;
		public event  System.EventHandler DblClick {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnDblClick += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnDblClick -= value;}
		}
		System.EventHandler _OnDblClick;
		/// <summary>
		/// The control receives the string by reference and may rewrite it; the caller sees the
		/// rewritten string after the call.
		/// </summary>
		public virtual bool IsValidFarsiDate(ref string strFarsiDate) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("IsValidFarsiDate", AxHost.ActiveXInvokeKind.MethodInvoke); }
			// When ocx is null, the exception is thrown before the call, so the caller's string is
			// left as it was.
			return ocx.IsValidFarsiDate(ref strFarsiDate);
		}
		public virtual void SetNull() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetNull", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.SetNull();
		}
		public virtual bool IsNull() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("IsNull", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.IsNull();
		}
		public virtual short MaxYear() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("MaxYear", AxHost.ActiveXInvokeKind.MethodInvoke); }
			// MaxYear and MinYear cache nothing, so each call goes to the control.
			return ocx.MaxYear();
		}
		public virtual short MinYear() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("MinYear", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.MinYear();
		}
		public virtual string DayOfWeek() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("DayOfWeek", AxHost.ActiveXInvokeKind.MethodInvoke); }
			// Returns a string from the control, not a System.DayOfWeek value.
			return ocx.DayOfWeek();
		}
		public virtual void SetOnlyYear(string yearSt) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetOnlyYear", AxHost.ActiveXInvokeKind.MethodInvoke); }
			// The year goes in as text, unlike the short FarsiYear property, and no parsing or
			// check is done on this side.
			ocx.SetOnlyYear(yearSt);
		}
		protected override void CreateSink() {
			try  { 
				// A fresh multicaster is built on each call. If the ConnectionPointCookie
				// constructor then throws, cookie keeps its earlier value and the catch absorbs
				// the exception.
				eventMulticaster = new AxBelrovioDateEventMulticaster(this);
				// ocx is the event source given to the cookie, so this step depends on
				// AttachInterfaces having set it first.
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioDate));
			} 
			catch ( Exception ) {
			} 
		}
		protected override void DetachSink() {
			try  { 
				// If CreateSink never assigned cookie, this call throws on null and the catch
				// absorbs it, so detaching an unconnected control raises nothing.
				cookie.Disconnect();
			} 
			catch ( Exception ) {
			} 
		}
		protected override void AttachInterfaces() {
			try  { 
				// The cast throws if the created object lacks _BelrovioDate. The catch then leaves
				// ocx null, so later members throw InvalidActiveXStateException.
				ocx = (BriveVia._BelrovioDate) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
		internal void RaiseOnKeyDownEvent(object sender, __BelrovioDate_KeyDownEvent e) {
			// Handlers run synchronously, and sender and e pass through unchanged, so any change a
			// handler makes to e is visible to the caller afterwards.
			if (_OnKeyDownEvent != null) { _OnKeyDownEvent(sender, e); }
		}
		internal void RaiseOnKeyPressEvent(object sender, __BelrovioDate_KeyPressEvent e) {
			if (_OnKeyPressEvent != null) { _OnKeyPressEvent(sender, e); }
		}
		internal void RaiseOnKeyUpEvent(object sender, __BelrovioDate_KeyUpEvent e) {
			if (_OnKeyUpEvent != null) { _OnKeyUpEvent(sender, e); }
		}
		internal void RaiseOnChanged(object sender, EventArgs e) {
			if (_OnChanged != null) { _OnChanged(sender, e); }
		}
		internal void RaiseOnDateError(object sender, __BelrovioDate_DateErrorEvent e) {
			if (_OnDateError != null) { _OnDateError(sender, e); }
		}
		internal void RaiseOnDblClick(object sender, EventArgs e) {
			if (_OnDblClick != null) { _OnDblClick(sender, e); }
		}
	}
	/// <summary>
	/// Carries the control's key code and shift state as 16-bit values.
	/// </summary>
	public class __BelrovioDate_KeyDownEvent{
		/// <summary>
		/// The fields are public and writable so that a handler can change the key values held in
		/// e.
		/// </summary>
		public short keyCode;
		public short shift;
		public __BelrovioDate_KeyDownEvent(short keyCode,short shift) {
			this.keyCode = keyCode;
			this.shift = shift;
		}
	
	}
	/// <summary>
	/// Carries the control's character code as a 16-bit value.
	/// </summary>
	public class __BelrovioDate_KeyPressEvent{
		/// <summary>
		/// Writable like the key-down fields, so a handler can replace the character code held in
		/// e.
		/// </summary>
		public short keyAscii;
		public __BelrovioDate_KeyPressEvent(short keyAscii) {
			this.keyAscii = keyAscii;
		}
	
	}
	/// <summary>
	/// Same shape as the key-down arguments, kept as its own type for its own handler signature.
	/// </summary>
	public class __BelrovioDate_KeyUpEvent{
		public short keyCode;
		public short shift;
		public __BelrovioDate_KeyUpEvent(short keyCode,short shift) {
			this.keyCode = keyCode;
			this.shift = shift;
		}
	
	}
}
