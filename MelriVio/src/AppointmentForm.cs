/*
 * Hosts an AppointmentUserControl in the data item form and ties the ribbon's Show As, Private,
 * High and Low importance controls to the appointment that control holds. Each ribbon handler
 * changes that appointment in place, then calls UpdateRibbon so the controls show the new values
 * again. The start, end, customer, schedule and technician properties only pass through to the
 * hosted control's defaults for a new appointment. The user's role decides whether the controls
 * and the save and delete actions are enabled.
 */
using System;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    public class AppointmentForm : DataItemForm
    {
        /// <summary>
        /// Owns the appointment being edited; every property and handler here reads or writes
        /// through it.
        /// </summary>
        private AppointmentUserControl dataItemUserControl;

        public AppointmentForm()
        {
            HostControl(dataItemUserControl = new AppointmentUserControl(), "Appointment", 700, 420);
            this.Icon = Properties.Resources.Calendar_scheduleHS.ToIcon(16, true);
        }

        // Defaults of a new appointment, set before Add (for example the slot picked in the
        // calendar).
        public DateTime? StartTime { get { return dataItemUserControl.AddStartTime; } set { dataItemUserControl.AddStartTime = value; } }
        public DateTime? EndTime { get { return dataItemUserControl.AddEndTime; } set { dataItemUserControl.AddEndTime = value; } }
        public int? CustomerId { get { return dataItemUserControl.AddCustomerId; } set { dataItemUserControl.AddCustomerId = value; } }
        public int? ScheduleId { get { return dataItemUserControl.AddScheduleId; } set { dataItemUserControl.AddScheduleId = value; } }
        public int? TechnicianId { get { return dataItemUserControl.AddTechnicianId; } set { dataItemUserControl.AddTechnicianId = value; } }

        /// <summary>
        /// Can be null, so UpdateRibbon and every handler below return early in that case.
        /// </summary>
        private Appointment appointment
        {
            get { return dataItemUserControl.Appointment; }
        }

        protected override void SetUpRibbon()
        {
            // Show As and Private use named handlers; the two importance buttons share
            // setImportance, each with its own level.
            ribbonBar.AppointmentShowAsComboBoxClick += ribbonBar_AppointmentShowAsComboBoxClick;
            ribbonBar.AppointmentPrivateButtonClick += ribbonBar_AppointmentPrivateButtonClick;
            ribbonBar.AppointmentHighImportanceButtonClick += (s, args) => setImportance(AppointmentImportance.High);
            ribbonBar.AppointmentLowImportanceButtonClick += (s, args) => setImportance(AppointmentImportance.Low);
        }

        /// <summary>
        /// The Show As, Private and importance controls mirror the appointment; saving and
        /// deleting follow the role.
        /// </summary>
        protected override void UpdateRibbon()
        {
            bool canEdit = Core.AuthenticatedUser.Role.AppointmentsCanEdit;
            // Role rights are applied before the null check, so saving and deleting follow the
            // role even when no appointment is loaded.
            ShowRoleRights(canEdit, Core.AuthenticatedUser.Role.AppointmentsCanDelete);
            if (appointment == null)
                return;

            ribbonBar.AppointmentShowAsValue = appointment.BusyStatus;
            ribbonBar.AppointmentPrivateButton.Checked = appointment.PrivateFlag;
            ribbonBar.AppointmentHighImportanceButton.Checked = appointment.Importance == AppointmentImportance.High;
            ribbonBar.AppointmentLowImportanceButton.Checked = appointment.Importance == AppointmentImportance.Low;
            // The four controls keep showing the appointment's values, but without the edit right
            // they are disabled.
            ribbonBar.AppointmentShowAsComboBox.Enabled = canEdit;
            ribbonBar.AppointmentPrivateButton.Enabled = canEdit;
            ribbonBar.AppointmentHighImportanceButton.Enabled = canEdit;
            ribbonBar.AppointmentLowImportanceButton.Enabled = canEdit;
        }

        private void ribbonBar_AppointmentShowAsComboBoxClick(object sender, EventArgs e)
        {
            if (appointment == null)
                return;
            // Copies the chosen Show As value into the appointment, then re-syncs the ribbon from
            // it.
            appointment.BusyStatus = ribbonBar.AppointmentShowAsValue;
            UpdateRibbon();
        }

        private void ribbonBar_AppointmentPrivateButtonClick(object sender, EventArgs e)
        {
            if (appointment == null)
                return;
            // Each click flips the flag; the button's checked state comes back through
            // UpdateRibbon.
            appointment.PrivateFlag = !appointment.PrivateFlag;
            UpdateRibbon();
        }

        /// <summary>
        /// Clicking the importance that is already set returns the appointment to Normal.
        /// </summary>
        private void setImportance(AppointmentImportance importance)
        {
            if (appointment == null)
                return;
            // For example, if the importance is High, clicking High sets it to Normal, and
            // clicking Low sets it to Low.
            appointment.Importance = appointment.Importance == importance ? AppointmentImportance.Normal : importance;
            UpdateRibbon();
        }
    }
}
