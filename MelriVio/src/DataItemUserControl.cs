using System;
using System.ComponentModel;
using System.Data.Linq;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// Base of the single-record editors: loads one entity by Id (or creates one with Add),
    /// validates, saves and deletes it through the control's DataContext.
    /// </summary>
    public partial class DataItemUserControl : DataUserControl
    {
        bool readOnly;

        public DataItemUserControl()
        {
            InitializeComponent();
        }

        #region Events
        public event EventHandler AfterSaveChanges;
        public event EventHandler AfterDelete;
        public event EventHandler CloseRequested;
        #endregion

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual IEntity Entity
        {
            get { return null; }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int Id { get; set; }

        /// <summary>
        /// Shown in the host window's title while no record is loaded (or the record is new).
        /// </summary>
        [Browsable(false)]
        public virtual string DisplayText
        {
            get { return Id > 0 ? Id.ToString() : "(New)"; }
        }

        [DefaultValue(false)]
        public bool ReadOnly
        {
            get { return readOnly; }
            set
            {
                if (readOnly != value)
                {
                    readOnly = value;
                    OnReadOnlyChanged();
                }
            }
        }

        /// <summary>
        /// Captions of the custom fields for the table named in LoadCustomFieldNames; null when
        /// none are stored.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public CustomField CustomFields { get; private set; }

        public virtual void Add()
        {
        }

        public virtual void ValidateItem()
        {
        }

        protected virtual void ValidateDelete()
        {
        }

        /// <summary>
        /// Derived controls queue their delete on the DataContext, then call this to submit it.
        /// </summary>
        protected virtual void DeleteEntity()
        {
            DataContext.SubmitChanges();
        }

        protected virtual void DisplayCustomFields()
        {
        }

        protected void LoadCustomFieldNames(string tableName)
        {
            CustomFields = DataContext.CustomFields.Where(p => p.SiteId == CurrentSiteId && p.TableName == tableName).FirstOrDefault();
        }

        /// <summary>
        /// Validates, runs the before-save hook, submits and runs the after-save hook. False when
        /// validation fails or the hook cancels; conflicts are shown and count as saved.
        /// </summary>
        public bool Save()
        {
            // A ribbon click or shortcut leaves the focus in the box being typed in: its bindings write back first.
            if (ActiveControl != null)
                foreach (Binding binding in ActiveControl.DataBindings)
                    binding.WriteValue();
            try
            {
                ValidateItem();
            }
            catch (ValidationException ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }

            var e = new CancelEventArgs();
            OnBeforeSaveChanges(e);
            if (e.Cancel)
                return false;

            try
            {
                DataContext.SubmitChanges(ConflictMode.ContinueOnConflict);
            }
            catch (ChangeConflictException)
            {
                var conflictForm = new ConflictForm();
                conflictForm.DataContext = DataContext;
                conflictForm.ShowConflicts();
                conflictForm.ShowDialog();
            }

            OnAfterSaveChanges();
            // A new record has its Id only now, so listeners recheck what depends on it.
            OnDataChanged();
            return true;
        }

        /// <summary>
        /// Deletes the record after ValidateDelete allows it; a refusal is shown and gives false.
        /// </summary>
        public bool Delete()
        {
            try
            {
                ValidateDelete();
            }
            catch (ValidationException ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }

            DeleteEntity();
            OnAfterDelete();
            return true;
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            keepUnparsedText(this);
        }

        /// <summary>
        /// Mono's bindings throw out of TextChanged while a typed number does not parse (emptied or
        /// half typed); as in .NET, the record keeps its value until the text parses.
        /// </summary>
        private static void keepUnparsedText(Control parent)
        {
            foreach (Control control in parent.Controls)
            {
                foreach (Binding binding in control.DataBindings)
                    if (binding.PropertyName == "Text")
                        binding.Parse += keepValue;
                keepUnparsedText(control);
            }
        }

        private static void keepValue(object sender, ConvertEventArgs e)
        {
            var type = e.DesiredType == null ? null : Nullable.GetUnderlyingType(e.DesiredType) ?? e.DesiredType;
            var text = e.Value as string;
            if (text == null || type == null || type == typeof(string) || type == typeof(object) || (type != e.DesiredType && text.Trim() == ""))
                return;
            try
            {
                TypeDescriptor.GetConverter(type).ConvertFromString(null, System.Globalization.CultureInfo.CurrentCulture, text);
            }
            catch (Exception)
            {
                // A number shown with group separators ("1,234.50") parses as in .NET.
                if (typeof(IConvertible).IsAssignableFrom(type) && !type.IsEnum)
                    try
                    {
                        e.Value = Convert.ChangeType(text, type, System.Globalization.CultureInfo.CurrentCulture);
                        return;
                    }
                    catch (Exception)
                    {
                    }
                var binding = (Binding)sender;
                var item = binding.BindingManagerBase.Current;
                e.Value = TypeDescriptor.GetProperties(item)[binding.BindingMemberInfo.BindingField].GetValue(item);
            }
        }

        #region Event Invokers
        protected virtual void OnReadOnlyChanged()
        {
        }

        protected virtual void OnBeforeSaveChanges(CancelEventArgs e)
        {
        }

        protected virtual void OnAfterSaveChanges()
        {
            if (AfterSaveChanges != null)
                AfterSaveChanges(this, EventArgs.Empty);
        }

        protected virtual void OnAfterDelete()
        {
            if (AfterDelete != null)
                AfterDelete(this, EventArgs.Empty);
        }

        protected void OnCloseRequested()
        {
            if (CloseRequested != null)
                CloseRequested(this, EventArgs.Empty);
        }
        #endregion
    }
}
