/*
 * Hosts one ActiveX control in Windows Forms through AxHost and passes each property and method
 * straight to the control's COM interface. The base class calls AttachInterfaces to store that
 * interface in ocx. CreateSink then connects a multicaster to the control's event interface, and
 * DetachSink disconnects it. Every property and method first checks ocx and throws
 * InvalidActiveXStateException while it is null. The namespace also declares event-handler
 * delegate types for several other controls, each taking a sender and an event-argument object.
 */
namespace AxBriveVia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using System.ComponentModel;


    /// <summary> 
    /// This class contains the wrapper code for the ActiveX control.
    /// </summary>
    [DesignTimeVisible(true)]
    [AxHost.ClsidAttribute("{802ef445-81cd-4345-9e97-39b3b31abc42}")]
    public class AxBelrovioMultiSelect : AxHost
    {
        /// <summary>
        /// The control's COM interface. It is null until AttachInterfaces succeeds and stays null
        /// if the cast there fails, which is what every member's guard tests.
        /// </summary>
        private BriveVia._BelrovioMultiSelect ocx;
        /// <summary>
        /// Sink object handed to the connection point in CreateSink. It is created with this
        /// wrapper as its owner.
        /// </summary>
        private AxBelrovioMultiSelectEventMulticaster eventMulticaster;
        /// <summary>
        /// Handle returned when the multicaster is advised on the control's event interface.
        /// DetachSink uses it to end that connection, and it stays null if advising failed.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// Passes the same class id as the ClsidAttribute to AxHost, which uses it to create the
        /// underlying control. No interface is attached yet at this point, so every member throws
        /// until the base class has called AttachInterfaces.
        /// </summary>
        public AxBelrovioMultiSelect() : base("802ef445-81cd-4345-9e97-39b3b31abc42")
        {
        }

        /// <summary>
        /// Hidden serialization keeps the designer from writing this value into generated form
        /// code, so it must be set at run time, after the control exists. The same applies to every
        /// property below.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027079)]
        public virtual string IDs
        {
            get
            {
                // With no attached interface, the guard reports the member name and access kind
                // instead of failing with a NullReferenceException. Every other member repeats
                // this guard.
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("IDs", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's string as is; null or empty values are not replaced here.
                return this.ocx.IDs;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("IDs", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The value reaches the control unchanged; this wrapper does no validation, so the
                // control alone decides whether null or empty is acceptable.
                this.ocx.IDs = value;
            }
        }

        /// <summary>
        /// Has only a getter. The wrapper offers no way to assign this flag directly.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027078)]
        public virtual bool IsNull
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("IsNull", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Reads the flag live from the control on each access; nothing is cached in the
                // wrapper.
                return this.ocx.IsNull;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027077)]
        public virtual string OrderByClause
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("OrderByClause", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns the control's current text unchanged.
                return this.ocx.OrderByClause;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("OrderByClause", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Forwarded without checks; the wrapper neither parses nor combines this text with
                // the other clause properties.
                this.ocx.OrderByClause = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027076)]
        public virtual string ViewMajor
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewMajor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Read straight from the control on every access.
                return this.ocx.ViewMajor;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewMajor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Passed through unchanged, like the other string properties.
                this.ocx.ViewMajor = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027075)]
        public virtual string ViewMinor
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewMinor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Read straight from the control on every access.
                return this.ocx.ViewMinor;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ViewMinor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Passed through unchanged.
                this.ocx.ViewMinor = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027074)]
        public virtual string OLEConnectionString
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returns whatever string the control currently holds.
                return this.ocx.OLEConnectionString;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Stored only in the control; the wrapper keeps no copy and opens no connection
                // itself.
                this.ocx.OLEConnectionString = value;
            }
        }

        /// <summary>
        /// Reads and writes the control's own Enabled property, not the Enabled property this
        /// wrapper inherits from Control. Changing one does not pass through this accessor.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027073)]
        public virtual bool CtlEnabled
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlEnabled", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Reads the COM interface's Enabled member, not the inherited Control.Enabled.
                return this.ocx.Enabled;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CtlEnabled", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Enabled = value;
            }
        }

        /// <summary>
        /// Same pass-through pattern as OrderByClause, with the value held only by the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027072)]
        public virtual string WhereClause
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WhereClause", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.WhereClause;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("WhereClause", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.WhereClause = value;
            }
        }

        /// <summary>
        /// The id is passed by reference, so any value the control leaves in inID is written back
        /// to the caller's variable after the call.
        /// </summary>
        public virtual bool AddID(ref int inID)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("AddID", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Returns the control's bool unchanged. Exceptions thrown by the COM call are not
            // caught here, unlike the catch blocks in the sink methods.
            return this.ocx.AddID(ref inID);
        }

        /// <summary>
        /// Asks the control on every call rather than tracking state in the wrapper.
        /// </summary>
        public virtual bool IsFull()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("IsFull", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsFull();
        }

        /// <summary>
        /// The result is the control's own success flag; the wrapper takes no action on false.
        /// </summary>
        public virtual bool FillList()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("FillList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.FillList();
        }

        /// <summary>
        /// Forwarded directly; the wrapper keeps no state that would need resetting alongside the
        /// control.
        /// </summary>
        public virtual bool SetNull()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetNull", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetNull();
        }

        /// <summary>
        /// Called by base class to create sink. This must be implemented to attach a sink.
        /// </summary>
        protected override void CreateSink()
        {
            // This method uses ocx, so it depends on AttachInterfaces having run first. If ocx is
            // still null, advising fails and the catch below discards the error.
            try
            {
                // The multicaster is built before the cookie because the ConnectionPointCookie
                // constructor needs the sink object it will advise.
                this.eventMulticaster = new AxBelrovioMultiSelectEventMulticaster(this);
                // Advises the __BelrovioMultiSelect event interface with the multicaster. If this
                // throws, the failure is discarded and cookie stays null, so no events from the
                // control reach this wrapper.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(BriveVia.__BelrovioMultiSelect));
            }
            catch (System.Exception )
            {
            }
        }

        /// <summary>
        /// Called by base class to disconnect the event sink.
        /// </summary>
        protected override void DetachSink()
        {
            // If CreateSink left cookie null, the call below throws and the catch discards the
            // error, so detaching never raises an exception to the base class.
            try
            {
                // Ends the event connection made in CreateSink; after this, the control's events
                // no longer reach the multicaster.
                this.cookie.Disconnect();
            }
            catch (System.Exception )
            {
            }
        }

        /// <summary>
        /// Called by base class to attach to interfaces after underlying control is created.
        /// </summary>
        protected override void AttachInterfaces()
        {
            // This runs before CreateSink uses ocx to advise the event sink.
            try
            {
                // GetOcx returns the underlying COM object. If the cast to _BelrovioMultiSelect
                // fails, the exception is discarded and ocx stays null, so every member of this
                // wrapper then throws InvalidActiveXStateException.
                this.ocx = ((BriveVia._BelrovioMultiSelect)(this.GetOcx()));
            }
            catch (System.Exception )
            {
            }
        }
    }

    /// <summary>
    /// Delegate declaration for the "ObjectChange" event handler. 
    /// </summary>
    public delegate void __BelrovioAccountPicker_ObjectChangeEventHandler(object sender, __BelrovioAccountPicker_ObjectChangeEvent e);
    /// <summary>
    /// Delegate declaration for the "MouseMove" event handler. 
    /// </summary>
    public delegate void __BelrovioButton_MouseMoveEventHandler(object sender, __BelrovioButton_MouseMoveEvent e);
    /// <summary>
    /// Delegate declaration for the "KeyDown" event handler. 
    /// </summary>
    public delegate void __BelrovioCurrency_KeyDownEventHandler(object sender, __BelrovioCurrency_KeyDownEvent e);
    /// <summary>
    /// Delegate declaration for the "KeyPress" event handler. 
    /// </summary>
    public delegate void __BelrovioCurrency_KeyPressEventHandler(object sender, __BelrovioCurrency_KeyPressEvent e);
    /// <summary>
    /// Delegate declaration for the "KeyUp" event handler. 
    /// </summary>
    public delegate void __BelrovioCurrency_KeyUpEventHandler(object sender, __BelrovioCurrency_KeyUpEvent e);
    /// <summary>
    /// Delegate declaration for the "MouseDown" event handler. 
    /// </summary>
    public delegate void __BelrovioCurrency_MouseDownEventHandler(object sender, __BelrovioCurrency_MouseDownEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioCurrency_MouseMoveEventHandler(object sender, __BelrovioCurrency_MouseMoveEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioCurrency_MouseUpEventHandler(object sender, __BelrovioCurrency_MouseUpEvent e);
    /// <summary>
    /// Delegate declaration for the "DateError" event handler. 
    /// </summary>
    public delegate void __BelrovioDate_DateErrorEventHandler(object sender, __BelrovioDate_DateErrorEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioDate_KeyDownEventHandler(object sender, __BelrovioDate_KeyDownEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioDate_KeyPressEventHandler(object sender, __BelrovioDate_KeyPressEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioDate_KeyUpEventHandler(object sender, __BelrovioDate_KeyUpEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioDuration_KeyDownEventHandler(object sender, __BelrovioDuration_KeyDownEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioDuration_KeyPressEventHandler(object sender, __BelrovioDuration_KeyPressEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioEntityPicker_KeyDownEventHandler(object sender, __BelrovioEntityPicker_KeyDownEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioEntityPicker_KeyPressEventHandler(object sender, __BelrovioEntityPicker_KeyPressEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioEntityPicker_KeyUpEventHandler(object sender, __BelrovioEntityPicker_KeyUpEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioPickerPanel_KeyDownEventHandler(object sender, __BelrovioPickerPanel_KeyDownEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioPickerPanel_KeyPressEventHandler(object sender, __BelrovioPickerPanel_KeyPressEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioSelector_KeyDownEventHandler(object sender, __BelrovioSelector_KeyDownEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioSelector_KeyPressEventHandler(object sender, __BelrovioSelector_KeyPressEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioSelector_KeyUpEventHandler(object sender, __BelrovioSelector_KeyUpEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioTime_KeyDownEventHandler(object sender, __BelrovioTime_KeyDownEvent e);
    /// <summary>
    /// Delegate declaration. 
    /// </summary>
    public delegate void __BelrovioTime_KeyPressEventHandler(object sender, __BelrovioTime_KeyPressEvent e);
}
