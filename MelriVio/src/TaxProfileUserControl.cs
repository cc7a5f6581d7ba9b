/*
 * Edits one tax profile bound through a BindingSource. It either loads the profile by Id from
 * DataContext or creates a new one for the current site, and it queues inserts and deletes on that
 * context. Any change to the bound item raises OnDataChanged, and validation runs before both
 * saving and deleting.
 */
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    public partial class TaxProfileUserControl : DataItemUserControl
    {
        public TaxProfileUserControl()
        {
            InitializeComponent();
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public TaxProfile TaxProfile
        {
            // Null when nothing is loaded; Id then reports 0 and DisplayText falls back to the
            // base text.
            get { return taxProfileBindingSource.DataSource as TaxProfile; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public override IEntity Entity
        {
            get { return TaxProfile; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public override int Id
        {
            get
            {
                return TaxProfile == null ? 0 : TaxProfile.Id;
            }
            set
            {
                // Queries only when the Id differs, so assigning the current Id again keeps the
                // bound object and its unsaved edits.
                if (value != Id)
                {
                    taxProfileBindingSource.DataSource = DataContext.TaxProfiles.Where(p => p.Id == value).FirstOrDefault();
                }
            }
        }

        public override string DisplayText
        {
            get
            {
                TaxProfile taxProfile = taxProfileBindingSource.DataSource as TaxProfile;

                if (taxProfile == null)
                {
                    return base.DisplayText;
                }

                return taxProfile.Name;
            }
        }

        public override void Add()
        {
            // The new profile is bound and queued for insertion, but it is stored only when the
            // context submits.
            var taxProfile = new TaxProfile()
            {
                SiteId = CurrentSite.Id,
            };

            taxProfileBindingSource.DataSource = taxProfile;
            DataContext.TaxProfiles.InsertOnSubmit(taxProfile);
        }

        private void taxProfileBindingSource_CurrentItemChanged(object sender, System.EventArgs e)
        {
            // Fires on each edit, because the name, rate and checkbox bindings update the source
            // on every property change.
            OnDataChanged();
        }

        public override void ValidateItem()
        {
            if (TaxProfile == null)
            {
                return;
            }

            // The checks run in order and stop at the first failure; the tax 2 name may stay
            // blank.
            if (string.IsNullOrWhiteSpace(TaxProfile.Name))
            {
                throw new ValidationException(Resources.NameCannotBeEmpty);
            }

            if (string.IsNullOrWhiteSpace(TaxProfile.Tax1Name))
            {
                throw new ValidationException("Tax 1 Name cannot be empty.");
            }

            base.ValidateItem();
        }

        protected override void ValidateDelete()
        {
            // An Id of 0 marks a profile that was never saved, so the reference checks are
            // skipped.
            if (TaxProfile.Id == 0)
            {
                return;
            }

            if (TaxProfile.Settings.Count != 0)
            {
                throw new ValidationException(string.Format("'{0}' is used in settings and cannot be deleted.", TaxProfile.Name));
            }

            if (TaxProfile.Customers.Count != 0)
            {
                throw new ValidationException(string.Format("'{0}' is used by one or more customers and cannot be deleted.", TaxProfile.Name));
            }

            base.ValidateDelete();
        }

        protected override void DeleteEntity()
        {
            // Deletion is queued on the context before the base step runs.
            DataContext.TaxProfiles.DeleteOnSubmit(TaxProfile);
            base.DeleteEntity();
        }
    }
}
