using System;
using System.ComponentModel;
using System.Linq;
using System.Linq.Expressions;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// The body shared by the small record editors (service item, supplier, sales and stock
    /// category): one record of T bound to a column of captioned fields, loaded by Id, added,
    /// deleted and locked through DataItemUserControl. T must have an int Id column.
    /// </summary>
    public abstract class EntityItemUserControl<T> : DataItemUserControl where T : class, new()
    {
        private static readonly ParameterExpression p = Expression.Parameter(typeof(T), "p");
        protected readonly BindingSource bindingSource = new BindingSource();
        protected readonly TableLayoutPanel fieldsPanel = new TableLayoutPanel { AutoSize = true, ColumnCount = 2, Dock = DockStyle.Top };

        protected EntityItemUserControl()
        {
            bindingSource.DataSource = typeof(T);
            bindingSource.CurrentItemChanged += (s, e) => OnDataChanged();
            BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            Padding = new Padding(10);
            Controls.Add(fieldsPanel);
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public T Item
        {
            get { return bindingSource.DataSource as T; }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override IEntity Entity
        {
            get { return Item as IEntity; }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            get { return Item == null ? 0 : (int)typeof(T).GetProperty("Id").GetValue(Item, null); }
            set
            {
                // The same Id again keeps unsaved edits; an unknown Id leaves nothing bound.
                if (value == Id)
                    return;
                var byId = Expression.Lambda<Func<T, bool>>(Expression.Equal(Expression.Property(p, "Id"), Expression.Constant(value)), p);
                bindingSource.DataSource = (object)DataContext.GetTable<T>().Where(byId).FirstOrDefault() ?? typeof(T);
                OnItemLoaded();
            }
        }

        public override string DisplayText
        {
            get { return Entity == null || Id == 0 ? base.DisplayText : Entity.DisplayName; }
        }

        /// <summary>Name of the table whose custom-field captions apply, or null for none.</summary>
        protected virtual string CustomFieldTable
        {
            get { return null; }
        }

        /// <summary>Fills in the defaults of a new record before it is queued for insert.</summary>
        protected abstract void InitializeNew(T item);

        protected virtual void OnItemLoaded()
        {
        }

        public override void Add()
        {
            var item = new T();
            InitializeNew(item);
            bindingSource.DataSource = item;
            DataContext.GetTable<T>().InsertOnSubmit(item);
            OnItemLoaded();
        }

        protected override void DeleteEntity()
        {
            DataContext.GetTable<T>().DeleteOnSubmit(Item);
            base.DeleteEntity();
        }

        /// <summary>
        /// Adds a caption and an editor bound to the property on the next row; a check box carries
        /// its own caption. Formatted text is written back when the box is left.
        /// </summary>
        protected TControl AddField<TControl>(string caption, TControl control, string property, string format = null) where TControl : Control
        {
            string bound = control is CheckBox ? "Checked" : control is DateTimePicker || control is NumericUpDown ? "Value" : "Text";
            // An empty text box stores null, so nullable numbers and dates can be cleared.
            control.DataBindings.Add(new Binding(bound, bindingSource, property, true,
                format == null ? DataSourceUpdateMode.OnPropertyChanged : DataSourceUpdateMode.OnValidation,
                control is TextBox ? string.Empty : null, format ?? string.Empty));
            if (control is CheckBox)
            {
                control.Text = caption;
                (control as CheckBox).AutoSize = true;
                caption = null;
            }
            else if (control is TextBox && format == null && !(control as TextBox).Multiline)
            {
                control.Width = 300;
            }
            return AddRow(caption, control);
        }

        /// <summary>Adds an unbound control, with a caption unless that is null.</summary>
        protected TControl AddRow<TControl>(string caption, TControl control) where TControl : Control
        {
            int row = fieldsPanel.RowCount++;
            if (caption != null)
                fieldsPanel.Controls.Add(new Label { Text = caption, AutoSize = true, Anchor = AnchorStyles.Left }, 0, row);
            fieldsPanel.Controls.Add(control, 1, row);
            return control;
        }

        protected override void OnReadOnlyChanged()
        {
            foreach (Control control in fieldsPanel.Controls)
            {
                if (control is TextBoxBase)
                    ((TextBoxBase)control).ReadOnly = ReadOnly;
                else if (!(control is Label || control is Panel))
                    control.Enabled = !ReadOnly;
            }
            base.OnReadOnlyChanged();
        }

        /// <summary>
        /// Adds a text box for each custom field of the record that has a caption.
        /// </summary>
        protected override void DisplayCustomFields()
        {
            if (CustomFields == null)
                return;
            for (int i = 1; i <= 10; i++)
            {
                var caption = typeof(CustomField).GetProperty("CustomField" + i).GetValue(CustomFields, null) as string;
                if (!string.IsNullOrWhiteSpace(caption) && typeof(T).GetProperty("CustomField" + i) != null)
                    AddField(caption + ":", new TextBox(), "CustomField" + i);
            }
            OnReadOnlyChanged();
            base.DisplayCustomFields();
        }

        protected override void OnLoad(EventArgs e)
        {
            if (!IsDesignMode && CustomFieldTable != null)
            {
                LoadCustomFieldNames(CustomFieldTable);
                DisplayCustomFields();
            }
            base.OnLoad(e);
        }
    }
}
