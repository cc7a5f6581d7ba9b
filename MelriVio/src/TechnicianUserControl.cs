/*
 * Edits a single technician record. A BindingSource holds the current Technician, and two-way
 * bindings write each edit back to it as the user types. Setting Id loads the technician from the
 * data context, points the appointments list at it, applies the role's edit permission and shows
 * the stored picture or a default image. Add builds a new technician from the current site's
 * defaults and queues it for insert. ValidateItem, ValidateDelete and DeleteEntity gate saving and
 * removal, and OnAfterSaveChanges reveals the appointments list once the record has an id.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    public partial class TechnicianUserControl : DataItemUserControl
    {
        public TechnicianUserControl()
        {
            InitializeComponent();
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public Technician Technician
        {
            // Until Id is set or Add runs, DataSource is still the Technician type object set
            // during initialization, so this cast yields null.
            get { return technicianBindingSource.DataSource as Technician; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public override IEntity Entity
        {
            get { return Technician; }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            get
            {
                // Returns 0 when no technician is loaded.
                if (Technician == null)
                    return 0;
                return Technician.Id;
            }
            set
            {
                // Reloads only on a change of id, so assigning the current id again does nothing;
                // with nothing loaded, assigning 0 is also a no-op.
                if (value != this.Id)
                {
                    // Takes the first technician whose Id matches, or null when there is none.
                    technicianBindingSource.DataSource = DataContext.Technicians.Where(p => p.Id == value).FirstOrDefault();
                    // The appointments list must know the technician id before LoadCache runs, so
                    // it caches that technician's appointments.
                    appointmentsUserControl1.TechnicianId = value;
                    appointmentsUserControl1.LoadCache();
                    // Edit rights come from the signed-in user's role and are applied again each
                    // time a record is loaded.
                    this.ReadOnly = !Core.AuthenticatedUser.Role.TechniciansCanEdit;
                    if (this.Technician.Picture != null)
                    {
                        // Image.FromStream needs its stream for the image's whole lifetime, so a
                        // new Bitmap copy is made before both are disposed.
                        using (var stream = new MemoryStream(this.Technician.PictureBytes))
                        using (var image = Image.FromStream(stream))
                        {
                            this.pictureBox1.Image = new Bitmap(image);
                        }
                    }
                    else
                    {
                        this.pictureBox1.Image = Resources.unknown_person_96x96;
                    }
                }
            }
        }

        public override string DisplayText
        {
            get
            {
                // Falls back to the base text while no technician is bound.
                var @this = this.technicianBindingSource.DataSource as Technician;
                if (@this == null)
                    return base.DisplayText;

                return @this.Name;
            }
        }

        public override void Add()
        {
            // The new technician takes its site, rate, hours, province and country defaults from
            // the current site's settings.
            var technician = new Technician();
            technician.SiteId = this.CurrentSite.Id;
            technician.AverageHourlyRate = this.CurrentSite.Setting.TechnicianHourlyRate;
            technician.AverageHoursPerDay = this.CurrentSite.Setting.TechnicianHoursPerDay;
            technician.Province = this.CurrentSite.Setting.DefaultProvince;
            technician.Country = this.CurrentSite.Setting.DefaultCountry;
            // Starts on the first standard colour, which is also the first custom colour offered
            // by the colour dialog.
            technician.Color = Technician.StandardColors[0];
            this.technicianBindingSource.DataSource = technician;
            // Queues the insert in the data context; the row is written only when changes are
            // submitted.
            this.DataContext.Technicians.InsertOnSubmit(technician);
            // A new technician has no id yet, so its appointments list stays hidden until
            // OnAfterSaveChanges sees an id above 0.
            this.appointmentsUserControl1.Visible = false;
        }

        private void technicianBindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            // Any change reported for the bound technician marks the control's data as changed.
            OnDataChanged();
        }

        /// <summary>
        /// ColorDialog.CustomColors takes OLE (BGR) integers, so the first 15 standard colours are
        /// converted once per instance. Technician.StandardColors must have at least 15 entries or
        /// constructing the control fails.
        /// </summary>
        private int[] colors = new int[]
        {
            ColorTranslator.ToOle(Technician.StandardColors[0]),
            ColorTranslator.ToOle(Technician.StandardColors[1]),
            ColorTranslator.ToOle(Technician.StandardColors[2]),
            ColorTranslator.ToOle(Technician.StandardColors[3]),
            ColorTranslator.ToOle(Technician.StandardColors[4]),
            ColorTranslator.ToOle(Technician.StandardColors[5]),
            ColorTranslator.ToOle(Technician.StandardColors[6]),
            ColorTranslator.ToOle(Technician.StandardColors[7]),
            ColorTranslator.ToOle(Technician.StandardColors[8]),
            ColorTranslator.ToOle(Technician.StandardColors[9]),
            ColorTranslator.ToOle(Technician.StandardColors[10]),
            ColorTranslator.ToOle(Technician.StandardColors[11]),
            ColorTranslator.ToOle(Technician.StandardColors[12]),
            ColorTranslator.ToOle(Technician.StandardColors[13]),
            ColorTranslator.ToOle(Technician.StandardColors[14])
        };

        public override void ValidateItem()
        {
            // With nothing loaded there is nothing to validate, and no error is raised.
            if (this.Technician == null)
                return;

            // A name that is empty or only whitespace is rejected before the base checks run.
            if (string.IsNullOrWhiteSpace(this.Technician.Name))
                throw new ValidationException(Resources.NameCannotBeEmpty);

            base.ValidateItem();
        }

        protected override void DisplayCustomFields()
        {
            // With no custom field names, the whole panel is hidden.
            if (this.CustomFields == null)
            {
                this.customFieldsPanel.Visible = false;
                return;
            }
            customFieldsPanel.Visible = true;

            // Only fields with a non-blank name get their label text. For example, CustomField2 =
            // "Badge" gives the label "Badge:".
            if (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField1))
            {
                customField1Label.Text = this.CustomFields.CustomField1 + ':';
            }
            if (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField2))
            {
                customField2Label.Text = this.CustomFields.CustomField2 + ':';
            }
            if (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField3))
            {
                customField3Label.Text = this.CustomFields.CustomField3 + ':';
            }
            if (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField4))
            {
                customField4Label.Text = this.CustomFields.CustomField4 + ':';
            }
            if (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField5))
            {
                customField5Label.Text = this.CustomFields.CustomField5 + ':';
            }

            // A field whose name is blank has both its label and its text box hidden. For example,
            // CustomField3 = "  " hides both controls.
            customField1Label.Visible = (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField1));
            customField1TextBox.Visible = (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField1));
            customField2Label.Visible = (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField2));
            customField2TextBox.Visible = (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField2));
            customField3Label.Visible = (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField3));
            customField3TextBox.Visible = (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField3));
            customField4Label.Visible = (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField4));
            customField4TextBox.Visible = (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField4));
            customField5Label.Visible = (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField5));
            customField5TextBox.Visible = (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField5));
        }

        private void TechnicianUserControl_Load(object sender, EventArgs e)
        {
            // Role and custom-field lookups are skipped in design mode.
            if (IsDesignMode)
                return;
            ((Control)rateDottedLine).Visible = Core.AuthenticatedUser.Role.TechniciansShowRate;
            ratePanel.Visible = Core.AuthenticatedUser.Role.TechniciansShowRate;
            // Field names must be loaded before DisplayCustomFields reads CustomFields.
            this.LoadCustomFieldNames("Technicians");
            this.DisplayCustomFields();
            this.ActiveControl = nameTextBox;
        }

        protected override void ValidateDelete()
        {
            // An unsaved technician (Id 0) has no references, so the checks are skipped.
            if (Technician.Id == 0) return;
            // Order references are checked before appointments, so a technician with both gets the
            // orders message.
            if (Technician.OrderDetailOtherItems.Count > 0 || Technician.OrderDetailServiceLabours.Count > 0 || Technician.OrderDetailStockItems.Count > 0 || Technician.OrderHeaders.Count > 0)
            {
                throw new ValidationException(string.Format("'{0}' is used by one or more orders and cannot be deleted.", Technician.Name));
            }
            if (Technician.Appointments.Count > 0)
            {
                throw new ValidationException(string.Format("'{0}' has one or more appointments and cannot be deleted.", Technician.Name));
            }
 	        base.ValidateDelete();
        }

        protected override void DeleteEntity()
        {
            // The delete is queued in the data context before the base step runs.
            this.DataContext.Technicians.DeleteOnSubmit(this.Technician);
            base.DeleteEntity();
        }

        protected override void OnReadOnlyChanged()
        {
            // Text boxes use ReadOnly so their text can still be selected. Combo boxes and the
            // check box have no such mode, so they are disabled instead.
            nameTextBox.ReadOnly = ReadOnly;
            contactTextBox.ReadOnly = ReadOnly;
            emailTextBox.ReadOnly = ReadOnly;
            addressTextBox.ReadOnly = ReadOnly;
            cityTextBox.ReadOnly = ReadOnly;
            provinceTextBox.ReadOnly = ReadOnly;
            countryTextBox.ReadOnly = ReadOnly;
            postalCodeTextBox.ReadOnly = ReadOnly;
            phone1TextBox.ReadOnly = ReadOnly;
            phone1TypeComboBox.Enabled = !ReadOnly;
            phone2TextBox.ReadOnly = ReadOnly;
            phone2TypeComboBox.Enabled = !ReadOnly;
            phone3TextBox.ReadOnly = ReadOnly;
            phone3TypeComboBox.Enabled = !ReadOnly;
            inactiveCheckBox.Enabled = !ReadOnly;
            customField1TextBox.ReadOnly = ReadOnly;
            customField2TextBox.ReadOnly = ReadOnly;
            customField3TextBox.ReadOnly = ReadOnly;
            customField4TextBox.ReadOnly = ReadOnly;
            customField5TextBox.ReadOnly = ReadOnly;
            averageHourlyRateTextBox.ReadOnly = ReadOnly;
            averageHoursPerDayTextBox.ReadOnly = ReadOnly;
            // Turning off the picture menu items stops the picture being changed or removed in
            // read-only mode.
            changePictureToolStripMenuItem.Enabled = !ReadOnly;
            removePictureToolStripMenuItem.Enabled = !ReadOnly;
            base.OnReadOnlyChanged();
        }

        private void pictureBox1_Click(object sender, EventArgs e)
        {
            // A click opens the file chooser only while there is no picture; once one is set, it
            // is changed through the context menu.
            if (this.Technician.Picture == null)
                changePicture();
        }

        private void removePictureToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // The default image is restored and Picture is cleared on the technician; the change
            // is stored only when the record is saved.
            this.pictureBox1.Image = Resources.unknown_person_96x96;
            this.Technician.Picture = null;
        }

        private void changePictureToolStripMenuItem_Click(object sender, EventArgs e)
        {
            changePicture();
        }

        private void changePicture()
        {
            // Clicking the picture box is not blocked by ReadOnly, so the role is checked again
            // here.
            if (!Core.AuthenticatedUser.Role.TechniciansCanEdit)
                return;
            // Proceeds only when the dialog returns OK and the chosen file name is not blank.
            if (openPictureDialog.ShowDialog() == DialogResult.OK & !String.IsNullOrWhiteSpace(openPictureDialog.FileName))
            {
                using (var image = Image.FromFile(openPictureDialog.FileName))
                {
                    image.RotateFlip(RotateFlipType.Rotate180FlipNone);
                    image.RotateFlip(RotateFlipType.Rotate180FlipNone);
                    // Scales by the larger ratio so the thumbnail fits inside 96x96 and keeps its
                    // aspect ratio. For example, 480x240 gives ratios 5 and 2.5, so the factor is
                    // 5 and the result is 96x48. A 48x48 image gives a factor of 0.5 and is
                    // enlarged to 96x96.
                    var widthScale = image.Width / 96D;
                    var heightScale = image.Height / 96D;
                    var resizeFactor = widthScale > heightScale ? widthScale : heightScale;
                    var imageWidth = Convert.ToInt32(image.Width / resizeFactor);
                    var imageHeight = Convert.ToInt32(image.Height / resizeFactor);
                    this.pictureBox1.Image = image.GetThumbnailImage(imageWidth, imageHeight, null, IntPtr.Zero);
                    using (var memoryStream = new MemoryStream())
                    {
                        // The thumbnail, not the original file, is stored on the technician as PNG
                        // bytes.
                        this.pictureBox1.Image.Save(memoryStream, ImageFormat.Png);
                        Technician.PictureBytes = memoryStream.ToArray();
                    }
                }
            }
        }

        private void panel8_Click(object sender, EventArgs e)
        {
            // The dialog's custom colour slots are refilled with the standard colours each time it
            // opens.
            colorDialog1.CustomColors = colors;
            if (colorDialog1.ShowDialog() == DialogResult.OK)
            {
                this.Technician.Color = colorDialog1.Color;
                // The technician raises no change of its own, so the swatch is refreshed here.
                this.technicianBindingSource.ResetBindings(false);
            }
        }

        protected override void OnAfterSaveChanges()
        {
            // The appointments list appears once a save has given the technician an id, and it is
            // then pointed at that id.
            this.appointmentsUserControl1.Visible = this.Technician.Id > 0;
            this.appointmentsUserControl1.TechnicianId = this.Technician.Id;
            base.OnAfterSaveChanges();
        }


    }
}
