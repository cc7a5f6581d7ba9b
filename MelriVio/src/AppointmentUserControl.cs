/*
 * A WinForms editor shows one appointment through appointmentBindingSource, with three combo boxes
 * that pick a schedule, a technician and a service item from their own lookup binding sources.
 * Setting Id loads the site's schedules and technicians, then the appointment, then that
 * customer's service items. Add builds a new appointment from the Add* values and queues it for
 * insert, and DeleteEntity queues a delete; both take effect only when the DataContext submits
 * changes. Edits flow back through the bindings and are reported through OnDataChanged, and
 * ValidateItem checks the subject before the base checks. Picking a customer replaces the
 * appointment's Customer and reloads the service item list for that customer.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace MelriVio
{
    public class AppointmentUserControl : DataItemUserControl
    {
        /// <summary>
        /// InitializeComponent must run first, because it creates the bindings; DataBindings[0] is
        /// the SelectedValue binding that each combo box gets there.
        /// </summary>
        public AppointmentUserControl()
        {
            this.InitializeComponent();
            // Mono writes DBNull, which a nullable id cannot take, for a combo box with nothing selected.
            foreach (var comboBox in new[] { this.scheduleIdComboBox, this.technicianIdComboBox, this.serviceItemIdComboBox })
                comboBox.DataBindings[0].DataSourceNullValue = null;
        }

        /// <summary>
        /// Mono binds each combo box's value before it fills the list, then writes the list's first
        /// item back; the appointment's own bay, technician and service item are put back after.
        /// </summary>
        protected override void OnBindingContextChanged(EventArgs e)
        {
            var item = this.Appointment;
            // The three ids are copied before the base call, because that call can overwrite them.
            // For example, ScheduleId 4 may become the first list item's id during binding and is
            // then set back to 4 below.
            int?[] ids = item == null ? null : new[] { item.ScheduleId, item.TechnicianId, item.ServiceItemId };
            base.OnBindingContextChanged(e);
            if (item == null)
                return;
            item.ScheduleId = ids[0];
            item.TechnicianId = ids[1];
            item.ServiceItemId = ids[2];
            // Passing false re-reads the restored values into the controls without rebuilding the
            // binding metadata.
            this.appointmentBindingSource.ResetBindings(false);
        }

        #region Properties

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public MelriVio.Data.Appointment Appointment
        {
            get
            {
                // The designer sets DataSource to the Appointment type itself, so this returns
                // null until an appointment object is bound. It also returns null when the Id
                // lookup found no row.
                return this.appointmentBindingSource.DataSource as MelriVio.Data.Appointment;
            }
        }
        #endregion

        #region IDataItem Implementation
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            get
            {
                // Returns 0 when no appointment is loaded.
                return (this.Appointment == null) ? 0 : this.Appointment.Id;
            }
            set
            {
                if (value != this.Id)
                {
                    this.resourceScheduleBindingSource.DataSource = this.CurrentSite.ResourceSchedules;
                    this.technicianBindingSource.DataSource = this.CurrentSite.Technicians;
                    // The schedule and technician lists are loaded before the appointment, so its
                    // ScheduleId and TechnicianId have items to match when the combo boxes bind.
                    // Nothing reloads when the same id is set again.
                    this.appointmentBindingSource.DataSource = this.DataContext.Appointments.Where(p => p.Id == value).FirstOrDefault();

                    // With no customer, the service item list is left as it was and is not
                    // cleared.
                    if (this.Appointment != null && this.Appointment.Customer != null)
                    {
                        // The filter compares CustomerId, not the Customer entity checked above.
                        this.serviceItemBindingSource.DataSource = this.DataContext.ServiceItems.Where(p => p.CustomerId == this.Appointment.CustomerId);
                    }
                }
            }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override MelriVio.Data.IEntity Entity
        {
            get
            {
                // This is the same object as Appointment, so it is null before anything is loaded.
                return this.Appointment;
            }
        }

        public override string DisplayText
        {
            get
            {
                // Falls back to the base text until an appointment is loaded.
                return (this.Appointment == null) ? base.DisplayText : this.Appointment.Subject;
            }
        }
        #endregion

        /// <summary>
        /// The Add* values are read only by Add and must be set before it is called.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public DateTime? AddStartTime { get; set; }
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public DateTime? AddEndTime { get; set; }
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int? AddCustomerId { get; set; }
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int? AddScheduleId { get; set; }
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int? AddTechnicianId { get; set; }

        /// <summary>
        /// The new appointment gets the current site and fixed defaults, then any Add* values that
        /// are set. It is bound before the schedule and technician lists are set, which is the
        /// reverse of the Id setter's order.
        /// </summary>
        public override void Add()
        {
            var item = new MelriVio.Data.Appointment();

            item.SiteId = this.CurrentSite.Id;

            item.AllDayEvent = false;
            item.BusyStatus = MelriVio.Data.AppointmentBusyStatus.Busy;
            item.Importance = MelriVio.Data.AppointmentImportance.Normal;
            
            if (this.AddStartTime != null)
            {
                item.StartTime = this.AddStartTime.Value;
                // The end time defaults to 30 minutes after the start, for example 14:00 to 14:30.
                // AddEndTime is read only when AddStartTime is set.
                item.EndTime = this.AddEndTime ?? item.StartTime.AddMinutes(30);
            }
            else
            {
                // Without a given start, the start is the current time passed through
                // RoundDateToMinuteInterval with 15, and the end is 30 minutes after it.
                item.StartTime = DateTime.Now.RoundDateToMinuteInterval(15, RoundingDirection.Round);
                item.EndTime = item.StartTime.AddMinutes(30);
            }

            item.MeetingFlag = false;
            item.PrivateFlag = false;

            if (this.AddCustomerId != null)
            {
                // Only the id is assigned here; this method does not set the Customer property.
                item.CustomerId = this.AddCustomerId.Value;
                // The query runs when the binding enumerates it, using the CustomerId that item
                // holds then.
                this.serviceItemBindingSource.DataSource = this.DataContext.ServiceItems.Where(p => p.CustomerId == item.CustomerId);
            }

            if (this.AddScheduleId != null)
            {
                // When AddScheduleId is not set, ScheduleId keeps whatever value the new
                // Appointment starts with. The same holds for TechnicianId below.
                item.ScheduleId = this.AddScheduleId.Value;
            }
            
            if (this.AddTechnicianId != null)
            {
                item.TechnicianId = this.AddTechnicianId.Value;
            }

            this.appointmentBindingSource.DataSource = item;
            // This only queues the insert. The row is written on the DataContext's next
            // SubmitChanges.
            this.DataContext.Appointments.InsertOnSubmit(item);
            
            // Setting the lookup lists here means a new appointment has schedules and technicians
            // to choose from even though Id was never set.
            this.resourceScheduleBindingSource.DataSource = this.CurrentSite.ResourceSchedules;
            this.technicianBindingSource.DataSource = this.CurrentSite.Technicians;
        }

        protected override void DeleteEntity()
        {
            // The delete is queued before the base class runs its own delete step.
            this.DataContext.Appointments.DeleteOnSubmit(this.Appointment);
            base.DeleteEntity();
        }

        private void appointmentBindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            // The bindings update on every property change, so each keystroke in a bound field
            // raises this.
            this.OnDataChanged();
        }

        private void appointmentBindingSource_BindingComplete(object sender, BindingCompleteEventArgs e)
        {
            // The event arguments are passed unchanged to the base class.
            this.OnBindingComplete(e);
        }

        public override void ValidateItem()
        {
            // With no appointment loaded, no validation runs, including the base checks.
            if (this.Appointment == null) return;

            // A subject of only spaces counts as empty. The base checks run only after this one
            // passes.
            if (String.IsNullOrWhiteSpace(this.Appointment.Subject))
            {
                // The failure is thrown rather than returned, so the caller must catch
                // ValidationException to report it.
                throw new ValidationException("Subject cannot be empty.");
            }

            base.ValidateItem();
        }

        private void AppointmentUserControl_Load(object sender, EventArgs e)
        {
            // The service item label is set at load time from the edition, replacing the designer
            // text.
            this.serviceItemLabel.Text = EditionWrapper.GetLabel(ValueKind.ServiceItem);

        }

        private void findCustomerButton_Click(object sender, EventArgs e)
        {
            // With no appointment loaded, the button does nothing and no picker opens.
            if (this.Appointment == null) return;

            var form = new CustomerPickerForm();

            // Cancelling the picker leaves the appointment and the service item list unchanged.
            if (form.ShowDialog() != System.Windows.Forms.DialogResult.OK) return;

            var item = form.SelectedItem as MelriVio.Data.Customer;

            // The picker's selection is checked here, because it may not be a Customer.
            if (item == null) return;

            // The customer is fetched again through this control's DataContext rather than taken
            // from the picker, so the entity assigned is one this context tracks.
            this.Appointment.Customer = this.DataContext.Customers.Where(p => p.Id == item.Id).FirstOrDefault();

            // The picked item's Id is used, which is the same key as the customer fetched again
            // above.
            this.serviceItemBindingSource.DataSource = this.DataContext.ServiceItems.Where(p => p.CustomerId == item.Id);
            
            // Mono's nested Customer.FullName binding does not follow a new customer, so the name is set here.
            this.appointmentBindingSource.ResetBindings(false);
            // The text is set after ResetBindings, so the value pushed by the reset does not
            // replace it.
            this.customerTextBox.Text = item.FullName;
        }

        private void customerTextBox_Click(object sender, EventArgs e)
        {
            if (this.Appointment == null) return;

            // Opens only when both the Customer entity and CustomerId are set. The form is shown
            // without blocking this control.
            if (this.Appointment.Customer == null) return;

            if (this.Appointment.CustomerId == null) return;

            var frm = new CustomerForm();

            // The form is not kept in a field, so this control neither tracks nor closes it.
            frm.Id = this.Appointment.CustomerId.Value;

            frm.Show();
        }

        protected override void Dispose(bool disposing)
        {
            // The container owns the binding sources created with it in InitializeComponent, so
            // they are disposed together with the control.
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Each binding source starts with an entity type as its DataSource, which gives the
        /// bindings a schema before real data arrives. Most fields use OnPropertyChanged, so each
        /// change reaches the appointment at once. The customer text box is bound without an update
        /// mode and is read-only; it changes only through the picker.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.Label subjectLabel;
            System.Windows.Forms.Label locationLabel;
            System.Windows.Forms.Label startTimeLabel;
            System.Windows.Forms.Label endTimeLabel;
            System.Windows.Forms.Label customerLabel;
            System.Windows.Forms.Label scheduleIdLabel;
            System.Windows.Forms.Label technicianIdLabel;
            this.serviceItemLabel = new System.Windows.Forms.Label();
            this.appointmentBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.subjectTextBox = new System.Windows.Forms.TextBox();
            this.locationTextBox = new System.Windows.Forms.TextBox();
            this.startTimeDateTimePicker = new System.Windows.Forms.DateTimePicker();
            this.startTimeDateTimePicker1 = new System.Windows.Forms.DateTimePicker();
            this.allDayEventCheckBox = new System.Windows.Forms.CheckBox();
            this.endTimeDateTimePicker = new System.Windows.Forms.DateTimePicker();
            this.endTimeDateTimePicker1 = new System.Windows.Forms.DateTimePicker();
            this.bodyTextBox = new System.Windows.Forms.TextBox();
            this.panel1 = new System.Windows.Forms.Panel();
            this.panel2 = new System.Windows.Forms.Panel();
            this.dottedLine1 = new MelriVio.DottedLine();
            this.panel3 = new System.Windows.Forms.Panel();
            this.serviceItemIdComboBox = new System.Windows.Forms.ComboBox();
            this.serviceItemBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.customerTextBox = new MelriVio.LinkTextBox();
            this.findCustomerButton = new System.Windows.Forms.Button();
            this.dottedLine2 = new MelriVio.DottedLine();
            this.panel7 = new System.Windows.Forms.Panel();
            this.dottedLine3 = new MelriVio.DottedLine();
            this.panel4 = new System.Windows.Forms.Panel();
            this.technicianIdComboBox = new System.Windows.Forms.ComboBox();
            this.technicianBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.scheduleIdComboBox = new System.Windows.Forms.ComboBox();
            this.resourceScheduleBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dottedLine4 = new MelriVio.DottedLine();
            this.nHunspellTextBoxExtender1 = new NHunspellExtender.NHunspellTextBoxExtender();
            subjectLabel = new System.Windows.Forms.Label();
            locationLabel = new System.Windows.Forms.Label();
            startTimeLabel = new System.Windows.Forms.Label();
            endTimeLabel = new System.Windows.Forms.Label();
            customerLabel = new System.Windows.Forms.Label();
            scheduleIdLabel = new System.Windows.Forms.Label();
            technicianIdLabel = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.appointmentBindingSource)).BeginInit();
            this.panel1.SuspendLayout();
            this.panel2.SuspendLayout();
            this.panel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.serviceItemBindingSource)).BeginInit();
            this.panel7.SuspendLayout();
            this.panel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.technicianBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.resourceScheduleBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).BeginInit();
            this.SuspendLayout();
            // 
            // subjectLabel
            // 
            subjectLabel.AutoSize = true;
            subjectLabel.Location = new System.Drawing.Point(3, 6);
            subjectLabel.Name = "subjectLabel";
            subjectLabel.Size = new System.Drawing.Size(48, 13);
            subjectLabel.TabIndex = 0;
            subjectLabel.Text = "Subject:";
            // 
            // locationLabel
            // 
            locationLabel.AutoSize = true;
            locationLabel.Location = new System.Drawing.Point(3, 32);
            locationLabel.Name = "locationLabel";
            locationLabel.Size = new System.Drawing.Size(54, 13);
            locationLabel.TabIndex = 2;
            locationLabel.Text = "Location:";
            // 
            // startTimeLabel
            // 
            startTimeLabel.AutoSize = true;
            startTimeLabel.Location = new System.Drawing.Point(3, 7);
            startTimeLabel.Name = "startTimeLabel";
            startTimeLabel.Size = new System.Drawing.Size(60, 13);
            startTimeLabel.TabIndex = 0;
            startTimeLabel.Text = "Start Time:";
            // 
            // endTimeLabel
            // 
            endTimeLabel.AutoSize = true;
            endTimeLabel.Location = new System.Drawing.Point(3, 33);
            endTimeLabel.Name = "endTimeLabel";
            endTimeLabel.Size = new System.Drawing.Size(56, 13);
            endTimeLabel.TabIndex = 4;
            endTimeLabel.Text = "End Time:";
            // 
            // customerLabel
            // 
            customerLabel.AutoSize = true;
            customerLabel.Location = new System.Drawing.Point(3, 9);
            customerLabel.Name = "customerLabel";
            customerLabel.Size = new System.Drawing.Size(56, 13);
            customerLabel.TabIndex = 0;
            customerLabel.Text = "Customer";
            // 
            // scheduleIdLabel
            // 
            scheduleIdLabel.AutoSize = true;
            scheduleIdLabel.Location = new System.Drawing.Point(3, 6);
            scheduleIdLabel.Name = "scheduleIdLabel";
            scheduleIdLabel.Size = new System.Drawing.Size(57, 13);
            scheduleIdLabel.TabIndex = 0;
            scheduleIdLabel.Text = "Schedule:";
            // 
            // technicianIdLabel
            // 
            technicianIdLabel.AutoSize = true;
            technicianIdLabel.Location = new System.Drawing.Point(3, 33);
            technicianIdLabel.Name = "technicianIdLabel";
            technicianIdLabel.Size = new System.Drawing.Size(64, 13);
            technicianIdLabel.TabIndex = 2;
            technicianIdLabel.Text = "Technician:";
            // 
            // serviceItemLabel
            // 
            this.serviceItemLabel.AutoSize = true;
            this.serviceItemLabel.Location = new System.Drawing.Point(3, 35);
            this.serviceItemLabel.Name = "serviceItemLabel";
            this.serviceItemLabel.Size = new System.Drawing.Size(70, 13);
            this.serviceItemLabel.TabIndex = 3;
            this.serviceItemLabel.Text = "Service Item:";
            // 
            // appointmentBindingSource
            // 
            this.appointmentBindingSource.DataSource = typeof(MelriVio.Data.Appointment);
            this.appointmentBindingSource.BindingComplete += new System.Windows.Forms.BindingCompleteEventHandler(this.appointmentBindingSource_BindingComplete);
            this.appointmentBindingSource.CurrentItemChanged += new System.EventHandler(this.appointmentBindingSource_CurrentItemChanged);
            // 
            // subjectTextBox
            // 
            this.subjectTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.subjectTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.appointmentBindingSource, "Subject", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.subjectTextBox.Location = new System.Drawing.Point(84, 3);
            this.subjectTextBox.Name = "subjectTextBox";
            this.subjectTextBox.Size = new System.Drawing.Size(1064, 22);
            this.subjectTextBox.TabIndex = 1;
            // 
            // locationTextBox
            // 
            this.locationTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.locationTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.appointmentBindingSource, "Location", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.locationTextBox.Location = new System.Drawing.Point(84, 29);
            this.locationTextBox.Margin = new System.Windows.Forms.Padding(3, 3, 3, 10);
            this.locationTextBox.Name = "locationTextBox";
            this.locationTextBox.Size = new System.Drawing.Size(1063, 22);
            this.locationTextBox.TabIndex = 3;
            // 
            // startTimeDateTimePicker
            // 
            this.startTimeDateTimePicker.DataBindings.Add(new System.Windows.Forms.Binding("Value", this.appointmentBindingSource, "StartTime", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.startTimeDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.startTimeDateTimePicker.Location = new System.Drawing.Point(84, 3);
            this.startTimeDateTimePicker.Name = "startTimeDateTimePicker";
            this.startTimeDateTimePicker.Size = new System.Drawing.Size(112, 22);
            this.startTimeDateTimePicker.TabIndex = 1;
            // 
            // startTimeDateTimePicker1
            // 
            this.startTimeDateTimePicker1.DataBindings.Add(new System.Windows.Forms.Binding("Value", this.appointmentBindingSource, "StartTime", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.startTimeDateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Time;
            this.startTimeDateTimePicker1.Location = new System.Drawing.Point(202, 3);
            this.startTimeDateTimePicker1.Name = "startTimeDateTimePicker1";
            this.startTimeDateTimePicker1.ShowUpDown = true;
            this.startTimeDateTimePicker1.Size = new System.Drawing.Size(105, 22);
            this.startTimeDateTimePicker1.TabIndex = 2;
            // 
            // allDayEventCheckBox
            // 
            this.allDayEventCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.appointmentBindingSource, "AllDayEvent", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.allDayEventCheckBox.Location = new System.Drawing.Point(313, 2);
            this.allDayEventCheckBox.Name = "allDayEventCheckBox";
            this.allDayEventCheckBox.Size = new System.Drawing.Size(104, 24);
            this.allDayEventCheckBox.TabIndex = 3;
            this.allDayEventCheckBox.Text = "All day event";
            this.allDayEventCheckBox.UseVisualStyleBackColor = true;
            // 
            // endTimeDateTimePicker
            // 
            this.endTimeDateTimePicker.DataBindings.Add(new System.Windows.Forms.Binding("Value", this.appointmentBindingSource, "EndTime", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.endTimeDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.endTimeDateTimePicker.Location = new System.Drawing.Point(84, 29);
            this.endTimeDateTimePicker.Name = "endTimeDateTimePicker";
            this.endTimeDateTimePicker.Size = new System.Drawing.Size(112, 22);
            this.endTimeDateTimePicker.TabIndex = 5;
            // 
            // endTimeDateTimePicker1
            // 
            this.endTimeDateTimePicker1.DataBindings.Add(new System.Windows.Forms.Binding("Value", this.appointmentBindingSource, "EndTime", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.endTimeDateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Time;
            this.endTimeDateTimePicker1.Location = new System.Drawing.Point(202, 29);
            this.endTimeDateTimePicker1.Name = "endTimeDateTimePicker1";
            this.endTimeDateTimePicker1.ShowUpDown = true;
            this.endTimeDateTimePicker1.Size = new System.Drawing.Size(105, 22);
            this.endTimeDateTimePicker1.TabIndex = 6;
            // 
            // bodyTextBox
            // 
            this.bodyTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.appointmentBindingSource, "Body", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.bodyTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.bodyTextBox.Location = new System.Drawing.Point(3, 3);
            this.bodyTextBox.Multiline = true;
            this.bodyTextBox.Name = "bodyTextBox";
            this.bodyTextBox.Size = new System.Drawing.Size(1152, 418);
            this.bodyTextBox.TabIndex = 0;
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.bodyTextBox);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Location = new System.Drawing.Point(0, 248);
            this.panel1.Name = "panel1";
            this.panel1.Padding = new System.Windows.Forms.Padding(3);
            this.panel1.Size = new System.Drawing.Size(1158, 424);
            this.panel1.TabIndex = 3;
            // 
            // panel2
            // 
            this.panel2.Controls.Add(subjectLabel);
            this.panel2.Controls.Add(this.subjectTextBox);
            this.panel2.Controls.Add(this.locationTextBox);
            this.panel2.Controls.Add(locationLabel);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel2.Location = new System.Drawing.Point(0, 0);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(1158, 53);
            this.panel2.TabIndex = 0;
            // 
            // dottedLine1
            // 
            this.dottedLine1.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLine1.Location = new System.Drawing.Point(0, 53);
            this.dottedLine1.Name = "dottedLine1";
            this.dottedLine1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine1.Size = new System.Drawing.Size(1158, 7);
            this.dottedLine1.TabIndex = 1;
            this.dottedLine1.Text = "dottedLine1";
            // 
            // panel3
            // 
            this.panel3.Controls.Add(this.serviceItemIdComboBox);
            this.panel3.Controls.Add(this.serviceItemLabel);
            this.panel3.Controls.Add(this.customerTextBox);
            this.panel3.Controls.Add(customerLabel);
            this.panel3.Controls.Add(this.findCustomerButton);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel3.Location = new System.Drawing.Point(0, 186);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(1158, 62);
            this.panel3.TabIndex = 5;
            // 
            // serviceItemIdComboBox
            // 
            this.serviceItemIdComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedValue", this.appointmentBindingSource, "ServiceItemId", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.serviceItemIdComboBox.DataSource = this.serviceItemBindingSource;
            this.serviceItemIdComboBox.DisplayMember = "DisplayName";
            this.serviceItemIdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.serviceItemIdComboBox.FormattingEnabled = true;
            this.serviceItemIdComboBox.Location = new System.Drawing.Point(84, 32);
            this.serviceItemIdComboBox.Name = "serviceItemIdComboBox";
            this.serviceItemIdComboBox.Size = new System.Drawing.Size(223, 21);
            this.serviceItemIdComboBox.TabIndex = 5;
            this.serviceItemIdComboBox.ValueMember = "Id";
            // 
            // serviceItemBindingSource
            // 
            this.serviceItemBindingSource.DataSource = typeof(MelriVio.Data.ServiceItem);
            // 
            // customerTextBox
            // 
            this.customerTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.customerTextBox.BackColor = System.Drawing.SystemColors.Window;
            this.customerTextBox.Cursor = System.Windows.Forms.Cursors.Default;
            this.customerTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.appointmentBindingSource, "Customer.FullName", true));
            this.customerTextBox.Location = new System.Drawing.Point(84, 6);
            this.customerTextBox.Name = "customerTextBox";
            this.customerTextBox.ReadOnly = true;
            this.customerTextBox.Size = new System.Drawing.Size(1029, 22);
            this.customerTextBox.TabIndex = 1;
            this.customerTextBox.Click += new System.EventHandler(this.customerTextBox_Click);
            // 
            // findCustomerButton
            // 
            this.findCustomerButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.findCustomerButton.FlatAppearance.BorderSize = 0;
            this.findCustomerButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(216)))), ((int)(((byte)(107)))));
            this.findCustomerButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            this.findCustomerButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.findCustomerButton.Image = global::MelriVio.Properties.Resources.FindHS;
            this.findCustomerButton.Location = new System.Drawing.Point(1120, 4);
            this.findCustomerButton.Name = "findCustomerButton";
            this.findCustomerButton.Size = new System.Drawing.Size(28, 23);
            this.findCustomerButton.TabIndex = 2;
            this.findCustomerButton.UseVisualStyleBackColor = true;
            this.findCustomerButton.Click += new System.EventHandler(this.findCustomerButton_Click);
            // 
            // dottedLine2
            // 
            this.dottedLine2.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.dottedLine2.Location = new System.Drawing.Point(0, 672);
            this.dottedLine2.Name = "dottedLine2";
            this.dottedLine2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine2.Size = new System.Drawing.Size(1158, 7);
            this.dottedLine2.TabIndex = 4;
            this.dottedLine2.Text = "dottedLine2";
            // 
            // panel7
            // 
            this.panel7.Controls.Add(this.startTimeDateTimePicker);
            this.panel7.Controls.Add(this.allDayEventCheckBox);
            this.panel7.Controls.Add(this.endTimeDateTimePicker);
            this.panel7.Controls.Add(startTimeLabel);
            this.panel7.Controls.Add(this.endTimeDateTimePicker1);
            this.panel7.Controls.Add(this.startTimeDateTimePicker1);
            this.panel7.Controls.Add(endTimeLabel);
            this.panel7.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel7.Location = new System.Drawing.Point(0, 60);
            this.panel7.Name = "panel7";
            this.panel7.Size = new System.Drawing.Size(1158, 55);
            this.panel7.TabIndex = 2;
            // 
            // dottedLine3
            // 
            this.dottedLine3.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLine3.Location = new System.Drawing.Point(0, 115);
            this.dottedLine3.Name = "dottedLine3";
            this.dottedLine3.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine3.Size = new System.Drawing.Size(1158, 7);
            this.dottedLine3.TabIndex = 6;
            this.dottedLine3.Text = "dottedLine3";
            // 
            // panel4
            // 
            this.panel4.Controls.Add(technicianIdLabel);
            this.panel4.Controls.Add(this.technicianIdComboBox);
            this.panel4.Controls.Add(scheduleIdLabel);
            this.panel4.Controls.Add(this.scheduleIdComboBox);
            this.panel4.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel4.Location = new System.Drawing.Point(0, 122);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(1158, 57);
            this.panel4.TabIndex = 7;
            // 
            // technicianIdComboBox
            // 
            this.technicianIdComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedValue", this.appointmentBindingSource, "TechnicianId", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.technicianIdComboBox.DataSource = this.technicianBindingSource;
            this.technicianIdComboBox.DisplayMember = "Name";
            this.technicianIdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.technicianIdComboBox.FormattingEnabled = true;
            this.technicianIdComboBox.Location = new System.Drawing.Point(84, 30);
            this.technicianIdComboBox.Name = "technicianIdComboBox";
            this.technicianIdComboBox.Size = new System.Drawing.Size(223, 21);
            this.technicianIdComboBox.TabIndex = 3;
            this.technicianIdComboBox.ValueMember = "Id";
            // 
            // technicianBindingSource
            // 
            this.technicianBindingSource.DataSource = typeof(MelriVio.Data.Technician);
            // 
            // scheduleIdComboBox
            // 
            this.scheduleIdComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedValue", this.appointmentBindingSource, "ScheduleId", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.scheduleIdComboBox.DataSource = this.resourceScheduleBindingSource;
            this.scheduleIdComboBox.DisplayMember = "Name";
            this.scheduleIdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.scheduleIdComboBox.FormattingEnabled = true;
            this.scheduleIdComboBox.Location = new System.Drawing.Point(84, 3);
            this.scheduleIdComboBox.Name = "scheduleIdComboBox";
            this.scheduleIdComboBox.Size = new System.Drawing.Size(223, 21);
            this.scheduleIdComboBox.TabIndex = 1;
            this.scheduleIdComboBox.ValueMember = "Id";
            // 
            // resourceScheduleBindingSource
            // 
            this.resourceScheduleBindingSource.DataSource = typeof(MelriVio.Data.ResourceSchedule);
            // 
            // dottedLine4
            // 
            this.dottedLine4.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLine4.Location = new System.Drawing.Point(0, 179);
            this.dottedLine4.Name = "dottedLine4";
            this.dottedLine4.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine4.Size = new System.Drawing.Size(1158, 7);
            this.dottedLine4.TabIndex = 8;
            this.dottedLine4.Text = "dottedLine4";
            // 
            // nHunspellTextBoxExtender1
            // 
            this.nHunspellTextBoxExtender1.MaintainUserChoice = true;
            this.nHunspellTextBoxExtender1.NumberofSuggestions = NHunspellExtender.NHunspellTextBoxExtender.SuggestionNumbers.Four;
            this.nHunspellTextBoxExtender1.ShortcutKey = System.Windows.Forms.Shortcut.F7;
            this.nHunspellTextBoxExtender1.SpellAsYouType = true;
            // 
            // AppointmentUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.panel3);
            this.Controls.Add(this.dottedLine4);
            this.Controls.Add(this.panel4);
            this.Controls.Add(this.dottedLine3);
            this.Controls.Add(this.panel7);
            this.Controls.Add(this.dottedLine2);
            this.Controls.Add(this.dottedLine1);
            this.Controls.Add(this.panel2);
            this.Name = "AppointmentUserControl";
            this.Size = new System.Drawing.Size(1158, 679);
            this.Load += new System.EventHandler(this.AppointmentUserControl_Load);
            ((System.ComponentModel.ISupportInitialize)(this.appointmentBindingSource)).EndInit();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.serviceItemBindingSource)).EndInit();
            this.panel7.ResumeLayout(false);
            this.panel7.PerformLayout();
            this.panel4.ResumeLayout(false);
            this.panel4.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.technicianBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.resourceScheduleBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).EndInit();
            this.ResumeLayout(false);
        }

        /// <summary>
        /// The container is created first in InitializeComponent and is disposed in Dispose.
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// This source holds the single appointment being edited, and every bound field and the
        /// Appointment property read through it.
        /// </summary>
        private System.Windows.Forms.BindingSource appointmentBindingSource;
        private System.Windows.Forms.TextBox subjectTextBox;
        private System.Windows.Forms.TextBox locationTextBox;
        private System.Windows.Forms.DateTimePicker startTimeDateTimePicker;
        private System.Windows.Forms.DateTimePicker startTimeDateTimePicker1;
        private System.Windows.Forms.CheckBox allDayEventCheckBox;
        private System.Windows.Forms.DateTimePicker endTimeDateTimePicker;
        private System.Windows.Forms.DateTimePicker endTimeDateTimePicker1;
        private System.Windows.Forms.TextBox bodyTextBox;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel panel2;
        private MelriVio.DottedLine dottedLine1;
        private System.Windows.Forms.Panel panel3;
        private MelriVio.DottedLine dottedLine2;
        private System.Windows.Forms.Button findCustomerButton;
        private MelriVio.LinkTextBox customerTextBox;
        private System.Windows.Forms.Panel panel7;
        private MelriVio.DottedLine dottedLine3;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.ComboBox scheduleIdComboBox;
        /// <summary>
        /// This source feeds scheduleIdComboBox, which shows Name and writes Id into ScheduleId.
        /// Its list is replaced with CurrentSite.ResourceSchedules in both the Id setter and Add.
        /// </summary>
        private System.Windows.Forms.BindingSource resourceScheduleBindingSource;
        private MelriVio.DottedLine dottedLine4;
        private System.Windows.Forms.ComboBox technicianIdComboBox;
        /// <summary>
        /// This source feeds technicianIdComboBox in the same way, from CurrentSite.Technicians.
        /// </summary>
        private System.Windows.Forms.BindingSource technicianBindingSource;
        private System.Windows.Forms.ComboBox serviceItemIdComboBox;
        /// <summary>
        /// This source holds the service items filtered by customer. It is refilled when an
        /// appointment is loaded, when Add is given a customer, and when a customer is picked.
        /// </summary>
        private System.Windows.Forms.BindingSource serviceItemBindingSource;
        private NHunspellExtender.NHunspellTextBoxExtender nHunspellTextBoxExtender1;
        /// <summary>
        /// Unlike the other labels, this one is a field, because the Load handler replaces its
        /// text.
        /// </summary>
        private System.Windows.Forms.Label serviceItemLabel;
    }
}
