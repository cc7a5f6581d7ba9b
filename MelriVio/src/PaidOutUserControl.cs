/*
 * Edits one paid-out record bound through paidOutBindingSource. Setting Id loads the matching
 * record from DataContext.PaidOuts, and Add creates a new record for the current site and queues
 * it for insert. Each change to a bound field raises CurrentItemChanged, which is passed on as
 * OnDataChanged. ValidateItem requires a non-blank payee, and DeleteEntity queues the record for
 * removal before the base class runs. ReadOnly follows the user's role permission and is applied
 * to every editable control.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
  public partial class PaidOutUserControl : DataItemUserControl
  {
    private AutoCompleteStringCollection payeeAutoCompleteCollection;

    public PaidOutUserControl()
    {
      InitializeComponent();
    }

    [System.ComponentModel.Browsable(false)]
    [System.ComponentModel.DesignerSerializationVisibility(
      System.ComponentModel.DesignerSerializationVisibility.Hidden)]
    public PaidOut PaidOut
    {
      get { return (this.paidOutBindingSource.DataSource as PaidOut); }
    }

    [System.ComponentModel.DesignerSerializationVisibility(
      System.ComponentModel.DesignerSerializationVisibility.Hidden)]
    [System.ComponentModel.Browsable(false)]
    public override IEntity Entity
    {
      get { return PaidOut; }
    }

    [System.ComponentModel.Browsable(false)]
    [System.ComponentModel.DesignerSerializationVisibility(
      System.ComponentModel.DesignerSerializationVisibility.Hidden)]
    public override Int32 Id
    {
      get
      {
        // With nothing bound, Id reads 0, so setting Id to 0 on an empty control returns early and
        // loads nothing.
        if (PaidOut == null)
          return 0;
        return PaidOut.Id;
      }
      set
      {
        if (value == Id) return;
        // FirstOrDefault leaves the DataSource null when no record has this Id, so PaidOut and
        // Entity then return null.
        this.paidOutBindingSource.DataSource = DataContext.PaidOuts.Where(p => p.Id == value).FirstOrDefault();
        ReadOnly = !Core.AuthenticatedUser.Role.PaidOutsCanEdit;
      }
    }

    [System.ComponentModel.Browsable(false)]
    [System.ComponentModel.DesignerSerializationVisibility(
      System.ComponentModel.DesignerSerializationVisibility.Hidden)]
    public Int32? SupplierId { get; set; }

    public override string DisplayText
    {
      get
      {
        var paidOut = paidOutBindingSource.DataSource as PaidOut;
        if (paidOut == null) return base.DisplayText;
        return paidOut.DisplayName;
      }
    }

    public override void Add()
    {
      var item = new PaidOut {SiteId = CurrentSite.Id, TransactionDate = DateTime.Now};
      paidOutBindingSource.DataSource = item;
      DataContext.PaidOuts.InsertOnSubmit(item);
    }

    private void paidOutBindingSource_CurrentItemChanged(object sender, EventArgs e)
    {
      // The bindings use OnPropertyChanged, so this fires on each edit, not only when focus leaves
      // a control.
      OnDataChanged();
    }

    public override void ValidateItem()
    {
      if (PaidOut == null) return;
      // A missing item passes, but a null or whitespace payee throws before the base checks run.
      if (String.IsNullOrWhiteSpace(PaidOut.Payee))
        throw new ValidationException("Payee cannot be empty.");
      base.ValidateItem();
    }

    private void PaidOutUserControl_Load(object sender, EventArgs e)
    {
      if (IsDesignMode) return;

      ActiveControl = payeeTextBox;

      loadPayeeAutoComplete();
    }

    protected override void ValidateDelete()
    {
      // A record whose Id is 0 skips the base delete checks.
      if (PaidOut.Id == 0) return;
      base.ValidateDelete();
    }

    protected override void DeleteEntity()
    {
      DataContext.PaidOuts.DeleteOnSubmit(PaidOut);
      base.DeleteEntity();
    }

    protected override void OnReadOnlyChanged()
    {
      this.payeeTextBox.ReadOnly = ReadOnly;
      this.referenceTextBox.ReadOnly = ReadOnly;
      // DateTimePicker has no ReadOnly property, so it is disabled instead.
      this.transactionDateDateTimePicker.Enabled = !ReadOnly;
      this.amountTextBox.ReadOnly = ReadOnly;
      this.tax1TextBox.ReadOnly = ReadOnly;
      this.tax2TextBox.ReadOnly = ReadOnly;
      this.subtotalTextBox.ReadOnly = ReadOnly;
      this.commentTextBox.ReadOnly = ReadOnly;
      base.OnReadOnlyChanged();
    }

    private void loadPayeeAutoComplete()
    {
      // The old source is detached before the new collection is built, and the finished collection
      // is then assigned in one step.
      payeeTextBox.AutoCompleteCustomSource = null;
      payeeAutoCompleteCollection = new AutoCompleteStringCollection();
      var payees =
        DataContext.PaidOuts.Where(s => s.SiteId == CurrentSiteId).OrderBy(s => s.Payee).Select(s => s.Payee).Distinct();

      foreach (var payee in payees)
        payeeAutoCompleteCollection.Add(payee);

      payeeTextBox.AutoCompleteCustomSource = payeeAutoCompleteCollection;
    }

    protected override void Dispose(bool disposing)
    {
      if (disposing && components != null) components.Dispose();
      base.Dispose(disposing);
    }
  }
}
