using System;
using System.Collections;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;
using XtremeCommandBars;
using Xunit;

namespace MelriVio.Tests
{
    /// <summary>Jobs 36-44: customers, accounts receivable and service items.</summary>
    public class CustomerTests
    {
        static MainForm OpenMain()
        {
            var form = new MainForm { Size = new System.Drawing.Size(1100, 700) };
            form.Show();
            Application.DoEvents();
            return form;
        }

        static RibbonBarWrapper Ribbon(Form form)
        {
            return TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
        }

        static void Click(Form form, Func<RibbonBarWrapper, CommandBarControl> button)
        {
            MelriVio.Tests.Ribbon.Click(form, button(Ribbon(form)));
            Application.DoEvents();
        }

        static T Open<T>() where T : Form
        {
            return Application.OpenForms.OfType<T>().Single();
        }

        [Fact]
        public void NewCustomerFromTheCustomersTabTakesSiteDefaultsAndNeedsALastNameAndOnePriceLevel()
        {
            TestApp.BehindGate();
            Ui.Run(() =>
            {
                var main = OpenMain();
                MelriVio.Tests.Ribbon.Click(main, Ribbon(main).CustomersTab.Caption);
                Click(main, r => r.NewCustomerButton);
                var form = Open<CustomerForm>();
                var control = (CustomerUserControl)form.DataItemControl;
                var customer = control.Customer;
                Assert.True(customer.PriceLevel1);
                Assert.Equal(Program.CurrentSite.Setting.DefaultTaxProfileId, customer.TaxProfileId);

                var combo = TestApp.Field<ComboBox>(control, "customerTypeComboBox");
                Console.Error.WriteLine("focus " + form.ContainsFocus + " " + combo.Focus() + " " + combo.Focused);
                combo.SelectedValue = (int)CustomerType.Business;
                Console.Error.WriteLine("A " + customer.CustomerTypeId + " " + TestApp.Field<TextBox>(control, "nameTextBox").Visible);
                Console.Error.WriteLine("focus " + TestApp.Field<TextBox>(control, "nameTextBox").Focus());
                Console.Error.WriteLine("B " + customer.CustomerTypeId + " " + TestApp.Field<TextBox>(control, "nameTextBox").Visible);
                TestApp.Field<TextBox>(control, "phone1TextBox").Text = "555-1234";
                Click(form, r => r.SaveQuickAccessButton);
                Assert.Equal("Last name cannot be empty.", Dialogs.Messages.Last());
                TestApp.Field<TextBox>(control, "nameTextBox").Text = "Acme Towing";
                Console.Error.WriteLine("C " + customer.CustomerTypeId + " " + customer.LastName);
                TestApp.Field<CheckBox>(control, "priceLevel2CheckBox").Checked = true;
                Click(form, r => r.SaveQuickAccessButton);
                Assert.Equal("Please select only one price level.", Dialogs.Messages.Last());
                TestApp.Field<CheckBox>(control, "priceLevel1CheckBox").Checked = false;
                Click(form, r => r.SaveQuickAccessButton);
                Assert.True(control.Id > 0);
                form.Close();
                main.Close();
            });
            using (var dc = TestApp.Db())
            {
                var c = dc.Customers.Single();
                Assert.Equal(new object[] { "Acme Towing", CustomerType.Business, "555-1234", false, true }, new object[] { c.LastName, c.CustomerType, c.Phone1, c.PriceLevel1, c.PriceLevel2 });
            }
        }
    }
}
