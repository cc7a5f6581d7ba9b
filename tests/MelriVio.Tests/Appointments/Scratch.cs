using System;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using Xunit;

namespace MelriVio.Tests
{
    public class AppointmentsScratch
    {
        [Fact]
        public void S()
        {
            TestApp.BehindGate();
            using (var dc = TestApp.Db()) { dc.Technicians.InsertOnSubmit(new Technician { SiteId = dc.Sites.Max(p => p.Id), Name = "Bob" }); dc.SubmitChanges(); }
            Ui.Run(() =>
            {
                var form = new AppointmentForm();
                var uc = TestApp.Field<AppointmentUserControl>(form, "dataItemUserControl");
                foreach (var n in new[] { "serviceItemIdComboBox", "scheduleIdComboBox", "technicianIdComboBox" })
                {
                    var c = TestApp.Field<ComboBox>(uc, n);
                    c.SelectedValueChanged += (s, e) => Console.WriteLine("svc " + n + " items " + c.Items.Count + " sv " + (c.SelectedValue == null ? "null" : c.SelectedValue.GetType().Name) + " idx " + c.SelectedIndex + " created " + c.IsHandleCreated);
                    c.HandleCreated += (s, e) => Console.WriteLine("created " + n + " items " + c.Items.Count + " sv " + c.SelectedValue);
                }
                AppDomain.CurrentDomain.FirstChanceException += (s, e) => { if (e.Exception is ArgumentException) Console.WriteLine("FCE " + Environment.StackTrace); };
                form.Add();
                Console.WriteLine("after add");
                foreach (var n in new[] { "serviceItemIdComboBox", "scheduleIdComboBox", "technicianIdComboBox" })
                    foreach (Binding b in TestApp.Field<ComboBox>(uc, n).DataBindings)
                        try { b.ReadValue(); Console.WriteLine("ok " + n + " " + b.PropertyName); } catch (Exception ex) { Console.WriteLine("bad " + n + " " + b.PropertyName + " " + ex.Message); }
                try { form.Show(); } catch (Exception ex) { Console.WriteLine("EX " + ex.Message); }
                Application.DoEvents();
                Console.WriteLine("shown; errors: " + Dialogs.Shown.Count);
                form.Close();
            });
        }
    }
}
