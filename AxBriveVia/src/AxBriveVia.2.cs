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
	/// Hosts the time entry control. Every member forwards to ocx. Until the control's interfaces
	/// are attached, the forwarding members throw InvalidActiveXStateException instead of returning
	/// defaults.
	/// </summary>
	[AxHost.ClsidAttribute("{51d19803-6af7-483a-9b36-3dff90ab0fac}")]
	[DesignTimeVisible(true)]
	[DefaultEvent("Change")]
	public class AxBelrovioTime : System.Windows.Forms.AxHost {
		/// <summary>
		/// Stays null until AttachInterfaces succeeds. If the cast there fails, it stays null and
		/// every guarded member keeps throwing.
		/// </summary>
		BriveVia._BelrovioTime ocx;
		AxBelrovioTimeEventMulticaster eventMulticaster;
		/// <summary>
		/// Holds the event connection made in CreateSink. DetachSink needs it to disconnect.
		/// </summary>
		AxHost.ConnectionPointCookie cookie;
		/// <summary>
		/// This CLSID must match the ClsidAttribute above, or a different COM class is created from
		/// the one the attribute names.
		/// </summary>
		public AxBelrovioTime() : base("51d19803-6af7-483a-9b36-3dff90ab0fac") {
		}
		/// <summary>
		/// Hidden keeps the designer from writing this value into form code, so it is never set
		/// before the control exists.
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
		/// The control takes an OLE colour as a UInt32 in COLORREF layout, with red in the low
		/// byte. Red (255,0,0) becomes 0x000000FF. The Ctl prefix keeps this apart from the
		/// inherited Control.ForeColor.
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
		/// DispId -512 is the standard COM font property, so the control gets the stock font
		/// through IFont.
		/// </summary>
		[Browsable(true), DispId(-512), ComAliasName("stdole.StdFont"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override System.Drawing.Font Font { 
			get { 
				// Before the control's properties are usable, this falls back to the font stored
				// on the host.
				if (ocx != null && PropsValid()) { return AxHost.GetFontFromIFont(ocx.Font); }
				return base.Font; 
			}
			set { 
				// The host copy is stored first, so the getter's fallback still has the value when
				// ocx is null and the push to the control is skipped.
				base.Font = value; 
				if (ocx != null) { ocx.Font = (stdole.StdFont)AxHost.GetIFontFromFont(value); }
			}
		}
		/// <summary>
		/// Add and remove are serialised by a lock on this instance, so concurrent subscriptions do
		/// not lose handlers.
		/// </summary>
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
		/// The Event suffix keeps this apart from the inherited Control.KeyDown, which has a
		/// different handler type.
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
			string returnValue =ocx.GetTimeFormatted();
			return returnValue;
		}
		public virtual System.DateTime GetTime() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("GetTime", AxHost.ActiveXInvokeKind.MethodInvoke); }
			System.DateTime returnValue =ocx.GetTime();
			return returnValue;
		}
		public virtual short GetTimeValue() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("GetTimeValue", AxHost.ActiveXInvokeKind.MethodInvoke); }
			short returnValue =ocx.GetTimeValue();
			return returnValue;
		}
		/// <summary>
		/// The control receives timeValue by reference and may change it. The caller sees the
		/// changed value after the call.
		/// </summary>
		public virtual bool SetTimeValue(ref short timeValue) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetTimeValue", AxHost.ActiveXInvokeKind.MethodInvoke); }
			bool returnValue =ocx.SetTimeValue(ref timeValue);
			return returnValue;
		}
		public virtual void SetNull() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetNull", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.SetNull();
		}
		public virtual bool IsNull() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("IsNull", AxHost.ActiveXInvokeKind.MethodInvoke); }
			bool returnValue =ocx.IsNull();
			return returnValue;
		}
		public virtual void SetTime(DateTime t) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetTime", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.SetTime(t);
		}
		public virtual void Clear() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Clear", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.Clear();
		}
		/// <summary>
		/// Connects the multicaster to the control's event interface. Any failure is swallowed, and
		/// then no events from the control reach this wrapper's handlers.
		/// </summary>
		protected override void CreateSink() {
			try  { 
				eventMulticaster = new AxBelrovioTimeEventMulticaster(this);
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioTime));
			} 
			catch ( Exception ) {
			} 
		}
		/// <summary>
		/// If CreateSink failed, cookie is null. The resulting exception is swallowed here as well.
		/// </summary>
		protected override void DetachSink() {
			try  { 
				cookie.Disconnect();
			} 
			catch ( Exception ) {
			} 
		}
		/// <summary>
		/// Any failure, including a wrong interface type, leaves ocx null instead of throwing out
		/// of handle creation.
		/// </summary>
		protected override void AttachInterfaces() {
			try  { 
				ocx = (BriveVia._BelrovioTime) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
		internal void RaiseOnChange(object sender, EventArgs e) {
			// The field is null when nobody is subscribed, so it is checked before invoking.
			if (_OnChange != null) { _OnChange(sender, e); }
		}
		internal void RaiseOnDblClick(object sender, EventArgs e) {
			if (_OnDblClick != null) { _OnDblClick(sender, e); }
		}
		internal void RaiseOnKeyDownEvent(object sender, __BelrovioTime_KeyDownEvent e) {
			if (_OnKeyDownEvent != null) { _OnKeyDownEvent(sender, e); }
		}
		internal void RaiseOnKeyPressEvent(object sender, __BelrovioTime_KeyPressEvent e) {
			if (_OnKeyPressEvent != null) { _OnKeyPressEvent(sender, e); }
		}
	}
	/// <summary>
	/// Carries the control's key code and shift state unchanged as 16-bit values.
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
	/// Carries the control's character code as a 16-bit value. Writing keyAscii changes only this
	/// object.
	/// </summary>
	public class __BelrovioTime_KeyPressEvent{
		public short keyAscii;
		public __BelrovioTime_KeyPressEvent(short keyAscii) {
			this.keyAscii = keyAscii;
		}
	
	}

	/// <summary>
	/// Hosts the progress bar control. It exposes only Value and subscribes to no events.
	/// </summary>
	[AxHost.ClsidAttribute("{c6ac4579-fbe2-4aa1-82f7-291c256e8fc8}")]
	[DesignTimeVisible(true)]
	public class AxBelrovioProgressBar : System.Windows.Forms.AxHost {
		BriveVia._BelrovioProgressBar ocx;
		AxBelrovioProgressBarEventMulticaster eventMulticaster;
		AxHost.ConnectionPointCookie cookie;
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
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioProgressBar));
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
				ocx = (BriveVia._BelrovioProgressBar) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
	}

	[AxHost.ClsidAttribute("{ca4c17e2-c00d-41f6-bce3-aff0ab179b26}")]
	[DesignTimeVisible(true)]
	[DefaultProperty("Text")]
	[DefaultEvent("Change")]
	public class AxBelrovioSearchTextBox : System.Windows.Forms.AxHost {
		BriveVia._BelrovioSearchTextBox ocx;
		AxBelrovioSearchTextBoxEventMulticaster eventMulticaster;
		AxHost.ConnectionPointCookie cookie;
		public AxBelrovioSearchTextBox() : base("ca4c17e2-c00d-41f6-bce3-aff0ab179b26") {
		}
		/// <summary>
		/// DispId 0 makes Text the control's default COM member.
		/// </summary>
		[Browsable(true), DispId(0), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override string Text { 
			get { 
				// Until the control's properties are usable, this returns the host copy kept by
				// the setter.
				if (ocx != null && PropsValid()) { return ocx.Text; }
				return base.Text; 
			}
			set { 
				// The host copy is written first, so Text still reads back correctly while ocx is
				// null.
				base.Text = value; 
				if (ocx != null) { ocx.Text = value; }
			}
		}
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
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027074)]
		public virtual bool SearchListEnabled { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SearchListEnabled", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.SearchListEnabled; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SearchListEnabled", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.SearchListEnabled = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), ComAliasName("System.UInt32"), DispId(1745027073)]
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
		/// Maps to the control's own boolean RightToLeft. The Ctl prefix keeps it apart from the
		/// inherited Control.RightToLeft enum property.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027072)]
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
		public event  System.EventHandler Change {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnChange += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnChange -= value;}
		}
		System.EventHandler _OnChange;
		/// <summary>
		/// This overload passes checkDuplication as true to the control's two-argument AddListItem.
		/// </summary>
		public virtual object AddListItem(ref string item) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("AddListItem", AxHost.ActiveXInvokeKind.MethodInvoke); }
			object[] temp= new object[] {item,true} ;
// Called through reflection with an argument array. Reflection writes ref results back into that
// array instead of into local variables.
System.Type t=typeof(_BelrovioSearchTextBox); MethodInfo mi=t.GetMethod("AddListItem"); object rv=mi.Invoke(ocx,temp);
			// Copies back any change the control made to the item string through its by-reference
			// parameter.
			item =(string)temp[0] ;
			return rv;
		}
		/// <summary>
		/// Both arguments go by reference, so the control can change item and checkDuplication as
		/// seen by the caller.
		/// </summary>
		public virtual object AddListItem(ref string item, ref bool checkDuplication) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("AddListItem", AxHost.ActiveXInvokeKind.MethodInvoke); }
			object returnValue =ocx.AddListItem(ref item, ref checkDuplication);
			return returnValue;
		}
		public virtual object Clear() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Clear", AxHost.ActiveXInvokeKind.MethodInvoke); }
			object returnValue =ocx.Clear();
			return returnValue;
		}
		protected override void CreateSink() {
			try  { 
				eventMulticaster = new AxBelrovioSearchTextBoxEventMulticaster(this);
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioSearchTextBox));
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
				ocx = (BriveVia._BelrovioSearchTextBox) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
		internal void RaiseOnChange(object sender, EventArgs e) {
			if (_OnChange != null) { _OnChange(sender, e); }
		}
	}

	/// <summary>
	/// Hosts the help message popup. Position and text are forwarded as plain properties.
	/// </summary>
	[AxHost.ClsidAttribute("{752842cc-c497-4f1d-b139-0e1bc0babde8}")]
	[DesignTimeVisible(true)]
	public class AxBelrovioHelpMessage : System.Windows.Forms.AxHost {
		BriveVia._BelrovioHelpMessage ocx;
		AxBelrovioHelpMessageEventMulticaster eventMulticaster;
		AxHost.ConnectionPointCookie cookie;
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
				ocx.Message = value; 
			}
		}
		/// <summary>
		/// Display returns whatever the control returns, as a plain object.
		/// </summary>
		public virtual object Display() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Display", AxHost.ActiveXInvokeKind.MethodInvoke); }
			object returnValue =ocx.Display();
			return returnValue;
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
				cookie.Disconnect();
			} 
			catch ( Exception ) {
			} 
		}
		protected override void AttachInterfaces() {
			try  { 
				ocx = (BriveVia._BelrovioHelpMessage) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
	}

	/// <summary>
	/// Hosts the button control. Click and mouse movement come through ClickEvent and
	/// MouseMoveEvent.
	/// </summary>
	[AxHost.ClsidAttribute("{ebf3fd68-4160-44ea-a41d-068db2dd747f}")]
	[DesignTimeVisible(true)]
	[DefaultEvent("ClickEvent")]
	public class AxBelrovioButton : System.Windows.Forms.AxHost {
		BriveVia._BelrovioButton ocx;
		AxBelrovioButtonEventMulticaster eventMulticaster;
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
		/// The Event suffix keeps this apart from the inherited Control.Click.
		/// </summary>
		public event  System.EventHandler ClickEvent {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnClickEvent += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnClickEvent -= value;}
		}
		System.EventHandler _OnClickEvent;
		/// <summary>
		/// The Event suffix keeps this apart from the inherited Control.MouseMove, which has a
		/// different handler type.
		/// </summary>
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
	/// Carries the control's button and shift values as 16-bit numbers and the pointer position as
	/// floats, with no conversion to Windows Forms types or units.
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
