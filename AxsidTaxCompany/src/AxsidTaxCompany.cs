/*
 * Hosts a COM ActiveX control in Windows Forms through AxHost and exposes its properties, methods
 * and two events to .NET code. AttachInterfaces casts the hosted control to the _pelrorixTax
 * interface and stores it in ocx; every wrapper member then forwards to ocx, or throws
 * InvalidActiveXStateException while ocx is still null. CreateSink links an event multicaster to
 * the control's event interface, and DetachSink undoes that link. The two event-argument classes
 * and their delegates carry a formTypeID and formID pair to subscribers.
 */
namespace AxsidTaxCompany
{
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    /// <summary>
    /// DefaultEvent makes CreateNewRelationship the handler the designer creates on double-click;
    /// the CLSID here matches the one passed to the base constructor.
    /// </summary>
    [DesignTimeVisible(true), DefaultEvent("CreateNewRelationship"), ClsidAttribute("{6bb4f63b-1e04-4a7b-b48d-85f70a245e82}")]
    public class AxsidTax : AxHost
    {
        /// <summary>
        /// AxHost uses this CLSID string to create the underlying COM control.
        /// </summary>
        public AxsidTax() : base("6bb4f63b-1e04-4a7b-b48d-85f70a245e82")
        {
        }

		/// <summary>
		/// Stays null until AttachInterfaces succeeds, and every forwarding member checks it before
		/// each call.
		/// </summary>
		private pelrorixTaxCompany._pelrorixTax ocx;
        private AxsidTaxEventMulticaster eventMulticaster;
        /// <summary>
        /// Holds the event connection made in CreateSink so DetachSink can release it.
        /// </summary>
        private ConnectionPointCookie cookie;

        public event __pelrorixTax_CreateNewRelationshipEventHandler CreateNewRelationship;
        public event __pelrorixTax_ShowRelationshipsEventHandler ShowRelationships;

        /// <summary>
        /// The DispId values mirror the dispatch IDs of the control's own members.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027074)]
        public virtual System.Int32 UserID
        {
            get 
			{
                // The exception names the member and the kind of access, so callers can tell which
                // call ran before the control was ready.
                if (ocx == null) 
				{
                   throw new AxHost.InvalidActiveXStateException("UserID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.UserID;
            }
            set 
			{
                if (ocx == null) 
				{
                    throw new AxHost.InvalidActiveXStateException("UserID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.UserID = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027073)]
        public virtual System.Int32 PositionId
        {
            get 
			{
                if (ocx == null) 
				{
                   throw new AxHost.InvalidActiveXStateException("PositionId", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.PositionId;
            }
            set 
			{
                if (ocx == null) 
				{
                    throw new AxHost.InvalidActiveXStateException("PositionId", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.PositionId = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1745027072)]
        public virtual System.String OLEConnectionString
        {
            get 
			{
                if (ocx == null) 
				{
                   throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.OLEConnectionString;
            }
            set 
			{
                if (ocx == null) 
				{
                    throw new AxHost.InvalidActiveXStateException("OLEConnectionString", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.OLEConnectionString = value;
            }
        }

        public virtual System.Boolean ClearShow()
        {
            if (ocx == null) 
			{
                throw new AxHost.InvalidActiveXStateException("ClearShow", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.ClearShow();
        }

        /// <summary>
        /// The control may change inID, and the caller sees that value after the call through ref.
        /// </summary>
        public virtual System.Boolean View(ref System.Int32 inID)
        {
            if (ocx == null) 
			{
                throw new AxHost.InvalidActiveXStateException("View", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.View(ref inID);
        }

        /// <summary>
        /// Both identifiers are passed by reference, so the control may update either one.
        /// </summary>
        public virtual System.Boolean ViewDetail(ref System.Int32 inID, ref System.Int32 inSeq)
        {
            if (ocx == null) 
			{
                throw new AxHost.InvalidActiveXStateException("ViewDetail", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.ViewDetail(ref inID, ref inSeq);
        }

        protected override void CreateSink()
        {
			// Create the Event Binding

            try 
			{
                eventMulticaster = new AxsidTaxEventMulticaster(this);
                // Connects the multicaster to the control's __pelrorixTax event interface. A
                // failure is swallowed: the control still works, but neither event is ever raised.
                cookie = new ConnectionPointCookie(ocx, eventMulticaster, typeof(pelrorixTaxCompany.__pelrorixTax));
            }
            catch (Exception)
            {
            }
        }

        protected override void DetachSink()
        {
            // If CreateSink never stored a cookie, Disconnect fails here, and the catch absorbs
            // that along with any COM error.
            try 
			{
                cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        protected override void AttachInterfaces()
        {
            try 
			{
                // A failed GetOcx call or cast is swallowed, which leaves ocx null, so each
                // wrapper member then throws InvalidActiveXStateException.
                ocx = (pelrorixTaxCompany._pelrorixTax) GetOcx();
            }
            catch (Exception)
            {
            }
        }

        internal void RaiseOnCreateNewRelationship(object sender, __pelrorixTax_CreateNewRelationshipEvent e)
        {
            // With no subscribers the event field is null, and the check skips the call instead of
            // throwing.
            if (CreateNewRelationship != null)
                CreateNewRelationship(sender, e);
        }
        internal void RaiseOnShowRelationships(object sender, __pelrorixTax_ShowRelationshipsEvent e)
        {
            if (ShowRelationships != null)
                ShowRelationships(sender, e);
        }
    }

    /// <summary>
    /// Arguments for CreateNewRelationship, kept as public fields that are set once by the
    /// constructor.
    /// </summary>
    public class __pelrorixTax_CreateNewRelationshipEvent
    {
        public int formTypeID;
        public int formID;

        public __pelrorixTax_CreateNewRelationshipEvent(int formTypeID, int formID)
        {
            this.formTypeID = formTypeID;
            this.formID = formID;
        }
    }
    /// <summary>
    /// Has the same shape as the CreateNewRelationship arguments but is a separate type, so each
    /// event has its own handler signature.
    /// </summary>
    public class __pelrorixTax_ShowRelationshipsEvent
    {
        public int formTypeID;
        public int formID;
        public __pelrorixTax_ShowRelationshipsEvent(int formTypeID, int formID)
        {
            this.formTypeID = formTypeID;
            this.formID = formID;
        }
    }

    /// <summary>
    /// Handlers receive the sender that is passed to the raise method, along with the typed
    /// arguments.
    /// </summary>
    public delegate void __pelrorixTax_CreateNewRelationshipEventHandler(object sender, __pelrorixTax_CreateNewRelationshipEvent e);
    public delegate void __pelrorixTax_ShowRelationshipsEventHandler(object sender, __pelrorixTax_ShowRelationshipsEvent e);
}
