/*
 * Wraps a COM control in a Windows Forms AxHost so forms can host it and use it through ordinary
 * .NET members. Once the host attaches the control, its interface is kept in one field, and every
 * property and method forwards to it. While that field is null, each of them throws
 * InvalidActiveXStateException instead. Events go the other way: a sink object is connected to the
 * control's event interface, and five internal Raise methods pass notifications to delegates that
 * subscribers add through synchronized event accessors. The three small classes at the end carry
 * the data for the key events.
 */
namespace AxBriveVia
{
	using System;
	using System.Windows.Forms;
	using System.ComponentModel;
	using System.Runtime.InteropServices;


	/// <summary>
	/// DesignTimeVisible lets the designer show the control on a form. DefaultEvent makes
	/// KeyPressEvent the event the designer wires up on double-click, and the Clsid attribute names
	/// the COM class that AxHost instantiates.
	/// </summary>
	[System.ComponentModel.DesignTimeVisible(true)]
	[System.ComponentModel.DefaultEvent("KeyPressEvent")]
	[System.Windows.Forms.AxHost.ClsidAttribute("{673b49c9-5c40-4fa4-abb7-168a75d458d2}")]
	public class AxBelrovioSelector : AxHost
	{
		/// <summary>
		/// Interface of the hosted control, set only by AttachInterfaces. It is null before that
		/// call or when the cast fails, so every property and method below checks it first.
		/// </summary>
		private BriveVia._BelrovioSelector ocx;

		/// <summary>
		/// Sink object handed to the connection point; holding it in a field keeps it referenced
		/// while the connection exists.
		/// </summary>
		private AxBelrovioSelectorEventMulticaster eventMulticaster;

		/// <summary>
		/// Live event connection, created in CreateSink and released in DetachSink; it is not set
		/// if CreateSink fails.
		/// </summary>
		private AxHost.ConnectionPointCookie cookie;

		/// <summary>
		/// Passes the same class id as the Clsid attribute, which AxHost uses to create the COM
		/// object.
		/// </summary>
		public AxBelrovioSelector() : base("673b49c9-5c40-4fa4-abb7-168a75d458d2")
		{
		}

/// <summary>
/// Every property below follows one pattern. The DispId attribute gives the dispatch id the control
/// expects, and Hidden keeps the designer from writing the value into form code. Both accessors
/// throw InvalidActiveXStateException, naming the property and the access kind, if no control is
/// attached; otherwise they forward straight to the control.
/// </summary>
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027128)]
public virtual bool CtlEnabled
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("CtlEnabled", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		// Reads the control's own Enabled, which is separate from the Enabled that AxHost inherits
		// from Control; nothing here keeps the two in step.
		return this.ocx.Enabled;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("CtlEnabled", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.Enabled = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027127)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual bool IsNull
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("IsNull", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.IsNull;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("IsNull", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.IsNull = value;
	}
}
 
/// <summary>
/// The string is passed through unchanged in both directions; this wrapper does no checking or
/// trimming.
/// </summary>
[global::System.Runtime.InteropServices.DispIdAttribute(1745027126)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual string OLEConnectionString
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.OLEConnectionString;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.OLEConnectionString = value;
	}
}
 
/// <summary>
/// ID, ParentID, PositionID, userID and EmployeeID are plain ints with no range check in the
/// wrapper, so zero or negative values reach the control exactly as given.
/// </summary>
[global::System.Runtime.InteropServices.DispIdAttribute(1745027125)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual int ID
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ID", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.ID;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ID", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.ID = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027124)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual int ParentID
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ParentID", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.ParentID;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ParentID", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.ParentID = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027123)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual string Description
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("Description", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.Description;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("Description", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.Description = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027122)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual string Alt
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("Alt", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.Alt;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("Alt", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.Alt = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027121)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual int prvID
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("prvID", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.prvID;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("prvID", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.prvID = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027120)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual string ViewMajor
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ViewMajor", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.ViewMajor;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ViewMajor", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.ViewMajor = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027119)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual string ViewMinor
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ViewMinor", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.ViewMinor;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ViewMinor", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.ViewMinor = value;
	}
}
 
/// <summary>
/// The clause text goes to the control untouched; the wrapper does not run it through SolveQuotes
/// or any other processing.
/// </summary>
[global::System.Runtime.InteropServices.DispIdAttribute(1745027118)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual string WhereClauseOfList
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("WhereClauseOfList", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.WhereClauseOfList;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("WhereClauseOfList", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.WhereClauseOfList = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027117)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual string WhereClauseOfTree
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("WhereClauseOfTree", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.WhereClauseOfTree;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("WhereClauseOfTree", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.WhereClauseOfTree = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027116)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual string Caption
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.Caption;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.Caption = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027115)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual bool CtlRightToLeft
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("CtlRightToLeft", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		// Forwards to the control's RightToLeft, which is a bool here, not the RightToLeft enum
		// that the inherited Control.RightToLeft uses.
		return this.ocx.RightToLeft;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("CtlRightToLeft", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.RightToLeft = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027114)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual bool JustShowName
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("JustShowName", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.JustShowName;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("JustShowName", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.JustShowName = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027113)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual int PositionID
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("PositionID", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.PositionID;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("PositionID", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.PositionID = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027112)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual int userID
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("userID", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.userID;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("userID", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.userID = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027111)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual int EmployeeID
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("EmployeeID", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.EmployeeID;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("EmployeeID", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.EmployeeID = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027110)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual bool OnlySelLeafInTree
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("OnlySelLeafInTree", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.OnlySelLeafInTree;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("OnlySelLeafInTree", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.OnlySelLeafInTree = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027109)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual bool ISVisiblePlus
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ISVisiblePlus", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.ISVisiblePlus;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ISVisiblePlus", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.ISVisiblePlus = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027108)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual bool SupportAlternative
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("SupportAlternative", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.SupportAlternative;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("SupportAlternative", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.SupportAlternative = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027107)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual bool ShowAlternative
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ShowAlternative", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.ShowAlternative;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ShowAlternative", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.ShowAlternative = value;
	}
}
 
/// <summary>
/// This dispatch id breaks the descending run used by the properties above, so ids cannot be
/// inferred from declaration order.
/// </summary>
[global::System.Runtime.InteropServices.DispIdAttribute(1745027146)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual bool ApplySecurityOnAccounts
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ApplySecurityOnAccounts", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.ApplySecurityOnAccounts;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("ApplySecurityOnAccounts", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.ApplySecurityOnAccounts = value;
	}
}
 
[global::System.Runtime.InteropServices.DispIdAttribute(1745027153)]
[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
public virtual bool LevelizedSelection
{
	get
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("LevelizedSelection", AxHost.ActiveXInvokeKind.PropertyGet);
		}

		return this.ocx.LevelizedSelection;
	}
	set
	{
		if (this.ocx == null)
		{
			throw new AxHost.InvalidActiveXStateException("LevelizedSelection", AxHost.ActiveXInvokeKind.PropertySet);
		}

		this.ocx.LevelizedSelection = value;
	}
}
 
/// <summary>
/// Subscribing stores the handler in a private delegate field further down. The add and remove
/// accessors are Synchronized, so they lock on this instance, and concurrent subscribe and
/// unsubscribe calls do not lose handlers.
/// </summary>
public event __BelrovioSelector_KeyPressEventHandler KeyPressEvent
{
	[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
	add { this.onKeyPressEvent += value; }
	[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
	remove { this.onKeyPressEvent -= value; }
}
 
public event __BelrovioSelector_KeyUpEventHandler KeyUpEvent
{
	[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
	add { this.onKeyUpEvent += value; }
	[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
	remove { this.onKeyUpEvent -= value; }
}
 
public event __BelrovioSelector_KeyDownEventHandler KeyDownEvent
{
	[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
	add { this.onKeyDownEvent += value; }
	[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
	remove { this.onKeyDownEvent -= value; }
}
 
/// <summary>
/// Uses plain EventHandler, so handlers receive only an EventArgs and no typed data from the
/// control.
/// </summary>
public event System.EventHandler Change
{
	[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
	add { this.onChange += value; }
	[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
	remove { this.onChange -= value; }
}
 
public event System.EventHandler DblClick
{
	[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
	add { this.onDblClick += value; }
	[global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
	remove { this.onDblClick -= value; }
}

		/// <summary>
		/// Each method below throws with MethodInvoke as the access kind when no control is
		/// attached, and otherwise makes the same call on the control.
		/// </summary>
		public virtual void SelectAllText()
		{
			if (ocx == null)
				throw new AxHost.InvalidActiveXStateException("SelectAllText", AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.SelectAllText();
		}

		/// <summary>
		/// Returns whatever the control returns for str; the wrapper neither validates str nor
		/// handles null itself.
		/// </summary>
		public virtual string SolveQuotes(string str)
		{
			if (ocx == null)
				throw new AxHost.InvalidActiveXStateException("SolveQuotes", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.SolveQuotes(str);
		}
		/// <summary>
		/// This declares a new virtual method rather than overriding Control.Refresh. A call
		/// through a Control or AxHost reference therefore runs the base repaint, and only calls
		/// made through this type reach the control's Refresh.
		/// </summary>
		public virtual void Refresh()
		{
			if (ocx == null)
				throw new AxHost.InvalidActiveXStateException("Refresh", AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.Refresh();
		}

		/// <summary>
		/// The object result comes back from the control as is; callers have to cast it themselves.
		/// </summary>
		public virtual object SetNull()
		{
			if (ocx == null)
				throw new AxHost.InvalidActiveXStateException("SetNull", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.SetNull();
		}

		#region ActiveX Support Code

		#region Initialization of OCX

		/// <summary>
		/// Builds the sink and connects it to the control's event interface through
		/// ConnectionPointCookie. It reads ocx, so it depends on AttachInterfaces having set it
		/// first. When ocx is null or the connection fails, the exception is swallowed, cookie is
		/// not set and the sink is left unconnected.
		/// </summary>
		protected override void CreateSink()
		{
			//Create a connection point
			try
			{
				eventMulticaster = new AxBelrovioSelectorEventMulticaster(this);
				// The type argument names the event interface to connect to; the control must
				// expose it as a connection point and the sink must implement it, or the
				// constructor throws.
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(BriveVia.__BelrovioSelector));
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Breaks the event connection. If CreateSink never set cookie, the call throws and the
		/// catch swallows the exception, so detaching without a connection has no visible effect.
		/// </summary>
		protected override void DetachSink()
		{
			//Detach from the connection point
			try
			{
				cookie.Disconnect();
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Fetches the hosted COM object and casts it to the control's interface. A failed cast is
		/// swallowed and leaves ocx null. After that, every property and method throws
		/// InvalidActiveXStateException rather than failing here.
		/// </summary>
		protected override void AttachInterfaces()
		{
			//Attach to ocx object
			try
			{
				// The object from GetOcx must implement _BelrovioSelector for this cast to
				// succeed.
				this.ocx = (BriveVia._BelrovioSelector)GetOcx();
			}
			catch (Exception)
			{
			}
		}

		#endregion

		#region Custom Event handling

		/// <summary>
		/// Delegate fields behind the five public events; each is null until a handler is added and
		/// becomes null again when the last one is removed.
		/// </summary>
		private __BelrovioSelector_KeyPressEventHandler onKeyPressEvent;
		private __BelrovioSelector_KeyUpEventHandler onKeyUpEvent;
		private __BelrovioSelector_KeyDownEventHandler onKeyDownEvent;
		private System.EventHandler onChange;
		private System.EventHandler onDblClick;

		/// <summary>
		/// Internal, so code in this assembly can fire the event while outside callers cannot; with
		/// no subscribers the field is null and the call does nothing.
		/// </summary>
		internal void RaiseOnKeyPressEvent(object sender, __BelrovioSelector_KeyPressEvent e)         {             if (onKeyPressEvent != null)                 onKeyPressEvent(sender, e);         }

		internal void RaiseOnKeyUpEvent(object sender, __BelrovioSelector_KeyUpEvent e)         {             if (onKeyUpEvent != null)                 onKeyUpEvent(sender, e);         }

		internal void RaiseOnKeyDownEvent(object sender, __BelrovioSelector_KeyDownEvent e)         {             if (onKeyDownEvent != null)                 onKeyDownEvent(sender, e);         }

		/// <summary>
		/// The sender and e values go to the handlers unchanged; the wrapper does not substitute
		/// itself as sender.
		/// </summary>
		internal void RaiseOnChange(object sender, System.EventArgs e)         {             if (onChange != null)                 onChange(sender, e);         }

		internal void RaiseOnDblClick(object sender, System.EventArgs e)         {             if (onDblClick != null)                 onDblClick(sender, e);         }

		#endregion

		#endregion
	}


	#region    Embedded Class __BelrovioSelector_KeyPressEvent 

	/// <summary>
	/// Data for one KeyPressEvent: a single 16-bit key value that the constructor stores in a
	/// public, writable field.
	/// </summary>
	public class __BelrovioSelector_KeyPressEvent
	{

		public short keyAscii;

		public __BelrovioSelector_KeyPressEvent(short keyAscii)
		{
			this.keyAscii = keyAscii;
		}
	}

	#endregion
	
	#region    Embedded Class __BelrovioSelector_KeyUpEvent 

	/// <summary>
	/// Data for one KeyUpEvent: a key code and a shift value as 16-bit fields, set by the
	/// constructor in the order given.
	/// </summary>
	public class __BelrovioSelector_KeyUpEvent
	{

		public short keyCode;

		public short shift;

		public __BelrovioSelector_KeyUpEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			// The shift value is stored exactly as received; this class does not interpret its
			// bits.
			this.shift = shift;
		}
	}

	#endregion
	
	#region    Embedded Class __BelrovioSelector_KeyDownEvent 

	/// <summary>
	/// Has the same fields as the key-up data but is a distinct type, so key-down and key-up
	/// handlers take different argument types.
	/// </summary>
	public class __BelrovioSelector_KeyDownEvent
	{

		public short keyCode;

		public short shift;

		public __BelrovioSelector_KeyDownEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			this.shift = shift;
		}
	}

	#endregion	
}
