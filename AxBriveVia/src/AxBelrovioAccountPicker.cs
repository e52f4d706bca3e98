/*
 * Wraps an ActiveX account picker as a Windows Forms control. Its properties and methods go
 * through the COM interface held in ocx, and its events come back as .NET events. AttachInterfaces
 * must fill ocx before CreateSink can connect an AxBelrovioAccountPickerEventMulticaster to the
 * control's __BelrovioAccountPicker event interface. DetachSink later drops that connection. Event
 * calls reach subscribers through the internal RaiseOnAccountChanged and RaiseOnObjectChange
 * methods, which invoke the stored delegates.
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
	/// Hosts the account picker control. Every member forwards to ocx and throws
	/// InvalidActiveXStateException until the control's interfaces are attached.
	/// </summary>
	[AxHost.ClsidAttribute("{00000000-0000-0000-0000-000000000000}")]
	[DesignTimeVisible(true)]
	[DefaultEvent("AccountChanged")]
	public class AxBelrovioAccountPicker : System.Windows.Forms.AxHost {
		/// <summary>
		/// COM interface that every member calls. It is null until AttachInterfaces succeeds, and
		/// each member checks it first.
		/// </summary>
		BriveVia._BelrovioAccountPicker ocx;
		/// <summary>
		/// Created in CreateSink and kept beside the cookie. It is the object the control calls
		/// when it raises events.
		/// </summary>
		AxBelrovioAccountPickerEventMulticaster eventMulticaster;
		/// <summary>
		/// Handle for the event connection, which DetachSink disconnects. It is null if CreateSink
		/// failed before the connection was made.
		/// </summary>
		AxHost.ConnectionPointCookie cookie;
		/// <summary>
		/// No CLSID for the account picker appears anywhere in the interop or its callers (it has no
		/// coclass there), so the null CLSID stands here and in the attribute above: creating the
		/// control fails as unregistered instead of creating some other class. Put the control's
		/// CLSID in both places once it is known.
		/// </summary>
		public AxBelrovioAccountPicker() : base("00000000-0000-0000-0000-000000000000") {
		}
		/// <summary>
		/// Like every property in this class, it is hidden from designer serialization, so its
		/// value is never written into generated form code. It has to be set at run time, once the
		/// control is attached, because the setter throws while ocx is null.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027081)]
		public virtual string AccountPossibleParentIDs { 
			get {
				// The check comes first, so a property used before attachment reports its name and
				// whether a get or a set was tried, instead of failing on a null ocx.
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("AccountPossibleParentIDs", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.AccountPossibleParentIDs; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("AccountPossibleParentIDs", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.AccountPossibleParentIDs = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027080)]
		public virtual string AccountPossibleIDs { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("AccountPossibleIDs", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.AccountPossibleIDs; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("AccountPossibleIDs", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.AccountPossibleIDs = value; 
			}
		}
		/// <summary>
		/// This is a plain pass-through with no range or existence check. Any int, including zero
		/// or a negative value, goes to the control as is.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027079)]
		public virtual int AccountID { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("AccountID", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.AccountID; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("AccountID", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.AccountID = value; 
			}
		}
		/// <summary>
		/// The numbered ClassID and ObjectID properties are separate pass-throughs. The wrapper
		/// keeps no link between a class number and its object number, and sets each one only when
		/// asked.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027078)]
		public virtual int ClassID1 { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ClassID1", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.ClassID1; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ClassID1", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.ClassID1 = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027077)]
		public virtual int ObjectID1 { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ObjectID1", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.ObjectID1; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ObjectID1", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.ObjectID1 = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027076)]
		public virtual int ClassID2 { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ClassID2", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.ClassID2; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ClassID2", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.ClassID2 = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027075)]
		public virtual int ObjectID2 { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ObjectID2", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.ObjectID2; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ObjectID2", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.ObjectID2 = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027074)]
		public virtual int ClassID3 { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ClassID3", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.ClassID3; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ClassID3", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.ClassID3 = value; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027073)]
		public virtual int ObjectID3 { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ObjectID3", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.ObjectID3; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ObjectID3", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.ObjectID3 = value; 
			}
		}
		/// <summary>
		/// The string is handed to the control untouched. The wrapper neither checks it nor keeps a
		/// copy, so every read asks the control again.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027072)]
		public virtual string OLEConnectionString { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.OLEConnectionString; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.OLEConnectionString = value; 
			}
		}
		/// <summary>
		/// Maps to the control's own Enabled flag; the Ctl prefix keeps it apart from the inherited
		/// Control.Enabled.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027092)]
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
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1073938465)]
		public virtual bool SetManually { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetManually", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.SetManually; 
			}
			set {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("SetManually", AxHost.ActiveXInvokeKind.PropertySet); }
				ocx.SetManually = value; 
			}
		}
		/// <summary>
		/// The three descriptions are read-only on the control, so they have no setter here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027095)]
		public virtual string ObjectDesc1 { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ObjectDesc1", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.ObjectDesc1; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027094)]
		public virtual string ObjectDesc2 { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ObjectDesc2", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.ObjectDesc2; 
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027093)]
		public virtual string ObjectDesc3 { 
			get {
				if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ObjectDesc3", AxHost.ActiveXInvokeKind.PropertyGet); }
				return ocx.ObjectDesc3; 
			}
		}
		/// <summary>
		/// Synchronized accessors lock on this instance, so adding and removing handlers from
		/// several threads cannot lose a subscription. The raise method does not take that lock.
		/// </summary>
		public event  System.EventHandler AccountChanged {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnAccountChanged += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnAccountChanged -= value;}
		}
		/// <summary>
		/// Backing delegate for AccountChanged. It is null while nobody has subscribed, and
		/// RaiseOnAccountChanged checks for that before calling it.
		/// </summary>
		System.EventHandler _OnAccountChanged;
		/// <summary>
		/// Handlers may change e.index; the multicaster hands the new index back to the control.
		/// </summary>
		public event  __BelrovioAccountPicker_ObjectChangeEventHandler ObjectChange {
			[MethodImpl(MethodImplOptions.Synchronized)] add{ _OnObjectChange += value;}
			[MethodImpl(MethodImplOptions.Synchronized)] remove{ _OnObjectChange -= value;}
		}
		__BelrovioAccountPicker_ObjectChangeEventHandler _OnObjectChange;
		/// <summary>
		/// Call this only after the control is attached; before that, ocx is null and this throws
		/// with the MethodInvoke kind.
		/// </summary>
		public virtual void ShowInitially() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ShowInitially", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.ShowInitially();
		}
		/// <summary>
		/// Both where-clause strings go by reference; the caller sees whatever the control writes
		/// into them.
		/// </summary>
		public virtual void GetWhereClause(int accountID, int classID, string viewMinor, ref string whereClauseOfTree, ref string whereClauseOfList) {
			// accountID and classID come from the arguments, not from AccountID or the numbered
			// ClassID properties, so the caller chooses which values are used.
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("GetWhereClause", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.GetWhereClause(accountID, classID, viewMinor, ref whereClauseOfTree, ref whereClauseOfList);
		}
		/// <summary>
		/// frameCaption goes by reference, so whatever the control writes into it is visible to the
		/// caller after the call returns.
		/// </summary>
		public virtual void ShowInitiallyWithCaption(ref string frameCaption) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("ShowInitiallyWithCaption", AxHost.ActiveXInvokeKind.MethodInvoke); }
			ocx.ShowInitiallyWithCaption(ref frameCaption);
		}
		/// <summary>
		/// If building the multicaster or connecting it fails, the exception is swallowed.
		/// Properties and methods still work, but the control's events then never reach
		/// AccountChanged or ObjectChange.
		/// </summary>
		protected override void CreateSink() {
			try  { 
				eventMulticaster = new AxBelrovioAccountPickerEventMulticaster(this);
				// Connecting on the event interface type is what makes the control call the
				// multicaster. The cookie is kept so that DetachSink can undo the connection.
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__BelrovioAccountPicker));
			} 
			catch ( Exception ) {
			} 
		}
		/// <summary>
		/// A failed disconnect, or the NullReferenceException from a null cookie after a failed
		/// CreateSink, is caught here, so teardown goes on.
		/// </summary>
		protected override void DetachSink() {
			try  { 
				cookie.Disconnect();
			} 
			catch ( Exception ) {
			} 
		}
		/// <summary>
		/// GetOcx returns the hosted COM object. If that object does not implement the picker
		/// interface, the cast throws, the catch swallows it, and ocx stays null.
		/// </summary>
		protected override void AttachInterfaces() {
			try  { 
				ocx = (BriveVia._BelrovioAccountPicker) GetOcx(); 
			} 
			catch ( Exception ) {
			} 
		}
		/// <summary>
		/// Subscribers run synchronously on the calling thread. An exception from a handler is not
		/// caught here and goes back to the caller.
		/// </summary>
		internal void RaiseOnAccountChanged(object sender, EventArgs e) {
			if (_OnAccountChanged != null) { _OnAccountChanged(sender, e); }
		}
		/// <summary>
		/// The same e object is passed to every subscriber in turn, so a later handler sees any
		/// index an earlier handler set.
		/// </summary>
		internal void RaiseOnObjectChange(object sender, __BelrovioAccountPicker_ObjectChangeEvent e) {
			if (_OnObjectChange != null) { _OnObjectChange(sender, e); }
		}
	}
	/// <summary>
	/// Carries the index of the object slot the control reports as changed.
	/// </summary>
	public class __BelrovioAccountPicker_ObjectChangeEvent{
		/// <summary>
		/// This field is public and writable, so any handler may overwrite it. Nothing in this
		/// class checks the range of the new value.
		/// </summary>
		public int index;
		public __BelrovioAccountPicker_ObjectChangeEvent(int index) {
			this.index = index;
		}
	
	}
}
