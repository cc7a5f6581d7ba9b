/*
 * Shows appointments on a calendar control from an in-memory cache that a background worker fills
 * in pages. OnDoWork fetches the next page after the highest cached Id, and OnRunWorkerCompleted
 * appends it and repopulates the calendar. The calendar then asks for each visible day's events,
 * which are answered from the cache alone. Add, Edit and Delete open or drive an appointment form
 * or control and patch the cache from their save and delete events, so the calendar updates
 * without a full reload. RefreshCache stops the worker and drops the cache, so that loading starts
 * again from the first page.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.Linq;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Windows.Forms;
using AxXtremeCalendarControl;
using MelriVio.Data;
using MelriVio.Properties;
using XtremeCalendarControl;

namespace MelriVio
{
    /// <summary>
    /// The site's appointments on a calendar, or only one customer's or technician's. Appointments
    /// load in the background in pages by Id; the calendar asks for each visible day's events.
    /// </summary>
    public partial class AppointmentsUserControl : DataListUserControl
    {
        /// <summary>
        /// Pages are appended in ascending Id, and OnDoWork takes the last entry as the highest Id
        /// loaded. Set to null by RefreshCache.
        /// </summary>
        private List<Appointment> cache;

        public AppointmentsUserControl()
        {
            InitializeComponent();
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public List<Appointment> Cache
        {
            // Created on first use, so callers never see null.
            get { return cache ?? (cache = new List<Appointment>()); }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int? CustomerId { get; set; }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int? TechnicianId { get; set; }

        /// <summary>
        /// Every find word must appear in the subject, location or notes.
        /// </summary>
        private IQueryable<Appointment> baseQuery
        {
            get
            {
                // The site filter always applies. Customer and technician each narrow the query
                // further, and both apply when both are set.
                IQueryable<Appointment> query = DataContext.Appointments.Where(p => p.SiteId == CurrentSiteId);
                if (CustomerId.HasValue)
                    query = query.Where(p => p.CustomerId == CustomerId.Value);
                if (TechnicianId.HasValue)
                    query = query.Where(p => p.TechnicianId == TechnicianId.Value);
                // Words are split on spaces with empty entries dropped. So "pump  repair" adds two
                // Where clauses, and an appointment needs both words, each in any of the three
                // fields.
                if (!string.IsNullOrWhiteSpace(FindString))
                    foreach (string term in FindString.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
                        query = query.Where(p => p.Subject.Contains(term) || p.Location.Contains(term) || p.Body.Contains(term));
                return query;
            }
        }

        public override void RefreshCache(bool clear)
        {
            // Cancels and pumps messages until the worker stops, so a page still being fetched
            // finishes before the cache is dropped.
            while (LoadCacheBackgroundWorker.IsBusy)
            {
                LoadCacheBackgroundWorker.CancelAsync();
                Application.DoEvents();
            }

            // Clearing the field drops the list. The next Cache access makes an empty one, so the
            // next OnDoWork starts again from Id -1.
            cache = null;
            // With clear, the calendar is repopulated at once from the empty cache, removing the
            // shown events.
            if (clear)
                axCalendarControl1.Populate();
            base.RefreshCache(clear);
        }

        /// <summary>
        /// Fetches the next 256 appointments after the highest Id cached; the UI thread adds them.
        /// </summary>
        protected override void OnDoWork(DoWorkEventArgs e)
        {
            // For example, if the last cached Id is 512, the next query asks for Ids above 512. An
            // empty cache uses -1.
            int lastId = Cache.Count > 0 ? Cache[Cache.Count - 1].Id : -1;
            // ToList runs the query on the worker thread, and the list reaches the UI thread
            // through e.Result.
            e.Result = baseQuery.Where(p => p.Id > lastId).OrderBy(p => p.Id).Take(256).ToList();
            base.OnDoWork(e);
        }

        protected override void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e)
        {
            // An error, or a result that is not an appointment list, counts as no items.
            var items = e.Error == null ? e.Result as List<Appointment> : null;
            // An empty page means every matching appointment is already cached, and the base call
            // is skipped. A page with rows, or an error, goes on to the base class.
            if (items != null && items.Count > 0)
            {
                Cache.AddRange(items);
                axCalendarControl1.Populate();
                base.OnRunWorkerCompleted(e);
            }
            else if (e.Error != null)
                base.OnRunWorkerCompleted(e);
        }

        /// <summary>
        /// The appointments that touch this day, earliest first.
        /// </summary>
        private IEnumerable<CalendarEvent> eventsOn(DateTime day)
        {
            // Suppose an appointment runs from 22:00 on one day to 01:00 the next. It is listed on
            // both days, because its end is after the second day's midnight. If it ended exactly
            // at that midnight, only its start day would list it. The second test keeps
            // appointments that end at or before their own start day's midnight on that day.
            return Cache.Where(p => p.StartTime.Date <= day && (p.EndTime > day || p.StartTime.Date == day)).OrderBy(p => p.StartTime)
                .Select(p => new CalendarEvent { Id = p.Id, StartTime = p.StartTime, EndTime = p.EndTime, Subject = p.Subject, Location = p.Location, AllDayEvent = p.AllDayEvent, Tag = p });
        }

        private void axCalendarControl1_DoRetrieveDayEvents(object sender, CalendarRetrieveDayEventsEventArgs e)
        {
            // Called by the calendar for each day it displays.
            e.Events.AddRange(eventsOn(e.Day));
        }

        /// <summary>
        /// Shows the days from start to end; the Home tab's date picker calls this.
        /// </summary>
        public void SetDateRange(DateTime start, DateTime end)
        {
            // Time parts are dropped, so only whole days are passed to the calendar.
            axCalendarControl1.ShowRange(start.Date, end.Date);
        }

        /// <summary>
        /// The picker's selected days are then shown on this calendar.
        /// </summary>
        public void AttachToCalendar(AxDatePicker picker)
        {
            picker.AttachToCalendar(axCalendarControl1);
        }

        /// <summary>
        /// A new appointment on the selected day (now, rounded to 15 minutes, when that is
        /// today), for this control's customer or technician.
        /// </summary>
        public override void Add()
        {
            if (!Core.AuthenticatedUser.Role.AppointmentsCanCreate)
                return;

            var form = new AppointmentForm();
            DateTime day = axCalendarControl1.SelectedDate.Date;
            // For today no StartTime is passed; for any other selected day the start is that day
            // at the current time rounded to 15 minutes.
            if (day != DateTime.Today)
                form.StartTime = day + DateTime.Now.RoundDateToMinuteInterval(15, RoundingDirection.Round).TimeOfDay;
            form.CustomerId = CustomerId;
            form.TechnicianId = TechnicianId;
            // The defaults are set before Add, so the new appointment is created with them.
            form.Add();
            // A new appointment has no cached object to replace.
            show(form, null);
            base.Add();
        }

        public override void Edit()
        {
            var selected = axCalendarControl1.SelectedEvent;
            if (selected == null)
                return;
            var form = new AppointmentForm();
            form.Id = selected.Id;
            // Passes the cached object so a save can swap it for a fresh copy.
            show(form, (Appointment)selected.Tag);
        }

        /// <summary>
        /// A save puts the appointment (new or changed) into the cache; a delete takes it out.
        /// </summary>
        private void show(AppointmentForm form, Appointment appointment)
        {
            form.Show();
            // The handlers capture appointment and the save handler reassigns it. After a save, a
            // later delete therefore removes the object that save added.
            form.SaveChanges += (sender, e) =>
            {
                if (appointment != null)
                {
                    // The cached object is overwritten with database values and then removed; the
                    // freshly queried copy replaces it.
                    DataContext.Refresh(RefreshMode.OverwriteCurrentValues, appointment);
                    Cache.Remove(appointment);
                }
                // Re-read through baseQuery, so an appointment that no longer matches the site,
                // customer, technician or find filters is left out of the cache.
                appointment = baseQuery.FirstOrDefault(p => p.Id == form.Id);
                if (appointment != null)
                    Cache.Add(appointment);
                axCalendarControl1.Populate();
            };
            form.Deleted += (sender, e) =>
            {
                Cache.Remove(appointment);
                axCalendarControl1.Populate();
            };
        }

        public override void Delete()
        {
            var selected = axCalendarControl1.SelectedEvent;
            // Rights and selection are checked before the confirmation is shown.
            if (!Core.AuthenticatedUser.Role.AppointmentsCanDelete || selected == null)
                return;
            if (MessageBox.Show(Resources.ConfirmDeleteItemText, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
                return;

            // A separate appointment control performs the delete. The cache entry is removed only
            // when its AfterDelete fires.
            var control = new AppointmentUserControl();
            control.Id = selected.Id;
            control.AfterDelete += (sender, e) =>
            {
                Cache.Remove((Appointment)selected.Tag);
                axCalendarControl1.Populate();
            };
            control.Delete();
            base.Delete();
        }

        /// <summary>
        /// Prints the appointments of the days shown, one line each, by day.
        /// </summary>
        public void Print()
        {
            var lines = new List<string>();
            // Both end days are included. Days without events get no heading.
            for (DateTime day = axCalendarControl1.StartDate.Date; day <= axCalendarControl1.EndDate.Date; day = day.AddDays(1))
            {
                var events = eventsOn(day).ToList();
                if (events.Count == 0)
                    continue;
                lines.Add(day.ToLongDateString());
                // All-day events leave the time column empty.
                lines.AddRange(events.Select(p => string.Format("    {0}  {1}  {2}",
                    p.AllDayEvent ? string.Empty : p.StartTime.ToShortTimeString() + " - " + p.EndTime.ToShortTimeString(), p.Subject, p.Location)));
            }

            int next = 0;
            using (var document = new PrintDocument { DocumentName = Resources.AppointmentsTabText })
            using (var dialog = new PrintDialog { Document = document, UseEXDialog = true })
            {
                document.PrintPage += (sender, e) =>
                {
                    float y = e.MarginBounds.Top, height = Font.GetHeight(e.Graphics);
                    // A line is printed only if its full height fits above the bottom margin.
                    for (; next < lines.Count && y + height <= e.MarginBounds.Bottom; next++, y += height)
                        e.Graphics.DrawString(lines[next], Font, Brushes.Black, e.MarginBounds.Left, y);
                    e.HasMorePages = next < lines.Count;
                };
                if (dialog.ShowDialog() == DialogResult.OK)
                    document.Print();
            }
        }

        private void axCalendarControl1_KeyDown(object sender, KeyEventArgs e)
        {
            // Delete removes the selected appointment; Return opens it.
            if (e.KeyCode == Keys.Delete)
                Delete();
            else if (e.KeyCode == Keys.Return)
                Edit();
        }

        private void axCalendarControl1_DoubleClick(object sender, EventArgs e)
        {
            // Double-clicking an empty slot creates an appointment; double-clicking an event opens
            // it.
            if (axCalendarControl1.SelectedEvent == null)
                Add();
            else
                Edit();
        }

        /// <summary>
        /// Moves the shown range by its own length, or shows the day, week or month of the
        /// selected day.
        /// </summary>
        private void toolStrip1_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            DateTime start = axCalendarControl1.StartDate, end = axCalendarControl1.EndDate;
            // For example, a Monday-to-Sunday view gives 7 days, so Previous and Next shift both
            // ends by 7. Today shows a one-day range, and Day, Week and Month change only the view
            // type, not the range.
            int days = (end - start).Days + 1;
            if (e.ClickedItem == previousToolStripButton)
                SetDateRange(start.AddDays(-days), end.AddDays(-days));
            else if (e.ClickedItem == nextToolStripButton)
                SetDateRange(start.AddDays(days), end.AddDays(days));
            else if (e.ClickedItem == todayToolStripButton)
                SetDateRange(DateTime.Today, DateTime.Today);
            else if (e.ClickedItem == dayToolStripButton)
                axCalendarControl1.ViewType = XTPCalendarViewType.xtpCalendarDayView;
            else if (e.ClickedItem == weekToolStripButton)
                axCalendarControl1.ViewType = XTPCalendarViewType.xtpCalendarWeekView;
            else if (e.ClickedItem == monthToolStripButton)
                axCalendarControl1.ViewType = XTPCalendarViewType.xtpCalendarMonthView;
        }
    }
}
