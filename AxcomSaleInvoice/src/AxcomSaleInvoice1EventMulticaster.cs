/*
 * Implements the sale invoice control's COM event interface and turns each incoming call into an
 * event-args object that is passed to the owning Ax control's matching Raise method, with that
 * control as sender. The parent given to the constructor is shared by every method. Only
 * PrintByDotNet copies values back from its args after raising, so its handlers can change what
 * the COM caller receives.
 */
namespace AxcomSaleInvoice {
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using System.Drawing.Design;
    using AxHost = System.Windows.Forms.AxHost;
    
    
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)] // For this to work, must be public.
    public class AxcomSaleInvoice1EventMulticaster : comSaleInvoice.__comSaleInvoice1 {
        
        // ref to the parent Ax control.
        private AxcomSaleInvoice1 parent;
        
        /// <summary>
        /// Every forwarding method dereferences this parent, so it must be the control that owns
        /// the handlers.
        /// </summary>
        public AxcomSaleInvoice1EventMulticaster(AxcomSaleInvoice1 parent) {
            this.parent = parent;
        }


        public virtual void CreateNewRelationship(int formTypeID, int formID) {
            __comSaleInvoice1_CreateNewRelationshipEvent e = new __comSaleInvoice1_CreateNewRelationshipEvent(formTypeID, formID);
            parent.RaiseOnCreateNewRelationship(parent, e);
        }

        public virtual void ShowRelationships(int formTypeID, int formID) {
            __comSaleInvoice1_ShowRelationshipsEvent e = new __comSaleInvoice1_ShowRelationshipsEvent(formTypeID, formID);
            parent.RaiseOnShowRelationships(parent, e);
        }

        public virtual void SendSMS(string inCellPhone, string inMessage) {
            __comSaleInvoice1_SendSMSEvent e = new __comSaleInvoice1_SendSMSEvent(inCellPhone, inMessage);
            parent.RaiseOnSendSMS(parent, e);
        }
        
        /// <summary>
        /// The args start with the caller's current values, so after the read-back any field a
        /// handler leaves untouched returns unchanged.
        /// </summary>
        public virtual void PrintByDotNet(ref string outTemplateFileName, ref string outOLEConnectionString, ref string outFormulas, ref string outSQLQuery, ref bool doPreview) {
            __comSaleInvoice1_PrintByDotNetEvent e = new __comSaleInvoice1_PrintByDotNetEvent(outTemplateFileName, outOLEConnectionString, outFormulas, outSQLQuery, doPreview);
            parent.RaiseOnPrintByDotNet(parent, e);
            // Read back all [in, out] or [out] values into the caller's variables
            outTemplateFileName = e.outTemplateFileName;
            outOLEConnectionString = e.outOLEConnectionString;
            outFormulas = e.outFormulas;
            outSQLQuery = e.outSQLQuery;
            doPreview = e.doPreview;
        }
    }
}
