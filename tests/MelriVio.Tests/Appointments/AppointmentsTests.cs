/*
 * Drives the appointments screens end to end against the test database. Each test first calls
 * TestApp.BehindGate, then seeds rows through Book and Insert, which commit in their own
 * short-lived data contexts. Inside Ui.Run the tests open forms, reach private controls through
 * TestApp.Field, and fire protected handlers such as OnMouseDown and OnKeyDown by reflection.
 * Results are read back from the calendar's private "days" and "hits" lists, and, where saving
 * matters, from a fresh data context after the windows close. Printing is checked by rendering
 * pages to bitmaps and counting bands of dark rows.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using AxXtremeCalendarControl;
using MelriVio.Data;
using MelriVio.Properties;
using XtremeCalendarControl;
using Xunit;

namespace MelriVio.Tests
{
    public class AppointmentsTests
    {
        /// <summary>
        /// Midnight two weeks from today, so bookings placed at hour or day offsets from it land on
        /// known dates.
        /// </summary>
        static readonly DateTime Day = DateTime.Today.AddDays(14);

        /// <summary>
        /// The highest site Id; Book defaults to it, and the first test uses Site() - 1 as a
        /// different site.
        /// </summary>
        static int Site()
        {
            using (var dc = TestApp.Db()) return dc.Sites.Max(p => p.Id);
        }

        /// <summary>
        /// Commits the booking before any window opens; the end is one hour after the start, and
        /// status and importance are fixed to Busy and Normal.
        /// </summary>
        static Appointment Book(string subject, DateTime start, int? customerId = null, int? technicianId = null, int? siteId = null)
        {
            using (var dc = TestApp.Db())
            {
                var a = new Appointment { SiteId = siteId ?? Site(), Subject = subject, StartTime = start, EndTime = start.AddHours(1), BusyStatus = AppointmentBusyStatus.Busy, Importance = AppointmentImportance.Normal, CustomerId = customerId, TechnicianId = technicianId };
                dc.Appointments.InsertOnSubmit(a);
                dc.SubmitChanges();
                return a;
            }
        }

        /// <summary>
        /// Commits any entity in its own context; callers then use the returned entity's Id for
        /// bookings, combo selections and asserts.
        /// </summary>
        static T Insert<T>(T entity) where T : class
        {
            using (var dc = TestApp.Db())
            {
                dc.GetTable<T>().InsertOnSubmit(entity);
                dc.SubmitChanges();
                return entity;
            }
        }

        /// <summary>
        /// Pumps messages once before polling, so queued work runs before IsBusy is first read; the
        /// loop then spins until the list reports it is idle.
        /// </summary>
        static void Wait(DataListUserControl list)
        {
            Application.DoEvents();
            while (list.IsBusy) Application.DoEvents();
        }

        /// <summary>
        /// Finds a non-public instance method whose single parameter is exactly e's runtime type,
        /// so OnMouseDown needs a MouseEventArgs; when nothing matches, GetMethod returns null and
        /// the call throws.
        /// </summary>
        static void Invoke(Control control, string method, EventArgs e)
        {
            control.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance, null, new[] { e.GetType() }, null).Invoke(control, new object[] { e });
        }

        static AxCalendarControl Calendar(Control owner)
        {
            // The same field names reach the calendar from MainForm and from any other owner that
            // holds an appointments user control.
            return TestApp.Field<AxCalendarControl>(TestApp.Field<AppointmentsUserControl>(owner, "appointmentsUserControl1"), "axCalendarControl1");
        }

        /// <summary>The subjects the calendar shows, day by day.</summary>
        static string[] Shown(AxCalendarControl calendar)
        {
            // Flattens the recorded days in order, so the expected arrays list subjects by day and
            // then by order within the day.
            return TestApp.Field<List<CalendarRetrieveDayEventsEventArgs>>(calendar, "days").SelectMany(d => d.Events).Select(e => e.Subject).ToArray();
        }

        /// <summary>A mouse press on the calendar: on the event with this subject, or on an empty part of this day.</summary>
        static void Press(AxCalendarControl calendar, string subject, DateTime? day = null)
        {
            // Redraws first, so the hit areas read next match what is currently displayed.
            calendar.Refresh();
            // With a subject, picks the last area whose event has that subject; with a null
            // subject, the last empty area whose date equals day.
            var hit = TestApp.Field<List<Tuple<Rectangle, DateTime, CalendarEvent>>>(calendar, "hits")
                .Last(h => subject != null ? h.Item3 != null && h.Item3.Subject == subject : h.Item3 == null && h.Item2 == day);
            // An event is pressed 2 px inside its top-left corner; an empty day is pressed 2 px in
            // from the left and 3 px above the bottom, e.g. a rectangle at (10,20) sized 100x40
            // gives (12,57).
            var at = subject != null ? hit.Item1.Location + new Size(2, 2) : new Point(hit.Item1.X + 2, hit.Item1.Bottom - 3);
            // Left button, one click, no wheel delta.
            Invoke(calendar, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, at.X, at.Y, 0));
        }

        static MainForm Main()
        {
            var main = new MainForm();
            main.Show();
            Application.DoEvents();
            // Returns only once the appointments list has finished loading, so callers can read it
            // straight away.
            Wait(TestApp.Field<AppointmentsUserControl>(main, "appointmentsUserControl1"));
            return main;
        }

        static void PickRangeOnHome(MainForm main, DateTime start, DateTime end)
        {
            TestApp.Field<AxDatePicker>(TestApp.Field<HomeUserControl>(main, "homeUserControl1"), "axDatePicker1").SetSelection(start, end);
        }

        [Fact]
        public void PickingDaysOnHomeShowsTheSitesAppointmentsOfThoseDaysOnTheAppointmentsTab()
        {
            TestApp.BehindGate();
            Book("Oil change", Day.AddHours(9));
            Book("Tyres", Day.AddDays(2).AddHours(15));
            // Of four bookings, only the first two fall in this site and in the picked range Day
            // to Day+2.
            Book("Other shop", Day.AddHours(10), siteId: Site() - 1);
            Book("Next month", Day.AddDays(30));
            Ui.Run(() =>
            {
                var main = Main();
                PickRangeOnHome(main, Day, Day.AddDays(2));
                // Picking dates on Home must switch the active panel to the appointments tab.
                Assert.Same(TestApp.Field<Panel>(main, "appointmentsPanel"), main.ActivePanel);
                var calendar = Calendar(main);
                // The calendar's range is the picked range exactly.
                Assert.Equal(new[] { Day, Day.AddDays(2) }, new[] { calendar.StartDate, calendar.EndDate });
                Assert.Equal(new[] { "Oil change", "Tyres" }, Shown(calendar));
                main.Close();
            });
        }

        [Fact]
        public void CustomerAndTechnicianWindowsShowOnlyTheirOwnAppointments()
        {
            TestApp.BehindGate();
            int site = Site();
            var ann = Insert(new Customer { SiteId = site, FirstName = "Ann", LastName = "Lee" });
            var bob = Insert(new Technician { SiteId = site, Name = "Bob" });
            Book("Ann's brakes", Day, ann.Id);
            Book("Bob's job", Day, technicianId: bob.Id);
            // A booking with neither a customer nor a technician must appear in neither window.
            Book("Walk-in", Day);
            Ui.Run(() =>
            {
                var customer = new CustomerForm { Id = ann.Id };
                customer.Show();
                var technician = new TechnicianForm { Id = bob.Id };
                technician.Show();
                foreach (Form form in new Form[] { customer, technician })
                {
                    var list = TestApp.Field<AppointmentsUserControl>(TestApp.Field<DataItemUserControl>(form, "dataItemUserControl"), "appointmentsUserControl1");
                    Wait(list);
                    // Each window's list caches only the booking tied to its own customer or
                    // technician.
                    Assert.Equal(new[] { form == customer ? "Ann's brakes" : "Bob's job" }, list.Cache.Select(p => p.Subject));
                    form.Close();
                }
            });
        }

        [Fact]
        public void BookingAndChangingAnAppointmentSavesWhatTheUserChose()
        {
            TestApp.BehindGate();
            int site = Site();
            var ann = Insert(new Customer { SiteId = site, FirstName = "Ann", LastName = "Lee" });
            var car = Insert(new ServiceItem { SiteId = site, CustomerId = ann.Id, Make = "Ford", Model = "T" });
            var bay = Insert(new ResourceSchedule { SiteId = site, Name = "Bay 2" });
            var bob = Insert(new Technician { SiteId = site, Name = "Bob" });
            Ui.Run(() =>
            {
                var main = Main();
                PickRangeOnHome(main, DateTime.Today, DateTime.Today.AddDays(1));
                // Ctrl+N on the main form opens a new appointment; Last takes the most recently
                // opened form.
                Invoke(main, "OnKeyDown", new KeyEventArgs(Keys.Control | Keys.N));
                var form = Application.OpenForms.OfType<AppointmentForm>().Last();
                var control = TestApp.Field<AppointmentUserControl>(form, "dataItemUserControl");
                var ribbon = TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
                Application.DoEvents();
                var start = control.Appointment.StartTime;
                // The default start is a whole quarter hour within 8.5 minutes of now, which
                // accepts rounding either way: at 10:07:40, 10:00 is about 7.7 minutes away and
                // 10:15 about 7.3.
                Assert.True(start.Minute % 15 == 0 && start.Second == 0 && Math.Abs((start - DateTime.Now).TotalMinutes) < 8.5, start.ToString());
                // New appointments default to thirty minutes.
                Assert.Equal(start.AddMinutes(30), control.Appointment.EndTime);

                // Saving with an empty subject must stop with this single message and leave the
                // form open.
                Ribbon.Click(form, ribbon.SaveAndCloseEntityButton);
                Assert.Equal("Subject cannot be empty.", Dialogs.Messages.Single());
                TestApp.Field<TextBox>(control, "subjectTextBox").Text = "Brakes";
                // The handler is registered before the click that opens the picker, which it
                // answers with OK.
                Dialogs.Handle<CustomerPickerForm>(f => TestApp.Field<Button>(f, "okButton").PerformClick());
                TestApp.Field<Button>(control, "findCustomerButton").PerformClick();
                Assert.Equal("Ann Lee", TestApp.Field<TextBox>(control, "customerTextBox").Text);
                TestApp.Field<ComboBox>(control, "serviceItemIdComboBox").SelectedValue = car.Id;
                TestApp.Field<ComboBox>(control, "scheduleIdComboBox").SelectedValue = bay.Id;
                TestApp.Field<ComboBox>(control, "technicianIdComboBox").SelectedValue = bob.Id;
                // Selects the third entry and then clicks the combo to apply it; reopening later
                // reads it back as Tentative.
                ribbon.AppointmentShowAsComboBox.ListIndex = 2;
                Ribbon.Click(form, ribbon.AppointmentShowAsComboBox);
                Ribbon.Click(form, Resources.PrivateButtonText);
                Ribbon.Click(form, Resources.HighImportanceButtonText);
                Ribbon.Click(form, ribbon.SaveAndCloseEntityButton);
                // A successful Save and Close disposes the form.
                Assert.True(form.IsDisposed);
                var calendar = Calendar(main);
                Assert.Equal(new[] { "Brakes" }, Shown(calendar));

                // Pressing the event selects it, so the double-click that follows reopens it for
                // editing.
                Press(calendar, "Brakes");
                Invoke(calendar, "OnDoubleClick", EventArgs.Empty);
                form = Application.OpenForms.OfType<AppointmentForm>().Last();
                control = TestApp.Field<AppointmentUserControl>(form, "dataItemUserControl");
                Application.DoEvents();
                // Reopened, the lookups show names, not Ids: customer full name, make and model,
                // bay name and technician name.
                Assert.Equal(new object[] { "Ann Lee", "Ford T", "Bay 2", "Bob" }, new[] { "customerTextBox", "serviceItemIdComboBox", "scheduleIdComboBox", "technicianIdComboBox" }.Select(n => TestApp.Field<Control>(control, n).Text));
                // Clicking the customer box opens that customer's own window.
                Invoke(TestApp.Field<TextBox>(control, "customerTextBox"), "OnClick", EventArgs.Empty);
                var opened = Application.OpenForms.OfType<CustomerForm>().Last();
                Assert.Equal(ann.Id, opened.Id);
                opened.Close();
                // The ribbon field is read again from the reopened form.
                ribbon = TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
                Assert.Equal(AppointmentBusyStatus.Tentative, ribbon.AppointmentShowAsValue);
                TestApp.Field<TextBox>(control, "subjectTextBox").Text = "Brakes and tyres";
                TestApp.Field<CheckBox>(control, "allDayEventCheckBox").Checked = true;
                Ribbon.Click(form, Resources.LowImportanceButtonText);
                Ribbon.Click(form, ribbon.SaveAndCloseEntityButton);
                Assert.Equal(new[] { "Brakes and tyres" }, Shown(calendar));
                main.Close();
            });
            // A fresh context shows what was stored; Single also proves the edit updated the row
            // instead of adding a second one.
            using (var dc = TestApp.Db())
            {
                var a = dc.Appointments.Single();
                Assert.Equal(new object[] { site, "Brakes and tyres", ann.Id, car.Id, bay.Id, bob.Id, AppointmentBusyStatus.Tentative, true, AppointmentImportance.Low, true },
                    new object[] { a.SiteId, a.Subject, a.CustomerId, a.ServiceItemId, a.ScheduleId, a.TechnicianId, a.BusyStatus, a.PrivateFlag, a.Importance, a.AllDayEvent });
            }
        }

        [Fact]
        public void ASlotOnTheCalendarStartsANewAppointmentOnThatDay()
        {
            TestApp.BehindGate();
            Ui.Run(() =>
            {
                var main = Main();
                PickRangeOnHome(main, Day, Day.AddDays(1));
                // A null subject presses an empty area of the second day instead of an event.
                Press(Calendar(main), null, Day.AddDays(1));
                Invoke(Calendar(main), "OnDoubleClick", EventArgs.Empty);
                var form = Application.OpenForms.OfType<AppointmentForm>().Last();
                // Double-clicking an empty slot starts a new appointment on that slot's date.
                Assert.Equal(Day.AddDays(1), TestApp.Field<AppointmentUserControl>(form, "dataItemUserControl").Appointment.StartTime.Date);
                form.Close();
                main.Close();
            });
        }

        [Fact]
        public void DelDeletesTheSelectedAppointmentOnlyWhenTheRoleMayDelete()
        {
            TestApp.BehindGate();
            Book("Keep", DateTime.Today.AddHours(9));
            Book("Drop", DateTime.Today.AddHours(11));
            Ui.Run(() =>
            {
                var main = Main();
                Ribbon.Click(main, Resources.AppointmentsTabText);
                var calendar = Calendar(main);
                Press(calendar, "Drop");
                // Yes is queued before Delete, which presumably asks for confirmation.
                Dialogs.Answer(DialogResult.Yes);
                // Delete pressed on the main form removes the selected "Drop" booking.
                Invoke(main, "OnKeyDown", new KeyEventArgs(Keys.Delete));
                Assert.Equal(new[] { "Keep" }, Shown(calendar));

                // With the role's delete right turned off, Delete on the calendar must leave
                // "Keep" in place.
                Core.AuthenticatedUser.Role.AppointmentsCanDelete = false;
                Press(calendar, "Keep");
                Invoke(calendar, "OnKeyDown", new KeyEventArgs(Keys.Delete));
                Assert.Equal(new[] { "Keep" }, Shown(calendar));
                main.Close();
            });
            // The database must agree with the calendar that only "Keep" is left.
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { "Keep" }, dc.Appointments.Select(p => p.Subject));
        }

        /// <summary>The pages of a document as a printer would get them, drawn on letter-size bitmaps.</summary>
        static List<Bitmap> Render(PrintDocument document)
        {
            // Pages are 850x1100 px, letter size at 100 px per inch, with 100 px margins; the
            // protected OnPrintPage is called once per page until HasMorePages is false, capped at
            // ten pages so a document that always reports more cannot loop forever.
            var pages = new List<Bitmap>();
            PrintPageEventArgs e;
            do
            {
                var page = new Bitmap(850, 1100);
                using (var g = Graphics.FromImage(page))
                {
                    g.Clear(Color.White);
                    e = new PrintPageEventArgs(g, new Rectangle(100, 100, 650, 900), new Rectangle(0, 0, 850, 1100), null);
                    typeof(PrintDocument).GetMethod("OnPrintPage", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(document, new object[] { e });
                }
                pages.Add(page);
            } while (e.HasMorePages && pages.Count < 10);
            return pages;
        }

        /// <summary>The lines of text on a page: bands of rows with dark pixels.</summary>
        static int Lines(Bitmap page)
        {
            // Counts each change from a row without ink to a row with ink; a pixel darker than
            // half brightness counts as ink, and a row's scan stops at its first dark pixel. Dark
            // rows 3 to 5 and then row 7 make two lines.
            int lines = 0;
            bool before = false;
            for (int y = 0; y < page.Height; y++)
            {
                bool ink = false;
                for (int x = 0; x < page.Width && !ink; x++)
                    ink = page.GetPixel(x, y).GetBrightness() < 0.5;
                if (ink && !before)
                    lines++;
                before = ink;
            }
            return lines;
        }

        [Fact]
        public void PrintPrintsTheAppointmentsOfTheShownDaysByDay()
        {
            TestApp.BehindGate();
            Book("Oil change", Day.AddHours(9));
            Book("Tyres", Day.AddHours(13));
            Book("Brakes", Day.AddDays(2).AddHours(8));
            // The range picked below is Day to Day+6, so "Next week" at Day+7 falls outside it and
            // the other three bookings fall on two days.
            Book("Next week", Day.AddDays(7));
            List<Bitmap> pages = null;
            Ui.Run(() =>
            {
                var main = Main();
                PickRangeOnHome(main, Day, Day.AddDays(6));
                // The print dialog's form carries the PrintDialog in its "owner" field; its
                // document is rendered while the dialog is showing.
                Dialogs.Handle<Form>(f => pages = Render(((PrintDialog)TestApp.Field<CommonDialog>(f, "owner")).Document));
                Ribbon.Click(main, TestApp.Field<RibbonBarWrapper>(main, "ribbonBar").PrintAppointmentsButton);
                main.Close();
            });
            // The print dialog must be the only dialog shown.
            Assert.Equal(new[] { "DialogForm: Print" }, Dialogs.Shown);
            // Exactly one page with 2 + 3 bands of text.
            Assert.Equal(new[] { 2 + 3 }, pages.Select(Lines));
        }
    }
}
