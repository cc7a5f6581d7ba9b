namespace MelriVio
{
  partial class PaidOutUserControl
  {
    private System.ComponentModel.IContainer components;
    private System.Windows.Forms.BindingSource paidOutBindingSource;
    private System.Windows.Forms.TextBox idTextBox;
    private System.Windows.Forms.Panel panel3;
    private System.Windows.Forms.Panel panel2;
    private System.Windows.Forms.TextBox commentTextBox;
    private System.Windows.Forms.TextBox payeeTextBox;
    private DottedLabel dottedLabel1;
    private System.Windows.Forms.DateTimePicker transactionDateDateTimePicker;
    private System.Windows.Forms.TextBox referenceTextBox;
    private System.Windows.Forms.TextBox amountTextBox;
    private System.Windows.Forms.TextBox subtotalTextBox;
    private System.Windows.Forms.TextBox tax2TextBox;
    private System.Windows.Forms.TextBox tax1TextBox;
    private NHunspellExtender.NHunspellTextBoxExtender nHunspellTextBoxExtender1;

    private void InitializeComponent()
    {
      this.components = new System.ComponentModel.Container();
      this.paidOutBindingSource = new System.Windows.Forms.BindingSource(this.components);
      this.panel3 = new System.Windows.Forms.Panel();
      this.subtotalTextBox = new System.Windows.Forms.TextBox();
      this.tax2TextBox = new System.Windows.Forms.TextBox();
      this.tax1TextBox = new System.Windows.Forms.TextBox();
      this.amountTextBox = new System.Windows.Forms.TextBox();
      this.transactionDateDateTimePicker = new System.Windows.Forms.DateTimePicker();
      this.referenceTextBox = new System.Windows.Forms.TextBox();
      this.idTextBox = new System.Windows.Forms.TextBox();
      this.payeeTextBox = new System.Windows.Forms.TextBox();
      this.panel2 = new System.Windows.Forms.Panel();
      this.commentTextBox = new System.Windows.Forms.TextBox();
      this.dottedLabel1 = new DottedLabel();
      this.nHunspellTextBoxExtender1 = new NHunspellExtender.NHunspellTextBoxExtender();
      System.Windows.Forms.Label idLabel = new System.Windows.Forms.Label();
      System.Windows.Forms.Label payeeLabel = new System.Windows.Forms.Label();
      System.Windows.Forms.Label referenceLabel = new System.Windows.Forms.Label();
      System.Windows.Forms.Label transactionDateLabel = new System.Windows.Forms.Label();
      System.Windows.Forms.Label amountLabel = new System.Windows.Forms.Label();
      System.Windows.Forms.Label tax1Label = new System.Windows.Forms.Label();
      System.Windows.Forms.Label tax2Label = new System.Windows.Forms.Label();
      System.Windows.Forms.Label subtotalLabel = new System.Windows.Forms.Label();
      ((System.ComponentModel.ISupportInitialize)(this.paidOutBindingSource)).BeginInit();
      this.panel3.SuspendLayout();
      this.panel2.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).BeginInit();
      this.SuspendLayout();
      // 
      // idLabel
      // 
      idLabel.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
      idLabel.AutoSize = true;
      idLabel.Location = new System.Drawing.Point(738, 6);
      idLabel.Name = "idLabel";
      idLabel.Size = new System.Drawing.Size(20, 13);
      idLabel.TabIndex = 2;
      idLabel.Text = "Id:";
      // 
      // payeeLabel
      // 
      payeeLabel.AutoSize = true;
      payeeLabel.Location = new System.Drawing.Point(3, 6);
      payeeLabel.Name = "payeeLabel";
      payeeLabel.Size = new System.Drawing.Size(39, 13);
      payeeLabel.TabIndex = 0;
      payeeLabel.Text = "Payee:";
      // 
      // referenceLabel
      // 
      referenceLabel.AutoSize = true;
      referenceLabel.Location = new System.Drawing.Point(3, 34);
      referenceLabel.Name = "referenceLabel";
      referenceLabel.Size = new System.Drawing.Size(61, 13);
      referenceLabel.TabIndex = 4;
      referenceLabel.Text = "Reference:";
      // 
      // transactionDateLabel
      // 
      transactionDateLabel.AutoSize = true;
      transactionDateLabel.Location = new System.Drawing.Point(3, 62);
      transactionDateLabel.Name = "transactionDateLabel";
      transactionDateLabel.Size = new System.Drawing.Size(34, 13);
      transactionDateLabel.TabIndex = 6;
      transactionDateLabel.Text = "Date:";
      // 
      // amountLabel
      // 
      amountLabel.AutoSize = true;
      amountLabel.Location = new System.Drawing.Point(3, 90);
      amountLabel.Name = "amountLabel";
      amountLabel.Size = new System.Drawing.Size(51, 13);
      amountLabel.TabIndex = 8;
      amountLabel.Text = "Amount:";
      // 
      // tax1Label
      // 
      tax1Label.AutoSize = true;
      tax1Label.Location = new System.Drawing.Point(3, 118);
      tax1Label.Name = "tax1Label";
      tax1Label.Size = new System.Drawing.Size(35, 13);
      tax1Label.TabIndex = 10;
      tax1Label.Text = "Tax 1:";
      // 
      // tax2Label
      // 
      tax2Label.AutoSize = true;
      tax2Label.Location = new System.Drawing.Point(3, 146);
      tax2Label.Name = "tax2Label";
      tax2Label.Size = new System.Drawing.Size(35, 13);
      tax2Label.TabIndex = 12;
      tax2Label.Text = "Tax 2:";
      // 
      // subtotalLabel
      // 
      subtotalLabel.AutoSize = true;
      subtotalLabel.Location = new System.Drawing.Point(3, 174);
      subtotalLabel.Name = "subtotalLabel";
      subtotalLabel.Size = new System.Drawing.Size(54, 13);
      subtotalLabel.TabIndex = 14;
      subtotalLabel.Text = "Subtotal:";
      // 
      // paidOutBindingSource
      // 
      this.paidOutBindingSource.DataSource = typeof(MelriVio.Data.PaidOut);
      this.paidOutBindingSource.CurrentItemChanged += new System.EventHandler(this.paidOutBindingSource_CurrentItemChanged);
      // 
      // panel3
      // 
      this.panel3.AutoScroll = true;
      this.panel3.Controls.Add(subtotalLabel);
      this.panel3.Controls.Add(this.subtotalTextBox);
      this.panel3.Controls.Add(tax2Label);
      this.panel3.Controls.Add(this.tax2TextBox);
      this.panel3.Controls.Add(tax1Label);
      this.panel3.Controls.Add(this.tax1TextBox);
      this.panel3.Controls.Add(amountLabel);
      this.panel3.Controls.Add(this.amountTextBox);
      this.panel3.Controls.Add(transactionDateLabel);
      this.panel3.Controls.Add(this.transactionDateDateTimePicker);
      this.panel3.Controls.Add(referenceLabel);
      this.panel3.Controls.Add(this.referenceTextBox);
      this.panel3.Controls.Add(idLabel);
      this.panel3.Controls.Add(this.idTextBox);
      this.panel3.Controls.Add(payeeLabel);
      this.panel3.Controls.Add(this.payeeTextBox);
      this.panel3.Dock = System.Windows.Forms.DockStyle.Top;
      this.panel3.Location = new System.Drawing.Point(10, 10);
      this.panel3.Name = "panel3";
      this.panel3.Size = new System.Drawing.Size(827, 206);
      this.panel3.TabIndex = 0;
      // 
      // subtotalTextBox
      // 
      this.subtotalTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.paidOutBindingSource, "Subtotal", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
      this.subtotalTextBox.Location = new System.Drawing.Point(70, 171);
      this.subtotalTextBox.Name = "subtotalTextBox";
      this.subtotalTextBox.Size = new System.Drawing.Size(100, 22);
      this.subtotalTextBox.TabIndex = 15;
      this.subtotalTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
      // 
      // tax2TextBox
      // 
      this.tax2TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.paidOutBindingSource, "Tax2", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
      this.tax2TextBox.Location = new System.Drawing.Point(70, 143);
      this.tax2TextBox.Name = "tax2TextBox";
      this.tax2TextBox.Size = new System.Drawing.Size(100, 22);
      this.tax2TextBox.TabIndex = 13;
      this.tax2TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
      // 
      // tax1TextBox
      // 
      this.tax1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.paidOutBindingSource, "Tax1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
      this.tax1TextBox.Location = new System.Drawing.Point(70, 115);
      this.tax1TextBox.Name = "tax1TextBox";
      this.tax1TextBox.Size = new System.Drawing.Size(100, 22);
      this.tax1TextBox.TabIndex = 11;
      this.tax1TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
      // 
      // amountTextBox
      // 
      this.amountTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.paidOutBindingSource, "Amount", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
      this.amountTextBox.Location = new System.Drawing.Point(70, 87);
      this.amountTextBox.Name = "amountTextBox";
      this.amountTextBox.Size = new System.Drawing.Size(100, 22);
      this.amountTextBox.TabIndex = 9;
      this.amountTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
      // 
      // transactionDateDateTimePicker
      // 
      this.transactionDateDateTimePicker.DataBindings.Add(new System.Windows.Forms.Binding("Value", this.paidOutBindingSource, "TransactionDate", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
      this.transactionDateDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short;
      this.transactionDateDateTimePicker.Location = new System.Drawing.Point(70, 59);
      this.transactionDateDateTimePicker.Name = "transactionDateDateTimePicker";
      this.transactionDateDateTimePicker.Size = new System.Drawing.Size(109, 22);
      this.transactionDateDateTimePicker.TabIndex = 7;
      // 
      // referenceTextBox
      // 
      this.referenceTextBox.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
      this.referenceTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.paidOutBindingSource, "Reference", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, "") { DataSourceNullValue = null });
      this.referenceTextBox.Location = new System.Drawing.Point(70, 31);
      this.referenceTextBox.Name = "referenceTextBox";
      this.referenceTextBox.Size = new System.Drawing.Size(662, 22);
      this.referenceTextBox.TabIndex = 5;
      // 
      // idTextBox
      // 
      this.idTextBox.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
      this.idTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.paidOutBindingSource, "Id", true));
      this.idTextBox.Location = new System.Drawing.Point(764, 3);
      this.idTextBox.Name = "idTextBox";
      this.idTextBox.ReadOnly = true;
      this.idTextBox.Size = new System.Drawing.Size(60, 22);
      this.idTextBox.TabIndex = 3;
      this.idTextBox.TabStop = false;
      this.idTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      // 
      // payeeTextBox
      // 
      this.payeeTextBox.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
      this.payeeTextBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
      this.payeeTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource;
      this.payeeTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.paidOutBindingSource, "Payee", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
      this.payeeTextBox.Location = new System.Drawing.Point(70, 3);
      this.payeeTextBox.Name = "payeeTextBox";
      this.payeeTextBox.Size = new System.Drawing.Size(662, 22);
      this.payeeTextBox.TabIndex = 1;
      // 
      // panel2
      // 
      this.panel2.Controls.Add(this.commentTextBox);
      this.panel2.Dock = System.Windows.Forms.DockStyle.Fill;
      this.panel2.Location = new System.Drawing.Point(10, 234);
      this.panel2.Name = "panel2";
      this.panel2.Padding = new System.Windows.Forms.Padding(10);
      this.panel2.Size = new System.Drawing.Size(827, 257);
      this.panel2.TabIndex = 2;
      // 
      // commentTextBox
      // 
      this.commentTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.paidOutBindingSource, "Comment", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, "") { DataSourceNullValue = null });
      this.commentTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.commentTextBox.Location = new System.Drawing.Point(10, 10);
      this.commentTextBox.Multiline = true;
      this.commentTextBox.Name = "commentTextBox";
      this.commentTextBox.Size = new System.Drawing.Size(807, 237);
      this.nHunspellTextBoxExtender1.SetSpellCheckEnabled(this.commentTextBox, true);
      this.commentTextBox.TabIndex = 0;
      // 
      // dottedLabel1
      // 
      this.dottedLabel1.Dock = System.Windows.Forms.DockStyle.Top;
      this.dottedLabel1.Location = new System.Drawing.Point(10, 216);
      this.dottedLabel1.Name = "dottedLabel1";
      this.dottedLabel1.Size = new System.Drawing.Size(827, 18);
      this.dottedLabel1.TabIndex = 1;
      this.dottedLabel1.TabStop = false;
      this.dottedLabel1.Text = "Comment";
      // 
      // nHunspellTextBoxExtender1
      // 
      this.nHunspellTextBoxExtender1.MaintainUserChoice = true;
      this.nHunspellTextBoxExtender1.NumberofSuggestions = NHunspellExtender.NHunspellTextBoxExtender.SuggestionNumbers.Five;
      this.nHunspellTextBoxExtender1.ShortcutKey = System.Windows.Forms.Shortcut.F7;
      this.nHunspellTextBoxExtender1.SpellAsYouType = true;
      // 
      // PaidOutUserControl
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Controls.Add(this.panel2);
      this.Controls.Add(this.dottedLabel1);
      this.Controls.Add(this.panel3);
      this.Name = "PaidOutUserControl";
      this.Padding = new System.Windows.Forms.Padding(10);
      this.Size = new System.Drawing.Size(847, 501);
      this.Load += new System.EventHandler(this.PaidOutUserControl_Load);
      ((System.ComponentModel.ISupportInitialize)(this.paidOutBindingSource)).EndInit();
      this.panel3.ResumeLayout(false);
      this.panel3.PerformLayout();
      this.panel2.ResumeLayout(false);
      this.panel2.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).EndInit();
      this.ResumeLayout(false);
    }
  }
}
