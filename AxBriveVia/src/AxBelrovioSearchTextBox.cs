/*
 * Hosts a search text box ActiveX control in Windows Forms. AxHost creates it from the CLSID,
 * AttachInterfaces stores its interface in ocx, and CreateSink hooks an
 * AxBelrovioSearchTextBoxEventMulticaster to the control's events so RaiseOnChange can fire
 * Change. Text is kept both in the base control and in the COM control. The other properties and
 * methods forward straight to ocx and throw InvalidActiveXStateException while it is null.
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
		/// DispId 0 makes Text the control's default (value) property, and Browsable keeps it
		/// visible in the property grid.
		/// </summary>
		[Browsable(true), DispId(0), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override string Text { 
			get { 
				// The control is read only once ocx exists and PropsValid is true. Before that,
				// the value held in base.Text is returned.
				if (ocx != null && PropsValid()) { return ocx.Text; }
				return base.Text; 
			}
			set { 
				// Stored in the base first, so the value is kept while no control is attached. It
				// is sent on only when ocx exists.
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
		/// <summary>
		/// The control takes an OLE color as an unsigned integer. The getter and setter convert
		/// between that and System.Drawing.Color.
		/// </summary>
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
		public virtual object AddListItem(ref string item) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("AddListItem", AxHost.ActiveXInvokeKind.MethodInvoke); }
			// This overload supplies true for checkDuplication.
			object[] temp= new object[] {item,true} ;
// The call is made through reflection with an argument array. MethodInfo.Invoke writes ref results
// back into that array, which is why item is read from temp[0] afterwards.
System.Type t=typeof(_BelrovioSearchTextBox); MethodInfo mi=t.GetMethod("AddListItem"); object rv=mi.Invoke(ocx,temp);
			item =(string)temp[0] ;
			return rv;
		}
		/// <summary>
		/// Calls the control directly. Both arguments are by reference, so values the control
		/// changes come back to the caller.
		/// </summary>
		public virtual object AddListItem(ref string item, ref bool checkDuplication) {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("AddListItem", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.AddListItem(ref item, ref checkDuplication);
		}
		public virtual object Clear() {
			if (ocx == null ) { throw new AxHost.InvalidActiveXStateException("Clear", AxHost.ActiveXInvokeKind.MethodInvoke); }
			return ocx.Clear();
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
				// Exceptions are swallowed, including the one raised when cookie is null because
				// CreateSink failed.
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
}
