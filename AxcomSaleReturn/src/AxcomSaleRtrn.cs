/*
 * Hosts a COM ActiveX control inside Windows Forms through AxHost, forwarding properties and
 * methods to the control's _comSaleRtrn interface held in ocx and relaying its four outgoing calls
 * as .NET events. AxHost first calls AttachInterfaces, which fills ocx from GetOcx, and then
 * CreateSink, which registers an AxcomSaleRtrnEventMulticaster as the COM event sink through a
 * connection-point cookie that DetachSink later disconnects. When the control fires an event, the
 * multicaster packs the arguments into an event object and calls the host's matching internal
 * Raise method, which invokes whatever handlers are subscribed. Every member that touches ocx
 * checks it first and throws InvalidActiveXStateException while the control is not attached. For
 * PrintByDotNet, changes a handler makes to the event object are copied back into the COM call's
 * ref parameters.
 */
namespace AxcomSaleReturn
{
    using System;
    using System.ComponentModel;
    using System.Windows.Forms;
    using comSaleReturn;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    /// <summary>
    /// DefaultEvent makes CreateNewRelationship the event the designer wires up on double-click,
    /// and ClsidAttribute carries the same class id that the constructor passes to AxHost.
    /// </summary>
    [DefaultEvent("CreateNewRelationship"),
    DesignTimeVisible(true),
    AxHost.ClsidAttribute("{0cd782bc-20fa-424e-b6da-ec593417d07b}")]
    public class AxcomSaleRtrn : AxHost
    {
        /// <summary>
        /// Stays null until AttachInterfaces casts the hosted object successfully; every forwarding
        /// member below tests it to detect that the control is not yet created or has failed to
        /// attach.
        /// </summary>
        private comSaleReturn._comSaleRtrn ocx;

        /// <summary>
        /// Sink object handed to the connection point in CreateSink; it routes each COM callback
        /// back to this host.
        /// </summary>
        private AxcomSaleRtrnEventMulticaster eventMulticaster;

        /// <summary>
        /// Represents the advise connection to the control's __comSaleRtrn event source, and
        /// DetachSink disconnects through it.
        /// </summary>
        private ConnectionPointCookie cookie;

        /// <summary>
        /// Combined delegate behind the CreateNewRelationship event; it is null while nothing is
        /// subscribed, which is why the Raise methods test it before invoking.
        /// </summary>
        private __comSaleRtrn_CreateNewRelationshipEventHandler createNewRelationshipHandler;

        private __comSaleRtrn_ShowRelationshipsEventHandler showRelationshipsHandler;

        private __comSaleRtrn_SendSMSEventHandler sendSMSHandler;

        private __comSaleRtrn_PrintByDotNetEventHandler printByDotNetHandler;

        /// <summary>
        /// AxHost uses this class id string to instantiate the COM object when the control's handle
        /// is created, so no COM work happens in the constructor itself.
        /// </summary>
        public AxcomSaleRtrn() : 
                base("0cd782bc-20fa-424e-b6da-ec593417d07b")
        {
        }

        /// <summary>
        /// Hidden from designer serialization, so the value is never written into designer code and
        /// has to be set at runtime once the control exists. The DispId ties this property to the
        /// dispatch id of the same member on the COM interface. Every property and method below
        /// follows the same check-then-forward pattern.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
        DispId(1745027080)]
        public virtual string DataSource
        {
            // The getter and setter report different ActiveXInvokeKind values so the exception
            // states which kind of access failed.
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("DataSource", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.DataSource;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("DataSource", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.DataSource = value;
            }
        }

        [DispId(1745027079),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string UserName
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("UserName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.UserName;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("UserName", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.UserName = value;
            }
        }

        [DispId(1745027078),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.Int32 AccPeriodSpecID
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("AccPeriodSpecID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.AccPeriodSpecID;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("AccPeriodSpecID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.AccPeriodSpecID = value;
            }
        }

        [DispId(1745027077),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.Int32 EmployeeID
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("EmployeeID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.EmployeeID;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("EmployeeID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.EmployeeID = value;
            }
        }

        [DispId(1745027076),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual System.Int16 ReturnType
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ReturnType", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ReturnType;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ReturnType", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ReturnType = value;
            }
        }

        [DispId(1745027075),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string OLEConnectionString
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.OLEConnectionString;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.OLEConnectionString = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
        DispId(1745027074)]
        public virtual System.Int16 UserID
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("UserID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.UserID;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("UserID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.UserID = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
        DispId(1745027073)]
        public virtual System.Int16 PositionID
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PositionID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.PositionID;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PositionID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.PositionID = value;
            }
        }

        [DispId(1745027072),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string WhereClause
        {
            get
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WhereClause", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.WhereClause;
            }
            set
            {
                if ((ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WhereClause", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.WhereClause = value;
            }
        }

        /// <summary>
        /// Synchronized add and remove take a lock on this instance, so concurrent subscriptions do
        /// not lose each other's delegates. Delegate.Combine appends the new handler, and
        /// Delegate.Remove drops the last matching occurrence, leaving the list unchanged if the
        /// handler was never added.
        /// </summary>
        public event __comSaleRtrn_CreateNewRelationshipEventHandler CreateNewRelationship
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                createNewRelationshipHandler = ((__comSaleRtrn_CreateNewRelationshipEventHandler)System.Delegate.Combine(createNewRelationshipHandler, value));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                createNewRelationshipHandler = ((__comSaleRtrn_CreateNewRelationshipEventHandler)System.Delegate.Remove(createNewRelationshipHandler, value));
            }
        }

        public event __comSaleRtrn_ShowRelationshipsEventHandler ShowRelationships
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                showRelationshipsHandler = ((__comSaleRtrn_ShowRelationshipsEventHandler)System.Delegate.Combine(showRelationshipsHandler, value));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                showRelationshipsHandler = ((__comSaleRtrn_ShowRelationshipsEventHandler)System.Delegate.Remove(showRelationshipsHandler, value));
            }
        }

        /// <summary>
        /// Subscribers receive the phone number and message text exactly as the control supplied
        /// them.
        /// </summary>
        public event __comSaleRtrn_SendSMSEventHandler SendSMS
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                sendSMSHandler = ((__comSaleRtrn_SendSMSEventHandler)System.Delegate.Combine(sendSMSHandler, value));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                sendSMSHandler = ((__comSaleRtrn_SendSMSEventHandler)System.Delegate.Remove(sendSMSHandler, value));
            }
        }

        /// <summary>
        /// Handlers may overwrite fields of the event object, and those values go back to the
        /// control when the call returns.
        /// </summary>
        public event __comSaleRtrn_PrintByDotNetEventHandler PrintByDotNet
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                printByDotNetHandler = ((__comSaleRtrn_PrintByDotNetEventHandler)System.Delegate.Combine(printByDotNetHandler, value));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                printByDotNetHandler = ((__comSaleRtrn_PrintByDotNetEventHandler)System.Delegate.Remove(printByDotNetHandler, value));
            }
        }

        /// <summary>
        /// Forwards the call with no arguments; any user data it relies on comes from properties
        /// such as UserID, UserName and PositionID set beforehand.
        /// </summary>
        public virtual void SetUserInfo()
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetUserInfo", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.SetUserInfo();
        }

        /// <summary>
        /// The argument is passed by reference straight through to COM, so whatever value the
        /// control writes into cSReturnID is visible to the caller afterwards, alongside the bool
        /// result.
        /// </summary>
        public virtual bool View(ref int cSReturnID)
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("View", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.View(ref cSReturnID);
        }

        public virtual void ClearShow()
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("ClearShow", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ClearShow();
        }

        /// <summary>
        /// Returns the COM result as a plain object, so the caller must cast it to the type the
        /// control actually produces.
        /// </summary>
        public virtual object ViewTempDocs()
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("ViewTempDocs", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.ViewTempDocs();
        }

        public virtual object ViewFinalDocs()
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("ViewFinalDocs", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.ViewFinalDocs();
        }

        /// <summary>
        /// Both Int16 arguments pass through unchanged; they are not validated on this side.
        /// </summary>
        public virtual void DoSort(System.Int16 current, System.Int16 flexTempDocsSortCol)
        {
            if ((ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("DoSort", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.DoSort(current, flexTempDocsSortCol);
        }

        /// <summary>
        /// AxHost calls this after the control is created. ConnectionPointCookie locates the
        /// __comSaleRtrn connection point on ocx and advises the multicaster onto it. If that
        /// throws, the exception is discarded, no cookie is stored, and no events reach the
        /// handlers.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                eventMulticaster = new AxcomSaleRtrnEventMulticaster(this);
                cookie = new ConnectionPointCookie(ocx, eventMulticaster, typeof(comSaleReturn.__comSaleRtrn));
            }
            catch (Exception ) { }
        }

        /// <summary>
        /// Undoes the advise from CreateSink so the control stops calling the multicaster; any
        /// exception, including one from a cookie that was never created, is discarded.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                cookie.Disconnect();
            }
            catch (Exception ) { }
        }

        /// <summary>
        /// GetOcx returns the hosted COM object, and the cast queries it for _comSaleRtrn. If the
        /// cast fails, the exception is discarded and ocx stays null, so every later property or
        /// method call throws InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                ocx = ((comSaleReturn._comSaleRtrn)(this.GetOcx()));
            }
            catch (Exception ) { }
        }

        /// <summary>
        /// Internal so that only the multicaster in this assembly fires the event. The host itself,
        /// not the COM object, is passed on as the sender.
        /// </summary>
        internal void RaiseOnCreateNewRelationship(object sender, __comSaleRtrn_CreateNewRelationshipEvent e)
        {
            if ((createNewRelationshipHandler != null))
            {
                createNewRelationshipHandler(sender, e);
            }
        }

        internal void RaiseOnShowRelationships(object sender, __comSaleRtrn_ShowRelationshipsEvent e)
        {
            if ((showRelationshipsHandler != null))
            {
                showRelationshipsHandler(sender, e);
            }
        }

        internal void RaiseOnSendSMS(object sender, __comSaleRtrn_SendSMSEvent e)
        {
            if ((sendSMSHandler != null))
            {
                sendSMSHandler(sender, e);
            }
        }

        /// <summary>
        /// Runs handlers synchronously, so by the time this returns, every handler's edits to e are
        /// in place for the multicaster to copy back.
        /// </summary>
        internal void RaiseOnPrintByDotNet(object sender, __comSaleRtrn_PrintByDotNetEvent e)
        {
            if ((printByDotNetHandler != null))
            {
                printByDotNetHandler(sender, e);
            }
        }
    }


    /// <summary>
    /// Each delegate pairs with one event of the host and takes the matching event class below as
    /// its second argument.
    /// </summary>
    public delegate void __comSaleRtrn_CreateNewRelationshipEventHandler(object sender, __comSaleRtrn_CreateNewRelationshipEvent e);

    public delegate void __comSaleRtrn_ShowRelationshipsEventHandler(object sender, __comSaleRtrn_ShowRelationshipsEvent e);

    public delegate void __comSaleRtrn_SendSMSEventHandler(object sender, __comSaleRtrn_SendSMSEvent e);

    public delegate void __comSaleRtrn_PrintByDotNetEventHandler(object sender, __comSaleRtrn_PrintByDotNetEvent e);

    /// <summary>
    /// Carries the two integers from the COM callback in public fields; it does not derive from
    /// EventArgs.
    /// </summary>
    public class __comSaleRtrn_CreateNewRelationshipEvent
    {
        public int formTypeID;

        public int formID;

        public __comSaleRtrn_CreateNewRelationshipEvent(int formTypeID, int formID)
        {
            this.formTypeID = formTypeID;
            this.formID = formID;
        }
    }
 
    public class __comSaleRtrn_ShowRelationshipsEvent
    {
        public int formTypeID;

        public int formID;

        public __comSaleRtrn_ShowRelationshipsEvent(int formTypeID, int formID)
        {
            this.formTypeID = formTypeID;
            this.formID = formID;
        }
    }

    /// <summary>
    /// Holds the phone number and message text from the control's SendSMS callback.
    /// </summary>
    public class __comSaleRtrn_SendSMSEvent
    {
        public string inCellPhone;

        public string inMessage;

        public __comSaleRtrn_SendSMSEvent(string inCellPhone, string inMessage)
        {
            this.inCellPhone = inCellPhone;
            this.inMessage = inMessage;
        }
    }

    /// <summary>
    /// Fields are public and writable so a handler can replace any of the five values before the
    /// multicaster writes them back to the control.
    /// </summary>
    public class __comSaleRtrn_PrintByDotNetEvent
    {
        public string outTemplateFileName;

        public string outOLEConnectionString;

        public string outFormulas;

        public string outSQLQuery;

        public bool doPreview;

        public __comSaleRtrn_PrintByDotNetEvent(string outTemplateFileName, string outOLEConnectionString, string outFormulas, string outSQLQuery, bool doPreview)
        {
            this.outTemplateFileName = outTemplateFileName;
            this.outOLEConnectionString = outOLEConnectionString;
            this.outFormulas = outFormulas;
            this.outSQLQuery = outSQLQuery;
            this.doPreview = doPreview;
        }
    }

    [ClassInterface(ClassInterfaceType.None)]
    public class AxcomSaleRtrnEventMulticaster : comSaleReturn.__comSaleRtrn
    {
        /// <summary>
        /// The host whose Raise methods receive every callback; it is set once in the constructor.
        /// </summary>
        private AxcomSaleRtrn parent;

        public AxcomSaleRtrnEventMulticaster(AxcomSaleRtrn parent)
        {
            this.parent = parent;
        }

        /// <summary>
        /// Invoked by the control through the connection point; it wraps both ids and forwards them
        /// to the host.
        /// </summary>
        public virtual void CreateNewRelationship(int formTypeID, int formID)
        {
            __comSaleRtrn_CreateNewRelationshipEvent e = new __comSaleRtrn_CreateNewRelationshipEvent(formTypeID, formID);
            parent.RaiseOnCreateNewRelationship(parent, e);
        }

        public virtual void ShowRelationships(int formTypeID, int formID)
        {
            __comSaleRtrn_ShowRelationshipsEvent e = new __comSaleRtrn_ShowRelationshipsEvent(formTypeID, formID);
            parent.RaiseOnShowRelationships(parent, e);
        }

        public virtual void SendSMS(string inCellPhone, string inMessage)
        {
            __comSaleRtrn_SendSMSEvent e = new __comSaleRtrn_SendSMSEvent(inCellPhone, inMessage);
            parent.RaiseOnSendSMS(parent, e);
        }

        /// <summary>
        /// Copies the five ref values into an event object, lets handlers change it, and then
        /// writes every field back into the ref parameters, so the control sees the results after
        /// the call. For example, if the control passes doPreview as true and a handler sets
        /// e.doPreview to false, doPreview is false on return. With no handlers, the original
        /// values come back unchanged.
        /// </summary>
        public virtual void PrintByDotNet(ref string outTemplateFileName, ref string outOLEConnectionString, ref string outFormulas, ref string outSQLQuery, ref bool doPreview)
        {
            __comSaleRtrn_PrintByDotNetEvent e = new __comSaleRtrn_PrintByDotNetEvent(outTemplateFileName, outOLEConnectionString, outFormulas, outSQLQuery, doPreview);
            parent.RaiseOnPrintByDotNet(parent, e);
            outTemplateFileName = e.outTemplateFileName;
            outOLEConnectionString = e.outOLEConnectionString;
            outFormulas = e.outFormulas;
            outSQLQuery = e.outSQLQuery;
            doPreview = e.doPreview;
        }
    }
}
