/*
 * Edits one credit card record through a binding source that feeds the name, discount-rate and id
 * text boxes and is the control's only link to the current entity. Setting Id loads a card from
 * the data context, and Add creates one for the current site and queues it for insertion. Deletion
 * checks related checkouts and A/R payments before queuing removal. Each edit the binding source
 * reports is passed on through OnDataChanged.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    public class CreditCardUserControl : DataItemUserControl
    {
        private IContainer components;
        private BindingSource creditCardBindingSource;
        private TextBox nameTextBox;
        private TextBox discountRateTextBox;
        private Panel panel1;
        private TextBox idTextBox;

        public CreditCardUserControl()
        {
            InitializeComponent();
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public CreditCard CreditCard { get { return creditCardBindingSource.DataSource as CreditCard; } }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override IEntity Entity { get { return CreditCard; } }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            get
            {
                if (CreditCard == null)
                    return 0;
                else
                    return CreditCard.Id;
            }
            set
            {
                // Equal ids skip the query and rebinding. An id with no matching card binds null,
                // so CreditCard becomes null.
                if(value != Id)
                    creditCardBindingSource.DataSource = DataContext.CreditCards.Where(p => p.Id == value).FirstOrDefault();
            }
        }

        public override string DisplayText
        {
            get
            {
                var creditCard = creditCardBindingSource.DataSource as CreditCard;
                if (creditCard == null)
                    return base.DisplayText;
                else
                    return creditCard.Name ;
            }
        }

        public override void Add()
        {
            var creditCard = new CreditCard();
            creditCard.SiteId = CurrentSite.Id;
            // The card is bound before InsertOnSubmit, so the text boxes show the new card at
            // once.
            creditCardBindingSource.DataSource = creditCard;
            DataContext.CreditCards.InsertOnSubmit(creditCard);
        }

        private void creditCardBindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            // The name and discount bindings use OnPropertyChanged, so this fires while the user
            // types, not only when focus leaves a box.
            OnDataChanged();
        }

        public override void ValidateItem()
        {
            // With nothing bound, validation passes without any check.
            if (CreditCard == null)
                return;

            if (string.IsNullOrWhiteSpace(CreditCard.Name))
                throw new ValidationException(Properties.Resources.NameCannotBeEmpty);

            base.ValidateItem();
        }

        protected override void ValidateDelete()
        {
            // If it's a new credit card, no point to check if it is used anywhere
            if (CreditCard.Id == 0)
                return;

            // Check relations that avoids deletion
            if (CreditCard.OrderCheckoutDetails.Count > 0)
                throw new ValidationException(string.Format("'{0}' is used in one or more checkouts and cannot be deleted.", CreditCard.Name));
            if (CreditCard.TransactionArHeaders.Count > 0)
                throw new ValidationException(string.Format("'{0}' is used in one or more A/R payments and cannot be deleted.", CreditCard.Name));

            base.ValidateDelete();
        }

        protected override void DeleteEntity()
        {
            // Queues the removal before the base class finishes the delete.
            DataContext.CreditCards.DeleteOnSubmit(CreditCard);
            base.DeleteEntity();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        /// <summary>
        /// The discount box shows "0" for a null rate and formats with N2, so 2.5 displays as
        /// "2.50".
        /// </summary>
        private void InitializeComponent()
        {
            components = new Container();
            creditCardBindingSource = new BindingSource(components);
            nameTextBox = new TextBox();
            discountRateTextBox = new TextBox();
            panel1 = new Panel();
            idTextBox = new TextBox();
            var nameLabel = new Label();
            var discountRateLabel = new Label();
            var idLabel = new Label();
            ((ISupportInitialize)creditCardBindingSource).BeginInit();
            panel1.SuspendLayout();
            SuspendLayout();
            // 
            // nameLabel
            // 
            nameLabel.AutoSize = true;
            nameLabel.Location = new Point(3, 6);
            nameLabel.Name = "nameLabel";
            nameLabel.Size = new Size(39, 13);
            nameLabel.TabIndex = 0;
            nameLabel.Text = "Name:";
            // 
            // discountRateLabel
            // 
            discountRateLabel.AutoSize = true;
            discountRateLabel.Location = new Point(3, 34);
            discountRateLabel.Name = "discountRateLabel";
            discountRateLabel.Size = new Size(94, 13);
            discountRateLabel.TabIndex = 2;
            discountRateLabel.Text = "Discount Rate %:";
            // 
            // idLabel
            // 
            idLabel.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            idLabel.AutoSize = true;
            idLabel.Location = new Point(351, 6);
            idLabel.Name = "idLabel";
            idLabel.Size = new Size(20, 13);
            idLabel.TabIndex = 4;
            idLabel.Text = "Id:";
            // 
            // creditCardBindingSource
            // 
            creditCardBindingSource.DataSource = typeof(CreditCard);
            creditCardBindingSource.CurrentItemChanged += new EventHandler(creditCardBindingSource_CurrentItemChanged);
            // 
            // nameTextBox
            // 
            nameTextBox.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            nameTextBox.DataBindings.Add(new Binding("Text", creditCardBindingSource, "Name", true, DataSourceUpdateMode.OnPropertyChanged));
            nameTextBox.Location = new Point(103, 3);
            nameTextBox.Name = "nameTextBox";
            nameTextBox.Size = new Size(242, 22);
            nameTextBox.TabIndex = 1;
            // 
            // discountRateTextBox
            // 
            discountRateTextBox.DataBindings.Add(new Binding("Text", creditCardBindingSource, "DiscountRate", true, DataSourceUpdateMode.OnPropertyChanged, "0", "N2"));
            discountRateTextBox.Location = new Point(103, 31);
            discountRateTextBox.Name = "discountRateTextBox";
            discountRateTextBox.Size = new Size(67, 22);
            discountRateTextBox.TabIndex = 3;
            discountRateTextBox.TextAlign = HorizontalAlignment.Right;
            // 
            // panel1
            // 
            panel1.Controls.Add(discountRateLabel);
            panel1.Controls.Add(discountRateTextBox);
            panel1.Controls.Add(idLabel);
            panel1.Controls.Add(idTextBox);
            panel1.Controls.Add(nameLabel);
            panel1.Controls.Add(nameTextBox);
            panel1.Dock = DockStyle.Top;
            panel1.Location = new Point(10, 10);
            panel1.Name = "panel1";
            panel1.Size = new Size(480, 98);
            panel1.TabIndex = 0;
            // 
            // idTextBox
            // 
            idTextBox.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            idTextBox.DataBindings.Add(new Binding("Text", creditCardBindingSource, "Id", true));
            idTextBox.Location = new Point(376, 3);
            idTextBox.Name = "idTextBox";
            idTextBox.ReadOnly = true;
            idTextBox.Size = new Size(100, 22);
            idTextBox.TabIndex = 5;
            idTextBox.TabStop = false;
            idTextBox.TextAlign = HorizontalAlignment.Center;
            // 
            // CreditCardUserControl
            // 
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(panel1);
            Name = "CreditCardUserControl";
            Padding = new Padding(10);
            Size = new Size(500, 279);
            ((ISupportInitialize)creditCardBindingSource).EndInit();
            panel1.ResumeLayout(false);
            panel1.PerformLayout();
            ResumeLayout(false);
        }
    }
}
