using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Drawing;


namespace AxcomOrganization
{
	/// <summary>
	/// Windows Forms wrapper that hosts the comOrganization1 ActiveX control.
	/// </summary>
	/// 
	[
		ClsidAttribute("{b03cac1d-cc3a-45f5-962f-6a2b36b294ad}"),
		DesignTimeVisible(true)
	]
	[DefaultEvent("FormClearShow")] 
	public class AxcomOrganization1 : AxHost
	{	
		/// <summary>
		/// ComOrganization1 Interface that corresponds to the actual OCX COM object
		/// that is created when the underlying ActiveX control is created.
		/// Once a call is made to AttachInterfaces, the underlying ActiveX
		/// control has been created and this object is live and useable
		/// </summary>
		private comOrganization._comOrganization1 ocx = null;
		
		#region  Variables;

		#region AxcomOrganization1 EventMulticaster Variable Declare

		/// <summary>
		/// A Reference to the EventMulticaster Class of the Wrapped control
		/// </summary>
		private AxcomOrganization1EventMulticaster eventMulticaster = null; 
		#endregion
		#region AxcomOrganization1 Per Instance Connetion Point Cookie Variable Declarations

		/// <summary>
		/// Connetion Point COokie Between ManagedConnectionPoint and the UnManaged COnnection Point Proxy
		/// </summary>
		private AxHost.ConnectionPointCookie cookie;
		#endregion
		#endregion
        #region AxControl Specific Constructor
		/// <summary>
		/// Creates a new instance of the AxcomOrganization1 class for the control's CLSID.
		/// </summary>
		public AxcomOrganization1() : base("b03cac1d-cc3a-45f5-962f-6a2b36b294ad") 
		{
		}
		#endregion

        #region AxcomOrganization1  Per Instance Property Declarations
		/// <summary>
		/// Set or get the data source of the control.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),DispId(0x68070008)]
		public virtual object DataSource
		{
		    get
		    {
		        // Every member here follows the same guard. Before AttachInterfaces has produced
		        // ocx, any access throws, whether that is too early in the lifecycle or after
		        // attaching failed.
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("DataSource", AxHost.ActiveXInvokeKind.PropertyGet);
		        }
		        return this.ocx.DataSource;
		    }
		    set
		    {
		        if(this.ocx == null)
		        {
		           // Setting this before the control is created also throws. These properties are
		           // hidden from designer serialization, so they must be set in code once the
		           // handle exists.
		           throw new AxHost.InvalidActiveXStateException("DataSource", AxHost.ActiveXInvokeKind.PropertySet);
		        }
		        this.ocx.DataSource = value;
		    }
		}
		
		/// <summary>
		/// Set or get the user name.
		/// </summary>
		[DispId(0x68070007),DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual object UserName
		{
		    get
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("UserName", AxHost.ActiveXInvokeKind.PropertyGet);
		        }
		        return this.ocx.UserName;
		    }
		    set
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("UserName", AxHost.ActiveXInvokeKind.PropertySet);
		        }
		        this.ocx.UserName = value;
		    }
		}
		
		/// <summary>
		/// Set or get the caption.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),DispId(0x68070006)]
		public virtual string Caption
		{
		    get
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertyGet);
		        }
		        return this.ocx.Caption;
		    }
		    set
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertySet);
		        }
		        this.ocx.Caption = value;
		    }
		}
		
		/// <summary>
		/// Set or get the refresh alarm flag.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),DispId(0x68070005)]
		public virtual bool RefreshAlarm
		{
		    get
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("RefreshAlarm", AxHost.ActiveXInvokeKind.PropertyGet);
		        }
		        return this.ocx.RefreshAlarm;
		    }
		    set
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("RefreshAlarm", AxHost.ActiveXInvokeKind.PropertySet);
		        }
		        this.ocx.RefreshAlarm = value;
		    }
		}
		
		/// <summary>
		/// Set or get the OLE DB connection string.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),DispId(0x68070004)]
		public virtual string OLEConnectionString
		{
		    get
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertyGet);
		        }
		        return this.ocx.OLEConnectionString;
		    }
		    set
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertySet);
		        }
		        this.ocx.OLEConnectionString = value;
		    }
		}
		
		/// <summary>
		/// Set or get the User ID.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),DispId(0x68070003)]
		public virtual short UserID
		{
		    get
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("UserID", AxHost.ActiveXInvokeKind.PropertyGet);
		        }
		        // UserID, PositionID and EmployeeID are shorts, so values above 32767 cannot be
		        // passed to the control.
		        return this.ocx.UserID;
		    }
		    set
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("UserID", AxHost.ActiveXInvokeKind.PropertySet);
		        }
		        this.ocx.UserID = value;
		    }
		}
		
		/// <summary>
		/// Set or get the Position ID.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),DispId(0x68070002)]
		public virtual short PositionID
		{
		    get
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("PositionID", AxHost.ActiveXInvokeKind.PropertyGet);
		        }
		        return this.ocx.PositionID;
		    }
		    set
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("PositionID", AxHost.ActiveXInvokeKind.PropertySet);
		        }
		        this.ocx.PositionID = value;
		    }
		}
		
		/// <summary>
		/// Set or get the Employee ID.
		/// </summary>
		[DispId(0x68070001),DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual short EmployeeID
		{
		    get
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("EmployeeID", AxHost.ActiveXInvokeKind.PropertyGet);
		        }
		        return this.ocx.EmployeeID;
		    }
		    set
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("EmployeeID", AxHost.ActiveXInvokeKind.PropertySet);
		        }
		        this.ocx.EmployeeID = value;
		    }
		}
		/// <summary>
		/// Set or get the CallFromSaff mode.
		/// </summary>
		[DispId(0x68070000),DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual object CallFromSaff
		{
		    get
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("CallFromSaff", AxHost.ActiveXInvokeKind.PropertyGet);
		        }
		        // This value is an object, so whatever variant the control stores is returned
		        // without conversion.
		        return this.ocx.CallFromSaff;
		    }
		    set
		    {
		        if(this.ocx == null)
		        {
		           throw new AxHost.InvalidActiveXStateException("CallFromSaff", AxHost.ActiveXInvokeKind.PropertySet);
		        }
		        this.ocx.CallFromSaff = value;
		    }
		}
		#endregion	
        #region AxcomOrganization1  Event Multicaster Event Declarations
		/// <summary>
		/// Occurs when the control raises its FormClearShow event.
		/// </summary>
		public event AxcomOrganization.__comOrganization1_FormClearShowEventHandler FormClearShow
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				// Synchronized locks this instance, so concurrent add and remove calls on either
				// event cannot lose a handler while the delegate is being replaced.
				this.onFormClearShowEvent =   (AxcomOrganization.__comOrganization1_FormClearShowEventHandler) Delegate.Combine(this.onFormClearShowEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				// Removing a handler that was never added leaves the delegate unchanged. Removing
				// the last handler sets it to null, which the Raise methods check before calling.
				this.onFormClearShowEvent =   (AxcomOrganization.__comOrganization1_FormClearShowEventHandler) Delegate.Remove(this.onFormClearShowEvent, value);
			}
		}
		/// <summary>
		/// Occurs when the control raises its FormView event.
		/// </summary>
		public event AxcomOrganization.__comOrganization1_FormViewEventHandler FormView
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				this.onFormViewEvent =   (AxcomOrganization.__comOrganization1_FormViewEventHandler) Delegate.Combine(this.onFormViewEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				this.onFormViewEvent =   (AxcomOrganization.__comOrganization1_FormViewEventHandler) Delegate.Remove(this.onFormViewEvent, value);
			}
		}
		#endregion	
        #region AxcomOrganization1  Per Instance Method Declarations
		/// <summary>
		/// Calls ClearShow on the control.
		/// </summary>
		public virtual object ClearShow()
		{
		    if(this.ocx == null)
		    {
		       throw new AxHost.InvalidActiveXStateException("ClearShow", AxHost.ActiveXInvokeKind.MethodInvoke);
		    }
		    // The control's return value is passed back without being converted or checked.
		    return this.ocx.ClearShow();
		}
		
		/// <summary>
		/// Calls View on the control.
		/// </summary>
		/// <param name="iD">
		/// The id passed to the control.
		/// </param>
		public virtual object View(ref  object iD)
		{
		   
		    if(this.ocx == null)
		    {
		       throw new AxHost.InvalidActiveXStateException("View", AxHost.ActiveXInvokeKind.MethodInvoke);
		    }
		    // iD is passed by reference, so the control may replace the caller's value. The result
		    // object is returned as is.
		    return this.ocx.View(ref iD);
		}
		
		/// <summary>
		/// Returns the new organization ID and its introduction type.
		/// </summary>
		/// <param name="outOrgID">
		/// Returns the organization ID.
		/// </param>
		/// <param name="outIntroductionTypeID">
		/// Returns the introduction type ID.
		/// </param>
		/// <param name="inFormTypeID">
		/// The form type ID.
		/// </param>
		public virtual bool getNewOrg(ref  int outOrgID, ref  int outIntroductionTypeID, ref  int inFormTypeID)
		{
		   
		    if(this.ocx == null)
		    {
		       throw new AxHost.InvalidActiveXStateException("getNewOrg", AxHost.ActiveXInvokeKind.MethodInvoke);
		    }
		    // All three ints are passed by reference, so the control can change any of them,
		    // including inFormTypeID. Callers should not assume their inputs come back unchanged.
		    bool getNewOrg_resultValue =  this.ocx.getNewOrg(ref outOrgID, ref outIntroductionTypeID, ref inFormTypeID) ;
		    // The bool comes straight from the control. The caller decides what false means for
		    // the values returned in outOrgID and outIntroductionTypeID.
		    return getNewOrg_resultValue;
		}
		#endregion
		
		#region AxControl Lifetime Overrides

		/// <summary>
		/// Creates the event binding connection between the OCX connection point and the .NET managed wrapper 
		/// </summary>
		protected override void CreateSink()
		{
		    try
		    {
		        // The multicaster keeps a reference to this wrapper so that it can call
		        // RaiseOnFormClearShow and RaiseOnFormView when the control fires its events.
		        this.eventMulticaster = new AxcomOrganization1EventMulticaster(this);
		        // The cookie links the control's __comOrganization1 connection point to the
		        // multicaster, and DetachSink later disconnects it. If this throws, the exception
		        // is dropped and cookie stays null, so neither event is ever raised.
		        this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(comOrganization.__comOrganization1) );
		    } 
		    catch(Exception ) 
		    {
		    }
		}
		
		/// <summary>
		/// Disconnects the event binding connection between the OCX connection point and the .NET managed wrapper 
		/// </summary>
		protected override void DetachSink()
		{
		    try
		    {
		       // If CreateSink failed, cookie is null here. The resulting exception is dropped the
		       // same way as a failed disconnect, so teardown goes on.
		       this.cookie.Disconnect();
		    } 
		    catch(Exception ) 
		    {
		    }
		}
		/// <summary>
		/// PURPOSE: Now that the control has been created, attach to it the interfaces we need
		/// </summary>
		protected override void AttachInterfaces()
		{
		    try
		    {
		       // If the cast or GetOcx fails, the exception is dropped and ocx stays null, so
		       // every property, method and getter below then throws InvalidActiveXStateException
		       // instead of reaching the control.
		       this.ocx = (comOrganization._comOrganization1)this.GetOcx();
		       
		    }
		    catch(Exception ) 
		    {
		    }
		}
		#endregion
		
		#region Delegates

		
		internal void RaiseOnFormClearShow(object sender, AxcomOrganization.__comOrganization1_FormClearShowEvent e)
		{
			// Handlers run on whatever thread the control fires the event from. With no
			// subscribers, the event is ignored.
			if (this.onFormClearShowEvent != null) { this.onFormClearShowEvent(sender, e); }
		}
		
		internal void RaiseOnFormView(object sender, AxcomOrganization.__comOrganization1_FormViewEvent e)
		{
			// The same null check as FormClearShow applies: if no handler is attached, nothing
			// happens.
			if (this.onFormViewEvent != null) { this.onFormViewEvent(sender, e); }
		}


		private __comOrganization1_FormClearShowEventHandler onFormClearShowEvent;
		private __comOrganization1_FormViewEventHandler onFormViewEvent;
		#endregion
	} // end of AxHost class AxcomOrganization1
	#region AxcomOrganization  EventArguments & EvenHandler delegates

	/// <summary>
	/// These are the arguments for FormClearShow. The fields are public and can be changed by any
	/// handler that receives them.
	/// </summary>
	public class __comOrganization1_FormClearShowEvent	
	{   
		public __comOrganization1_FormClearShowEvent(int formTypeID, string invokeValueString)
		{   
			this.formTypeID  = formTypeID ;  
			this.invokeValueString  = invokeValueString ;  
		}  
		public int formTypeID;  
		public string invokeValueString;  
	}
	public delegate void __comOrganization1_FormClearShowEventHandler(object sender, __comOrganization1_FormClearShowEvent e);
	public class __comOrganization1_FormViewEvent	
	{   
		/// <summary>
		/// These are the arguments for FormView. whereClause is whatever text the control supplies,
		/// and nothing here checks it.
		/// </summary>
		public __comOrganization1_FormViewEvent(int formTypeID, string whereClause, string invokeValueString)
		{   
			this.formTypeID  = formTypeID ;  
			this.whereClause  = whereClause ;  
			this.invokeValueString  = invokeValueString ;  
		}  
		public int formTypeID;  
		public string whereClause;  
		public string invokeValueString;  
	}
	public delegate void __comOrganization1_FormViewEventHandler(object sender, __comOrganization1_FormViewEvent e);
	#endregion
} //end of root namespace
