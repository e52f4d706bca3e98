using System.Windows.Forms;
using AxcomOrganization;
using AxcomSaleReturn;
using AxsidTaxCompany;
using Xunit;

namespace Interop.Tests
{
    /// <summary>
    /// The ActiveX wrappers of the business controls: callbacks the control makes on its source
    /// interface come out as .NET events of the wrapper, and members stay closed until the control
    /// is attached.
    /// </summary>
    public class AxcomWrapperTests
    {
        // Job: the organization control's FormClearShow and FormView callbacks reach the form's
        // handlers, with the wrapper as sender and the control's values.
        [Fact]
        public void OrganizationCallbacks_ReachHandlersAsWrapperEvents()
        {
            var wrapper = new AxcomOrganization1();
            object clearSender = null, viewSender = null;
            __comOrganization1_FormClearShowEvent clear = null;
            __comOrganization1_FormViewEvent view = null;
            wrapper.FormClearShow += (s, e) => { clearSender = s; clear = e; };
            wrapper.FormView += (s, e) => { viewSender = s; view = e; };
            comOrganization.__comOrganization1 source = new AxcomOrganization1EventMulticaster(wrapper);

            source.FormClearShow(21, "OrgID=4");
            source.FormView(22, "OrgID = 7", "OrgID=7");

            Assert.Same(wrapper, clearSender);
            Assert.Equal(21, clear.formTypeID);
            Assert.Equal("OrgID=4", clear.invokeValueString);
            Assert.Same(wrapper, viewSender);
            Assert.Equal(22, view.formTypeID);
            Assert.Equal("OrgID = 7", view.whereClause);
            Assert.Equal("OrgID=7", view.invokeValueString);
        }

        // Job: the tax control's CreateNewRelationship and ShowRelationships callbacks reach the
        // form's handlers, with the wrapper as sender and the form type and form ids.
        [Fact]
        public void TaxCallbacks_ReachHandlersAsWrapperEvents()
        {
            var wrapper = new AxsidTax();
            object createSender = null, showSender = null;
            __pelrorixTax_CreateNewRelationshipEvent create = null;
            __pelrorixTax_ShowRelationshipsEvent show = null;
            wrapper.CreateNewRelationship += (s, e) => { createSender = s; create = e; };
            wrapper.ShowRelationships += (s, e) => { showSender = s; show = e; };
            pelrorixTaxCompany.__pelrorixTax source = new AxsidTaxEventMulticaster(wrapper);

            source.CreateNewRelationship(31, 3100);
            source.ShowRelationships(32, 3200);

            Assert.Same(wrapper, createSender);
            Assert.Equal(31, create.formTypeID);
            Assert.Equal(3100, create.formID);
            Assert.Same(wrapper, showSender);
            Assert.Equal(32, show.formTypeID);
            Assert.Equal(3200, show.formID);
        }

        // Job: the sale-return control's CreateNewRelationship, ShowRelationships and SendSMS
        // callbacks reach the form's handlers, with the wrapper as sender and the control's values.
        [Fact]
        public void SaleReturnCallbacks_ReachHandlersAsWrapperEvents()
        {
            var wrapper = new AxcomSaleRtrn();
            object createSender = null, showSender = null, smsSender = null;
            __comSaleRtrn_CreateNewRelationshipEvent create = null;
            __comSaleRtrn_ShowRelationshipsEvent show = null;
            __comSaleRtrn_SendSMSEvent sms = null;
            wrapper.CreateNewRelationship += (s, e) => { createSender = s; create = e; };
            wrapper.ShowRelationships += (s, e) => { showSender = s; show = e; };
            wrapper.SendSMS += (s, e) => { smsSender = s; sms = e; };
            comSaleReturn.__comSaleRtrn source = new AxcomSaleRtrnEventMulticaster(wrapper);

            source.CreateNewRelationship(41, 4100);
            source.ShowRelationships(42, 4200);
            source.SendSMS("09120000000", "Return 4200 registered");

            Assert.Same(wrapper, createSender);
            Assert.Equal(41, create.formTypeID);
            Assert.Equal(4100, create.formID);
            Assert.Same(wrapper, showSender);
            Assert.Equal(42, show.formTypeID);
            Assert.Equal(4200, show.formID);
            Assert.Same(wrapper, smsSender);
            Assert.Equal("09120000000", sms.inCellPhone);
            Assert.Equal("Return 4200 registered", sms.inMessage);
        }

        // Job: PrintByDotNet hands the control's print request to the form and carries back what the
        // handler sets (template, connection, formulas, query, preview); with no handler the control
        // gets back exactly what it sent.
        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void SaleReturnPrintByDotNet_CarriesHandlerChangesBackToControl(bool handlerAttached)
        {
            var wrapper = new AxcomSaleRtrn();
            object sender = null;
            string seenConnection = null;
            if (handlerAttached)
            {
                wrapper.PrintByDotNet += (s, e) =>
                {
                    sender = s;
                    seenConnection = e.outOLEConnectionString;
                    e.outTemplateFileName = @"Reports\SaleReturn.rpt";
                    e.outOLEConnectionString = "Provider=SQLOLEDB;Data Source=acc";
                    e.outFormulas = "Title='Sale return'";
                    e.outSQLQuery = "SELECT * FROM SaleReturn WHERE ID = 4200";
                    e.doPreview = true;
                };
            }
            comSaleReturn.__comSaleRtrn source = new AxcomSaleRtrnEventMulticaster(wrapper);
            string template = "", connection = "Provider=control", formulas = "", query = "";
            bool preview = false;

            source.PrintByDotNet(ref template, ref connection, ref formulas, ref query, ref preview);

            if (handlerAttached)
            {
                Assert.Same(wrapper, sender);
                Assert.Equal("Provider=control", seenConnection);
                Assert.Equal(@"Reports\SaleReturn.rpt", template);
                Assert.Equal("Provider=SQLOLEDB;Data Source=acc", connection);
                Assert.Equal("Title='Sale return'", formulas);
                Assert.Equal("SELECT * FROM SaleReturn WHERE ID = 4200", query);
                Assert.True(preview);
            }
            else
            {
                Assert.Equal(new[] { "", "Provider=control", "", "" }, new[] { template, connection, formulas, query });
                Assert.False(preview);
            }
        }

        // Job: a wrapper whose control is not attached refuses member access with
        // InvalidActiveXStateException instead of calling a missing control.
        [Theory]
        [InlineData("organization")]
        [InlineData("tax")]
        [InlineData("saleReturn")]
        public void MemberReadBeforeControlAttached_ThrowsInvalidActiveXState(string control)
        {
            Assert.Throws<AxHost.InvalidActiveXStateException>(() => ReadConnectionString(control));
        }

        private static object ReadConnectionString(string control)
        {
            switch (control)
            {
                case "organization": return new AxcomOrganization1().OLEConnectionString;
                case "tax": return new AxsidTax().OLEConnectionString;
                default: return new AxcomSaleRtrn().OLEConnectionString;
            }
        }
    }
}
