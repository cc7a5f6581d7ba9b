using System;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    public class AppointmentForm : DataItemForm
    {
        private System.ComponentModel.IContainer components;
        private AppointmentUserControl dataItemUserControl;

        public AppointmentForm()
        {
            InitializeComponent();
            DataItemControl = dataItemUserControl;
            this.Icon = Properties.Resources.Calendar_scheduleHS.ToIcon(16, true);
        }

        // Defaults of a new appointment, set before Add (for example the slot picked in the
        // calendar).
        public DateTime? StartTime { get { return dataItemUserControl.AddStartTime; } set { dataItemUserControl.AddStartTime = value; } }
        public DateTime? EndTime { get { return dataItemUserControl.AddEndTime; } set { dataItemUserControl.AddEndTime = value; } }
        public int? CustomerId { get { return dataItemUserControl.AddCustomerId; } set { dataItemUserControl.AddCustomerId = value; } }
        public int? ScheduleId { get { return dataItemUserControl.AddScheduleId; } set { dataItemUserControl.AddScheduleId = value; } }
        public int? TechnicianId { get { return dataItemUserControl.AddTechnicianId; } set { dataItemUserControl.AddTechnicianId = value; } }

        private Appointment appointment
        {
            get { return dataItemUserControl.Appointment; }
        }

        private void AppointmentForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;

            dataItemUserControl.CloseRequested += (s, args) => Close();
            dataItemUserControl.DataChanged += (s, args) => updateRibbon();
            ribbonBar.AppointmentShowAsComboBoxClick += ribbonBar_AppointmentShowAsComboBoxClick;
            ribbonBar.AppointmentPrivateButtonClick += ribbonBar_AppointmentPrivateButtonClick;
            ribbonBar.AppointmentHighImportanceButtonClick += (s, args) => setImportance(AppointmentImportance.High);
            ribbonBar.AppointmentLowImportanceButtonClick += (s, args) => setImportance(AppointmentImportance.Low);
            updateRibbon();
        }

        /// <summary>
        /// The Show As, Private and importance controls mirror the appointment; saving and
        /// deleting follow the role.
        /// </summary>
        private void updateRibbon()
        {
            bool canEdit = Core.AuthenticatedUser.Role.AppointmentsCanEdit;
            ribbonBar.DeleteEntityButton.Visible = dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.AppointmentsCanDelete;
            ribbonBar.SaveQuickAccessButton.Enabled = canEdit;
            ribbonBar.SaveAndCloseEntityButton.Enabled = canEdit;
            if (appointment == null)
                return;

            ribbonBar.AppointmentShowAsValue = appointment.BusyStatus;
            ribbonBar.AppointmentPrivateButton.Checked = appointment.PrivateFlag;
            ribbonBar.AppointmentHighImportanceButton.Checked = appointment.Importance == AppointmentImportance.High;
            ribbonBar.AppointmentLowImportanceButton.Checked = appointment.Importance == AppointmentImportance.Low;
            ribbonBar.AppointmentShowAsComboBox.Enabled = canEdit;
            ribbonBar.AppointmentPrivateButton.Enabled = canEdit;
            ribbonBar.AppointmentHighImportanceButton.Enabled = canEdit;
            ribbonBar.AppointmentLowImportanceButton.Enabled = canEdit;
        }

        private void ribbonBar_AppointmentShowAsComboBoxClick(object sender, EventArgs e)
        {
            if (appointment == null)
                return;
            appointment.BusyStatus = ribbonBar.AppointmentShowAsValue;
            updateRibbon();
        }

        private void ribbonBar_AppointmentPrivateButtonClick(object sender, EventArgs e)
        {
            if (appointment == null)
                return;
            appointment.PrivateFlag = !appointment.PrivateFlag;
            updateRibbon();
        }

        /// <summary>
        /// Clicking the importance that is already set returns the appointment to Normal.
        /// </summary>
        private void setImportance(AppointmentImportance importance)
        {
            if (appointment == null)
                return;
            appointment.Importance = appointment.Importance == importance ? AppointmentImportance.Normal : importance;
            updateRibbon();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.dataItemUserControl = new AppointmentUserControl();
            this.SuspendLayout();
            // 
            // dataItemUserControl
            // 
            this.dataItemUserControl.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.dataItemUserControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataItemUserControl.Location = new System.Drawing.Point(0, 145);
            this.dataItemUserControl.Name = "dataItemUserControl";
            this.dataItemUserControl.Padding = new System.Windows.Forms.Padding(10);
            this.dataItemUserControl.Size = new System.Drawing.Size(700, 420);
            this.dataItemUserControl.TabIndex = 2;
            // 
            // AppointmentForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(700, 565);
            this.Controls.Add(this.dataItemUserControl);
            this.DataItemName = "Appointment";
            this.Name = "AppointmentForm";
            this.Text = "AppointmentForm";
            this.Load += new System.EventHandler(this.AppointmentForm_Load);
            this.Controls.SetChildIndex(this.dataItemUserControl, 0);
            this.ResumeLayout(false);
        }
    }
}
