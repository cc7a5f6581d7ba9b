using System;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using Xunit;

namespace MelriVio.Tests
{
    /// <summary>Jobs 28-35: closing estimates, completing, checking out, crediting, voiding, duplicating and printing documents.</summary>
    public class OrderLifecycleTests
    {
        /// <summary>A document of Ann Lee (who may charge) with one taxed other-item line of 100.00: total 105.00 at the site's 5 %.</summary>
        static int Document(OrderDocumentType type, OrderStatus status, decimal paid = 0)
        {
            using (var dc = TestApp.Db())
            {
                var site = dc.Sites.Single(p => p.Id == Properties.Settings.Default.CurrentSiteId);
                var customer = dc.Customers.FirstOrDefault(p => p.SiteId == site.Id) ?? new Customer { SiteId = site.Id, FirstName = "Ann", LastName = "Lee",
                    Email = "ann@example.com", AllowCharge = true, CustomerTypeId = (int)CustomerType.Person, TaxProfile = site.Setting.TaxProfile };
                var item = new OtherItem { SiteId = site.Id, Name = "Towing", SalesCategoryId = site.Setting.PartSalesCategory.Id, SellingPrice1 = 100m };
                var order = new OrderHeader { Site = site, Interaction = new Interaction { Site = site }, OrderDetailCustomer = new OrderDetailCustomer { Customer = customer },
                    CustomerName = "Ann Lee", DocumentType = type, Status = status, DocumentDate = DateTime.Now.AddDays(-1), DocumentNumber = type + "-1", Notes = "Tow in",
                    TotalOther = 100m, SubTotal = 100m, Tax1 = 5m, Total = 105m };
                dc.OrderHeaders.InsertOnSubmit(order);
                dc.SubmitChanges();
                dc.GetTable<OrderDetailOtherItem>().InsertOnSubmit(new OrderDetailOtherItem { OrderHeaderId = order.Id, OtherItem = item, SalesCategoryId = item.SalesCategoryId,
                    Description = "Towing", Units = 1, Price = 100m, LineTotal = 100m, Tax1 = true });
                if (paid != 0)
                    order.OrderCheckoutDetails.Add(new OrderCheckoutDetail { Amount = paid, CheckoutDate = DateTime.Now, CustomerId = customer.Id,
                        PaymentTypeId = PaymentTypeWrapper.GetId(PaymentTypeKind.Cash) });
                dc.SubmitChanges();
                return order.Id;
            }
        }

        static OrderForm Open(int id)
        {
            var form = new OrderForm { Id = id };
            form.Show();
            Application.DoEvents();
            return form;
        }

        static RibbonBarWrapper Bar(Form form)
        {
            return TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
        }

        /// <summary>The amount a text box of the order window shows (Mono ignores the bindings' N2 format).</summary>
        static decimal Shown(Form form, string textBox)
        {
            return decimal.Parse(TestApp.Field<TextBox>(((OrderForm)form).DataItemControl, textBox).Text);
        }

        [Fact]
        public void ConvertingAnEstimateMakesALinkedOrderAndCancellingOneKeepsIt()
        {
            TestApp.BehindGate();
            int estimateId = Document(OrderDocumentType.Estimate, OrderStatus.EstimateSent);
            int cancelledId = Document(OrderDocumentType.Estimate, OrderStatus.EstimateSent);
            int orderId = 0;
            Ui.Run(() =>
            {
                var estimate = Open(estimateId);
                Assert.Equal(105m, Shown(estimate, "totalOrderTextBox"));
                Dialogs.Answer(DialogResult.Yes);
                Ribbon.Click(estimate, Bar(estimate).ConvertEstimateButton);
                Assert.True(estimate.IsDisposed);
                var order = Application.OpenForms.OfType<OrderForm>().Single();
                orderId = order.Id;
                Assert.Equal(105m, Shown(order, "totalOrderTextBox"));
                Assert.StartsWith("Order - ", order.Text);
                order.Close();

                var cancelled = Open(cancelledId);
                Dialogs.Answer(DialogResult.Yes);
                Ribbon.Click(cancelled, Bar(cancelled).CancelEstimateButton);
                Assert.True(cancelled.IsDisposed);
            });
            using (var dc = TestApp.Db())
            {
                var source = dc.OrderHeaders.Single(p => p.Id == estimateId);
                var order = dc.OrderHeaders.Single(p => p.Id == orderId);
                Assert.Equal(OrderStatus.EstimateConverted, source.Status);
                Assert.Equal(new object[] { OrderDocumentType.Order, OrderStatus.Open, estimateId, source.InteractionId, 105m, 5m, "Tow in" },
                    new object[] { order.DocumentType, order.Status, order.DocumentLinkId, order.InteractionId, order.Total, order.Tax1, order.Notes });
                Assert.Equal(100m, dc.GetTable<OrderDetailOtherItem>().Single(p => p.OrderHeaderId == orderId).LineTotal);
                Assert.Equal(OrderStatus.EstimateCancelled, dc.OrderHeaders.Single(p => p.Id == cancelledId).Status);
            }
        }
    }
}
