/*
 * Edits one sales document (order, estimate, invoice or credit) held in orderHeaderBindingSource.
 * The document is either loaded by Id or built by Add, AddEstimate, Duplicate or Credit. Each
 * assignment of that DataSource runs orderHeaderBindingSource_DataSourceChanged, which hands the
 * header to the link, line-item and history controls and then calls OnDataChanged. OnDataChanged
 * recomputes read-only state, visible tabs, panels and, for editable documents, every total. Child
 * DataChanged events and header property changes all come back to OnDataChanged, so totals follow
 * each edit. Status moves (complete, convert, cancel, credit) save this document and, for complete
 * and convert, a second linked document built through a new OrderForm.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.Linq;
using System.Data.SqlClient;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using MelriVio.Data;
using MelriVio.Properties;
using MelriVio.Reporting;

namespace MelriVio
{
    public partial class OrderUserControl : LineItemUserControl
    {
        /// <summary>
        /// Builds the designer controls first, because the binding sources and combo boxes below
        /// must exist before this code touches them.
        /// </summary>
        public OrderUserControl()
        {
            InitializeComponent();

            // Makes each OrderHeader query bring its Site, and each Site its DocumentTypes, in the
            // same round trip. LINQ to SQL accepts LoadOptions only before the context has run a
            // query, so they are set here.
            var options = new DataLoadOptions();
            options.LoadWith<OrderHeader>(o => o.Site);
            options.LoadWith<Site>(o => o.DocumentTypes);
            DataContext.LoadOptions = options;

            // Mono's bindings do not write SelectedItem back, so a picked bay or technician is
            // written when the user picks it.
            resourceScheduleIdComboBox.SelectionChangeCommitted += (s, e) => resourceScheduleIdComboBox.DataBindings[0].WriteValue();
            technicianIdComboBox.SelectionChangeCommitted += (s, e) => technicianIdComboBox.DataBindings[0].WriteValue();
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public OrderHeader OrderHeader
        {
            // Yields null both when no document is loaded and while the DataSource is still the
            // designer's typeof(OrderHeader), since a Type is not an OrderHeader.
            get { return orderHeaderBindingSource.DataSource as OrderHeader; }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override IEntity Entity
        {
            get { return OrderHeader; }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            get
            {
                // An Id of 0 means "no document"; the setter compares against this value, so
                // assigning 0 to an empty control does nothing.
                if (null == OrderHeader)
                {
                    return 0;
                }
                return OrderHeader.Id;
            }

            set
            {
                // Assigning the Id already loaded is ignored, so unsaved edits survive. An Id with
                // no row gives FirstOrDefault null, which leaves OrderHeader null and makes the
                // DataSourceChanged handler return early.
                if (value != Id)
                {
                    // This assignment raises DataSourceChanged at once, so the child controls are
                    // already pointed at the new header before the bay and technician lists below
                    // are filled.
                    orderHeaderBindingSource.DataSource =
                        DataContext.OrderHeaders.Where(p => p.Id == value).FirstOrDefault();
                    // The allocation tab's combo boxes pick from the current site's schedules and
                    // technicians; their SelectedItem is bound to the header's ResourceSchedule
                    // and Technician.
                    resourceScheduleBindingSource.DataSource = CurrentSite.ResourceSchedules;
                    technicianBindingSource.DataSource = CurrentSite.Technicians;
                    // Attachments are keyed by this parent Id; ParentType is filled in on Load,
                    // and the Id is set again after saving, once a new document has one.
                    attachmentListUserControl1.ParentId = value;
                }
            }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override string DisplayText
        {
            get
            {
                // Builds the caption from document number, customer name and plate. For example,
                // number "1001", customer "Name" and plate "AB12" give "1001 Name (AB12)"; with no
                // plate the trailing space is trimmed to "1001 Name".
                var o = orderHeaderBindingSource.DataSource as OrderHeader;
                if (null == o)
                {
                    return base.DisplayText;
                }
                var s = string.Empty;
                if (!string.IsNullOrWhiteSpace(o.DocumentNumber))
                {
                    s = o.DocumentNumber + " ";
                }
                if (!string.IsNullOrWhiteSpace(o.CustomerName))
                {
                    s += o.CustomerName + " ";
                }
                if (!string.IsNullOrWhiteSpace(o.ServiceItemPlate))
                {
                    s += string.Format("({0})", o.ServiceItemPlate);
                }
                // When all three parts are blank, an estimate uses the site's new-estimate text.
                // Every other document type falls to the new-order text.
                if (string.IsNullOrWhiteSpace(s))
                {
                    if (o.DocumentType == OrderDocumentType.Estimate)
                    {
                        s = CurrentSite.NewEstimateText;
                    }
                    else
                    {
                        s = CurrentSite.NewOrderText;
                    }
                }
                s = s.Trim();
                return s;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public override bool DataContextHasUpdates
        {
            get
            {
                // Any pending change in this control's context, or in the link, line-item or
                // attachment controls, counts as unsaved. The payments and document history
                // controls are not asked.
                return base.DataContextHasUpdates
                    || customerLinkUserControl1.DataContextHasUpdates
                    || serviceItemLinkUserControl1.DataContextHasUpdates
                    || orderDetailNeedAttentionUserControl1.DataContextHasUpdates
                    || orderDetailServiceLabourUserControl1.DataContextHasUpdates
                    || orderDetailStockItemUserControl1.DataContextHasUpdates
                    || orderDetailOtherItemUserControl1.DataContextHasUpdates
                    || attachmentListUserControl1.DataContextHasUpdates;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public bool HasShopSupplyLines
        {
            get {
                // True when any of the other, service or stock line controls reports a shop-supply
                // line. updateTotals charges shop supplies only when this holds.
                if (null == OrderHeader)
                {
                    return false;
                }
                return orderDetailOtherItemUserControl1.HasShopSupplies ||
                    orderDetailServiceLabourUserControl1.HasShopSupplies ||
                    orderDetailStockItemUserControl1.HasShopSupplies;
            }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool CanCompleteOrder
        {
            get
            {
                // Completing needs a loaded, editable document in Open status with a customer
                // attached. ReadOnly here is the value OnDataChanged derived from status and role.
                if (null == OrderHeader)
                {
                    return false;
                }
                if (ReadOnly)
                {
                    return false;
                }
                if (OrderHeader.Status != OrderStatus.Open)
                {
                    return false;
                }
                if (null == OrderHeader.OrderDetailCustomer)
                {
                    return false;
                }
                if (null == OrderHeader.OrderDetailCustomer.Customer)
                {
                    return false;
                }
                return true;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public bool CanCheckoutOrder
        {
            get
            {
                // Only an invoice at PartialCheckout or a credit at RefundDue can be checked out,
                // and only by a role that may accept payments. Since OnDataChanged makes every
                // status but Open and EstimateSent read-only, ReadOnly is not tested here.
                if (null == OrderHeader)
                {
                    return false;
                }
                if (OrderHeader.DocumentType != OrderDocumentType.Invoice &&
                    OrderHeader.DocumentType != OrderDocumentType.Credit)
                {
                    return false;
                }
                if (OrderHeader.DocumentType == OrderDocumentType.Invoice &&
                    OrderHeader.Status != OrderStatus.PartialCheckout)
                {
                    return false;
                }
                if (OrderHeader.DocumentType == OrderDocumentType.Credit &&
                    OrderHeader.Status != OrderStatus.RefundDue)
                {
                    return false;
                }
                if (!Core.AuthenticatedUser.Role.CustomersCanAcceptPayment)
                {
                    return false;
                }
                
                    return true;
                
               
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public bool CanCloseEstimate
        {
            get
            {
                // Same checks as CanCompleteOrder, but the estimate must be in EstimateSent
                // status.
                if (null == OrderHeader)
                {
                    return false;
                }
                if (ReadOnly)
                {
                    return false;
                }
                if (OrderHeader.Status != OrderStatus.EstimateSent)
                {
                    return false;
                }
                if (null == OrderHeader.OrderDetailCustomer)
                {
                    return false;
                }
                if (null == OrderHeader.OrderDetailCustomer.Customer)
                {
                    return false;
                }
                return true;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public override Customer Customer
        {
            get
            {
                // Walks header, then customer detail, then customer, returning null at the first
                // missing link.
                if (null == OrderHeader)
                {
                    return null;
                }
                if (null == OrderHeader.OrderDetailCustomer)
                {
                    return null;
                }
                return OrderHeader.OrderDetailCustomer.Customer;
            }
        }

        /// <summary>
        /// Set by the caller before Add or AddEstimate; addCore prefills the customer from it when
        /// the value is above zero, and ignores null or values of 0 or less.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int? CustomerId { get; set; }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public int? ServiceItemId { get; set; }

        /// <summary>
        /// Shared start of every new document. It fills the lookup lists, creates the header and
        /// its customer detail row, and queues both for insert; nothing reaches the database until
        /// Save. Because the DataSource is assigned before the customer detail exists, the
        /// DataSourceChanged handler skips the customer and service item links for that pass, and
        /// the children see Id 0.
        /// </summary>
        private void addCore(OrderDocumentType documentType)
        {
            resourceScheduleBindingSource.DataSource = CurrentSite.ResourceSchedules;
            technicianBindingSource.DataSource = CurrentSite.Technicians;

            var o = new OrderHeader()
                {
                    Site = CurrentSite,
                    DocumentDate = DateTime.Now,
                    DocumentType = documentType
                };
            // Status is taken from the header's DefaultNewStatus only after DocumentType is set,
            // so it reflects the requested type.
            o.Status = o.DefaultNewStatus;
            orderHeaderBindingSource.DataSource = o;
            DataContext.OrderHeaders.InsertOnSubmit(o);

            // Every new document gets its customer detail row here, so setCustomer can assign
            // Customer to it without a null check.
            var c = new OrderDetailCustomer();
            DataContext.OrderDetailCustomers.InsertOnSubmit(c);
            o.OrderDetailCustomer = c;

            // The symptoms control gets the header object now, so lines added before the first
            // save attach to this header.
            orderDetailNeedAttentionUserControl1.OrderHeader = o;

            if (ServiceItemId != null)
            {
                if (ServiceItemId.Value > 0)
                {
                    // The service item is applied before the customer. setServiceItem may switch
                    // the customer to the item's owner, and the CustomerId block below then
                    // overrides it. When both are given and disagree, the explicit CustomerId
                    // wins.
                    this.setServiceItem(ServiceItemId.Value);
                    serviceItemLinkUserControl1.Id = ServiceItemId.Value;
                }
            }

            if (CustomerId != null)
            {
                if (CustomerId.Value > 0)
                {
                    setCustomer(CustomerId.Value);
                    customerLinkUserControl1.Id = CustomerId.Value;
                }
            }
            

        }

        /// <summary>
        /// A new order also starts a new Interaction on the site. ValidateItem later compares
        /// document dates within one InteractionId.
        /// </summary>
        public override void Add()
        {
            var interaction = new Interaction
            {
                Site = CurrentSite
            };
            DataContext.Interactions.InsertOnSubmit(interaction);
            addCore(OrderDocumentType.Order);
            // Assigned after addCore, because OrderHeader stays null until addCore sets the
            // DataSource.
            OrderHeader.Interaction = interaction;
        }

        /// <summary>
        /// Same steps as Add, but the new document is an estimate.
        /// </summary>
        public void AddEstimate()
        {
            var interaction = new Interaction()
            {
                Site = CurrentSite
            };
            DataContext.Interactions.InsertOnSubmit(interaction);
            addCore(OrderDocumentType.Estimate);
            OrderHeader.Interaction = interaction;
        }

        /// <summary>
        /// Builds a new document in this empty control from an existing order or estimate. Throws
        /// when the control already holds a document or the source id is missing, with the id in
        /// the exception's Data. Invoices and credits return silently, leaving the control empty.
        /// </summary>
        public void Duplicate(int id)
        {
            if (null != OrderHeader)
            {
                throw new InvalidOperationException("Duplicate called when the item is not empty.");
            }

            var p = DataContext.OrderHeaders.Where(o => o.Id == id).FirstOrDefault();
            if (null == p)
            {
                throw new InvalidOperationException("Cannot find old item to duplicate")
                {
                    Data = { { "id", id } }
                };
            }

            if (p.DocumentType != OrderDocumentType.Order && p.DocumentType != OrderDocumentType.Estimate)
            {
                return;
            }

            addCore(p.DocumentType);

            if (null != p.OrderDetailCustomer)
            {
                // The customer and service item are set on the header only; the manual handler
                // call below then pushes them into the link controls.
                setCustomer(p.OrderDetailCustomer.CustomerId);
            }
            if (null != p.OrderDetailServiceItem)
            {
                setServiceItem(p.OrderDetailServiceItem.ServiceItemId);
            }

            // The DataSourceChanged event already fired inside addCore, before the customer and
            // service item were attached, so it is run again to update the link controls and pass
            // the header to the children.
            this.orderHeaderBindingSource_DataSourceChanged(this, new EventArgs());

            this.orderDetailNeedAttentionUserControl1.Duplicate(id);
            this.orderDetailOtherItemUserControl1.Duplicate(id);
            this.orderDetailServiceLabourUserControl1.Duplicate(id);
            this.orderDetailStockItemUserControl1.Duplicate(id);

            // Header fields are copied after the line controls have had the source id. Totals are
            // copied as the source stored them, status is reset for the type, and the same
            // InteractionId is reused, so the copy joins the source's date check. DocumentLinkId
            // records where it came from.
            OrderHeader.CustomField1 = p.CustomField1;
            OrderHeader.CustomField2 = p.CustomField2;
            OrderHeader.CustomField3 = p.CustomField3;
            OrderHeader.CustomField4 = p.CustomField4;
            OrderHeader.CustomField5 = p.CustomField5;
            OrderHeader.Notes = p.Notes;
            OrderHeader.OverrideShopSupplies = p.OverrideShopSupplies;
            OrderHeader.PrintNotes = p.PrintNotes;
            OrderHeader.PurchaseOrderNumber = p.PurchaseOrderNumber;
            OrderHeader.MelriVio = p.MelriVio;
            OrderHeader.DocumentType = p.DocumentType;
            OrderHeader.Status = OrderHeader.DefaultNewStatus;
            OrderHeader.InteractionId = p.InteractionId;
            OrderHeader.Tax1 = p.Tax1;
            OrderHeader.Tax2 = p.Tax2;
            OrderHeader.TotalDiscount = p.TotalDiscount;
            OrderHeader.Total = p.Total;
            OrderHeader.TotalOther = p.TotalOther;
            OrderHeader.TotalService = p.TotalService;
            OrderHeader.TotalShopSupplies = p.TotalShopSupplies;
            OrderHeader.TotalStock = p.TotalStock;
            OrderHeader.SubTotal = p.SubTotal;
            OrderHeader.DocumentLinkId = p.Id;
        }

        /// <summary>
        /// Builds a credit for an invoice in this empty control. The user is asked first, so
        /// declining returns even before the emptiness check. Non-invoices return silently, and an
        /// invoice already Credited only shows a warning. Every money field is negated; for
        /// example, an invoice with Total 115.00 and Tax1 15.00 gives a credit with Total -115.00
        /// and Tax1 -15.00.
        /// </summary>
        public void Credit(int id)
        {
            if (MessageBox.Show(string.Format(Resources.ConfirmCreditText, CurrentSite.DocumentType.InvoiceText), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
            {
                return;
            }

            if (null != OrderHeader)
            {
                throw new InvalidOperationException("Credit called when the Order is not empty.");
            }

            var p = DataContext.OrderHeaders.Where(o => o.Id == id).FirstOrDefault();
            if (null == p)
            {
                throw new InvalidOperationException("Cannot find item to credit")
                {
                    Data = { { "id", id } }
                };
            }

            if (p.DocumentType != OrderDocumentType.Invoice)
            {
                return;
            }

            if (p.Status == OrderStatus.Credited)
            {
                MessageBox.Show(string.Format(Resources.CannotCreditTwice, CurrentSite.DocumentType.InvoiceText), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            addCore(OrderDocumentType.Credit);

            if (null != p.OrderDetailCustomer)
            {
                setCustomer(p.OrderDetailCustomer.CustomerId);
            }
            if (null != p.OrderDetailServiceItem)
            {
                setServiceItem(p.OrderDetailServiceItem.ServiceItemId);
            }

            this.orderHeaderBindingSource_DataSourceChanged(this, new EventArgs());

            this.orderDetailNeedAttentionUserControl1.Credit(id);
            this.orderDetailOtherItemUserControl1.Credit(id);
            this.orderDetailServiceLabourUserControl1.Credit(id);
            this.orderDetailStockItemUserControl1.Credit(id);

            OrderHeader.CustomField1 = p.CustomField1;
            OrderHeader.CustomField2 = p.CustomField2;
            OrderHeader.CustomField3 = p.CustomField3;
            OrderHeader.CustomField4 = p.CustomField4;
            OrderHeader.CustomField5 = p.CustomField5;
            OrderHeader.DocumentLinkId = p.Id;
            OrderHeader.Notes = p.Notes;
            OrderHeader.OverrideShopSupplies = p.OverrideShopSupplies;
            OrderHeader.PrintNotes = p.PrintNotes;
            OrderHeader.PurchaseOrderNumber = p.PurchaseOrderNumber;
            OrderHeader.MelriVio = p.MelriVio;

            OrderHeader.Tax1 = -p.Tax1;
            OrderHeader.Tax2 = -p.Tax2;
            OrderHeader.TotalDiscount = -p.TotalDiscount;
            OrderHeader.Total = -p.Total;
            OrderHeader.TotalOther = -p.TotalOther;
            OrderHeader.TotalService = -p.TotalService;
            OrderHeader.TotalShopSupplies = -p.TotalShopSupplies;
            OrderHeader.TotalStock = -p.TotalStock;
            OrderHeader.SubTotal = -p.SubTotal;

            // The source invoice is tracked by the same DataContext, so this change is written by
            // the first Save below.
            p.Status = OrderStatus.Credited;
            OrderHeader.InteractionId = p.InteractionId;

            // Sets the status the first Save stores. Zero total gives FullCheckout, and an invoice
            // with no payments gives Closed, which wins when both apply. Either way, the status is
            // set to Closed before the second Save.
            if (OrderHeader.Total == 0)
            {
                OrderHeader.Status = OrderStatus.FullCheckout;
               
            }

            if (p.OrderCheckoutDetails.Count == 0)
            {
                OrderHeader.Status = OrderStatus.Closed;
            }

            // This first Save gives the credit its DocumentNumber (in OnBeforeSaveChanges) and its
            // database Id. The reversal rows below need both, in Reference and in OrderHeaderId.
            this.Save();

            // Each invoice payment gets a negative twin on the credit, with payment type Credit
            // and the original type kept in OriginalPaymentTypeId; a 50.00 payment becomes -50.00
            // today.
            foreach(var d in p.OrderCheckoutDetails)
            {
                var reversal = new OrderCheckoutDetail()
                {
                    Amount = -d.Amount,
                    CheckoutDate = DateTime.Now,
                    PaymentTypeId = PaymentTypeWrapper.GetId(PaymentTypeKind.Credit),
                    OriginalPaymentTypeId = d.PaymentTypeId,
                    CreditCardId = d.CreditCardId,
                    CustomerId = d.CustomerId,
                    Notes = d.Notes,
                    Reference = d.Reference,
                    ServiceItemId = d.ServiceItemId,
                    UpgradeId = d.UpgradeId
                };


                OrderHeader.OrderCheckoutDetails.Add(reversal);
            }

            // Each receivable transaction of the invoice gets a negated copy under the credit's
            // customer. Its Reference joins the credit number and the original reference with ",
            // ", as in "N1, R1".
            foreach (var t in p.TransactionArHeaders)
            {
                var creditTransaction = 
                    new TransactionArHeader()
                    {
                        Amount = -t.Amount,
                        CreditCardId = t.CreditCardId,
                        CurrentBalance = 0,
                        PaymentTypeId = PaymentTypeWrapper.GetId(PaymentTypeKind.Credit),
                        Notes = t.Notes,
                        Reference = string.Join(", ", new[] { OrderHeader.DocumentNumber, t.Reference }),
                        SiteId = CurrentSiteId,
                        SubLedger = t.SubLedger,
                        TransactionDate = DateTime.Now,
                        TransactionTypeId = TransactionTypeWrapper.GetId(TransactionTypeKind.Credit),
                        CustomerId = OrderHeader.OrderDetailCustomer.CustomerId
                    };
                OrderHeader.TransactionArHeaders.Add(creditTransaction);

                // Each detail line is negated as well and points back to the original transaction
                // through RelatedTransactionArHeaderId.
                foreach(var detail in t.TransactionArDetails)
                {
                    var creditDetail = new TransactionArDetail()
                    {
                        Amount = -detail.Amount,
                        Notes = detail.Notes,
                        OrderHeaderId = OrderHeader.Id,
                        Reference = string.Join(", ", new[] { OrderHeader.DocumentNumber, detail.Reference }),
                        TransactionDate = DateTime.Now,
                        TransactionTypeId = TransactionTypeWrapper.GetId(TransactionTypeKind.Credit),
                        RelatedTransactionArHeaderId = t.Id
                    };
                    creditTransaction.TransactionArDetails.Add(creditDetail);
                }

                // The original transaction's balance is set to zero along with the new credit
                // transaction's balance.
                t.CurrentBalance = 0;
            }

            OrderHeader.Status = OrderStatus.Closed;

            // The second Save writes the reversals and the Closed status.
            this.Save();
        }

        /// <summary>
        /// Fires when the bound header reports a change, so each edit in a bound field leads to
        /// OnDataChanged and a fresh totals pass.
        /// </summary>
        private void orderHeaderBindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            this.OnDataChanged();
        }


        /// <summary>
        /// Subscribes the link controls' DataSourceChanged to the handlers that copy the picked
        /// customer or service item into the header.
        /// </summary>
        private void wireEvents()
        {
            customerLinkUserControl1.DataSourceChanged += new EventHandler(customerLinkUserControl1_DataSourceChanged);
            serviceItemLinkUserControl1.DataSourceChanged += new EventHandler(serviceItemLinkUserControl1_DataSourceChanged);
        }

        /// <summary>
        /// Throws a ValidationException at the first broken rule: there must be a customer, a
        /// document date, and a date no later than today. The date must also be no earlier than the
        /// latest date among other documents of the same interaction. Only the Date part is
        /// compared, so the same day passes. Line controls are checked next, and the base check
        /// runs last.
        /// </summary>
        public override void ValidateItem()
        {
            if (null == OrderHeader)
            {
                return;
            }

            if (null == OrderHeader.OrderDetailCustomer || null == OrderHeader.OrderDetailCustomer.Customer)
            {
                throw new ValidationException("Customer cannot be empty.");
            }

            if (null == OrderHeader.DocumentDate)
            {
                throw new ValidationException("Document date cannot be empty.");
            }
            if (OrderHeader.DocumentDate.Value.Date > DateTime.Now.Date)
            {
                throw new ValidationException("Document date cannot be after today.");
            }

            var i = DataContext.Interactions.Where(p => p.Id == OrderHeader.InteractionId).FirstOrDefault();
            if (null != i)
            {
                // Example: if an estimate in this interaction is dated two days ago, an order
                // dated three days ago fails, while one dated two days ago or later passes.
                var dates = i.OrderHeaders.Where(p => p.Id != OrderHeader.Id).Select(p => p.DocumentDate);
                if (null != dates) {
                    if (dates.Count() > 0)
                    {
                        
                        var latestPreviousDate = dates.Max().Value.Date;
                        if (OrderHeader.DocumentDate.Value.Date < latestPreviousDate)
                        {
                            throw new ValidationException("Document date cannot be earlier than previous documents.");
                        }
                    }
                }
            }

            this.orderDetailNeedAttentionUserControl1.ValidateItem();
            this.orderDetailServiceLabourUserControl1.ValidateItem();
            this.orderDetailStockItemUserControl1.ValidateItem();
            this.orderDetailOtherItemUserControl1.ValidateItem();

            base.ValidateItem();
        }

        /// <summary>
        /// Turns the estimate into an order after one confirmation, plus a second when the total is
        /// zero. The estimate is saved first so the duplicate copies stored data. The new document
        /// is built and saved in another OrderForm, the estimate is marked EstimateConverted, the
        /// new form is shown and this one asks to close. The cursor is reset even on an exception,
        /// but close is requested only on success.
        /// </summary>
        public void ConvertToOrder()
        {
            if (null == OrderHeader)
            {
                return;
            }
            

            

            if (MessageBox.Show(string.Format(Resources.ConfirmConvertEstimateText, CurrentSite.EstimateText, CurrentSite.OrderText), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
            {
                return;
            }

            if (OrderHeader.Total == 0)
            {
                if (MessageBox.Show(string.Format(Resources.ConfirmConvertZeroEstimateText, CurrentSite.EstimateText), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
                {
                    return;
                }
            }

            try
            {
                this.Save();

                Cursor = Cursors.WaitCursor;

                var newForm = new OrderForm();
                newForm.Duplicate(Id);
                var c = newForm.DataItemControl as OrderUserControl;
                var o = c.OrderHeader;
                // Duplicate created the copy as an estimate, so the type is changed and its
                // default status taken again for the new type.
                o.DocumentType = OrderDocumentType.Order;
                o.Status = o.DefaultNewStatus;
                o.DocumentLinkId = Id;
                c.Save();

                OrderHeader.Status = OrderStatus.EstimateConverted;
                this.Save();

                newForm.Show();
            }
            finally
            {
                Cursor = Cursors.Default;
            }

            this.OnCloseRequested();
        }

        /// <summary>
        /// Asks for confirmation, marks the estimate EstimateCancelled, saves and requests close;
        /// the wait cursor is reset in finally.
        /// </summary>
        public void CancelEstimate()
        {
            if (MessageBox.Show(string.Format(Resources.ConfirmCancelEstimateText, CurrentSite.EstimateText), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
            {
                return;
            }

            try
            {
                Cursor = Cursors.WaitCursor;

                OrderHeader.Status = OrderStatus.EstimateCancelled;
                this.Save();
                this.OnCloseRequested();
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Runs on each DataSource change. Each line control gets both the Id, which it uses to
        /// load its rows, and the header object, which new lines attach to. For a document not yet
        /// saved the Id is 0. The payments and history controls get the same Id.
        /// </summary>
        private void orderHeaderBindingSource_DataSourceChanged(object sender, EventArgs e)
        {
            if (null == OrderHeader)
            {
                return;
            }

            if (null != OrderHeader.OrderDetailCustomer)
            {
                customerLinkUserControl1.Id = OrderHeader.OrderDetailCustomer.Customer.Id;
            }
            if (null != OrderHeader.OrderDetailServiceItem)
            {
                serviceItemLinkUserControl1.Id = OrderHeader.OrderDetailServiceItem.ServiceItem.Id;
            }


            orderDetailNeedAttentionUserControl1.Id = OrderHeader.Id;
            orderDetailNeedAttentionUserControl1.OrderHeader = OrderHeader;

            orderDetailServiceLabourUserControl1.Id = OrderHeader.Id;
            orderDetailServiceLabourUserControl1.OrderHeader = OrderHeader;

            orderDetailStockItemUserControl1.Id = OrderHeader.Id;
            orderDetailStockItemUserControl1.OrderHeader = OrderHeader;

            orderDetailOtherItemUserControl1.Id = OrderHeader.Id;
            orderDetailOtherItemUserControl1.OrderHeader = OrderHeader;

            checkoutHistoryUserControl1.Id = OrderHeader.Id;

            documentHistoryUserControl1.DocumentId = OrderHeader.Id;

            // Derives read-only state, visible tabs and totals for the document just loaded.
            OnDataChanged();

            wireEvents();
        }

    
        /// <summary>
        /// A customer picked in the link control is copied into the header.
        /// </summary>
        private void customerLinkUserControl1_DataSourceChanged(object sender, EventArgs e)
        {
            var c = customerLinkUserControl1;
            setCustomer(c.Id);
        }

        /// <summary>
        /// A service item picked in the link control is copied into the header.
        /// </summary>
        private void serviceItemLinkUserControl1_DataSourceChanged(object sender, EventArgs e)
        {
            var c = serviceItemLinkUserControl1;
            setServiceItem(c.Id);
        }

        /// <summary>
        /// Loads the customer by id. When no row matches, CustomerName becomes empty and Customer
        /// null. The id also goes to the service item link, and the reminder list is rebuilt. It
        /// needs the customer detail row that addCore or a loaded document provides.
        /// </summary>
        private void setCustomer(int id)
        {
            var c = DataContext.Customers.Where(p => p.Id == id).FirstOrDefault();
            OrderHeader.CustomerName = null == c ? string.Empty : c.FullName;
            OrderHeader.OrderDetailCustomer.Customer = c;
            
            serviceItemLinkUserControl1.CustomerId = id;

            displayReminders();

        }

        /// <summary>
        /// Creates the service item detail row on first use. It copies the item's counter only when
        /// the document is editable, and stores the plate for the caption. When the item belongs to
        /// another customer, the customer follows it; for example, an item owned by customer 7 on a
        /// document with customer 3 switches both header and link to 7.
        /// </summary>
        private void setServiceItem(int id)
        {
            if (null == OrderHeader.OrderDetailServiceItem)
            {
                var d = new OrderDetailServiceItem();
                DataContext.OrderDetailServiceItems.InsertOnSubmit(d);
                OrderHeader.OrderDetailServiceItem = d;
            }
            var s = DataContext.ServiceItems.Where(p => p.Id == id).FirstOrDefault();
            if (!ReadOnly && null != s && null != OrderHeader.OrderDetailServiceItem)
            {
                OrderHeader.OrderDetailServiceItem.Counter = s.Counter;
            }
            OrderHeader.ServiceItemPlate = null == s ? string.Empty : s.PlateNumber;
            OrderHeader.OrderDetailServiceItem.ServiceItem = s;

            if (null != s && (null == OrderHeader.OrderDetailCustomer.Customer || s.CustomerId != OrderHeader.OrderDetailCustomer.CustomerId))
            {
                setCustomer(s.CustomerId);
                customerLinkUserControl1.Id = s.CustomerId;
            }

            // A read-only document shows the counter stored with it rather than the service item's
            // current one.
            if (ReadOnly && null != OrderHeader.OrderDetailServiceItem)
            {
                serviceItemLinkUserControl1.OverrideCounter(OrderHeader.OrderDetailServiceItem.Counter);
            }
        }

        /// <summary>
        /// Link controls save their own edits first. For an editable document, the service item's
        /// current counter is then copied to the detail row, while a read-only document keeps its
        /// stored counter. A blank number gets the next number for the document type from a
        /// separate connection, so a saved document keeps its number.
        /// </summary>
        protected override void OnBeforeSaveChanges(CancelEventArgs e)
        {

            this.customerLinkUserControl1.Save();
            this.serviceItemLinkUserControl1.Save();
            if (!this.ReadOnly)
            {
                if (OrderHeader.OrderDetailServiceItem != null)
                {
                    OrderHeader.OrderDetailServiceItem.Counter = this.serviceItemLinkUserControl1.ServiceItem.Counter;
                }
            }

            // Document numbers should only be supplied when we are actually saving the document.
            if (String.IsNullOrWhiteSpace(OrderHeader.DocumentNumber))
            {
                OrderHeader.DocumentNumber = new CompanyControls(Settings.Default.ConnectionString, CurrentSiteId).NextDocumentNumber(OrderHeader.DocumentType);
            }
            base.OnBeforeSaveChanges(e);
        }

        /// <summary>
        /// Line controls and attachments save after the header, so a new header already has its
        /// database Id for them. If any context still reports changes afterwards, Save runs again.
        /// </summary>
        protected override void OnAfterSaveChanges()
        {
             ActiveControl = melriVioTextBox;
            melriVioTextBox.Focus();
            orderDetailNeedAttentionUserControl1.Save();
            orderDetailServiceLabourUserControl1.Save();
            orderDetailStockItemUserControl1.Save();
            orderDetailOtherItemUserControl1.Save();
            this.attachmentListUserControl1.ParentId = OrderHeader.Id;
            this.attachmentListUserControl1.Save();
            // A new document has its Id only now, so its payments and related documents are listed again.
            checkoutHistoryUserControl1.Id = OrderHeader.Id;
            documentHistoryUserControl1.DocumentId = OrderHeader.Id;
            base.OnAfterSaveChanges();

            if (DataContextHasUpdates)
            {
                this.Save();
            }

            
        }

        /// <summary>
        /// Tax labels are refreshed for each document, then editability, tabs, totals and panels
        /// follow from status and type. Tab pages are only removed here; nothing in this control
        /// adds them back. Totals are recomputed only for editable documents, so invoices, credits
        /// and closed documents keep their stored figures.
        /// </summary>
        protected override void OnDataChanged()
        {
            this.updateTaxDisplay();
            if (null != OrderHeader)
            {
                // Only Open and EstimateSent documents can be edited. The user's role can then lock
                // estimates or orders further.
                var editable = OrderHeader.Status == OrderStatus.Open || OrderHeader.Status == OrderStatus.EstimateSent;
                ReadOnly = !editable;
                if (!ReadOnly)
                {
                    // Types other than estimate and order keep the status-based value.
                    switch (OrderHeader.DocumentType)
                    {
                        case OrderDocumentType.Estimate:
                            ReadOnly = !Core.AuthenticatedUser.Role.OrdersCanEditEstimate;
                            break;
                        case OrderDocumentType.Order:
                            ReadOnly = !Core.AuthenticatedUser.Role.OrdersCanEditOrder;
                            break;
                    }
                }

                // The payments tab stays only for statuses that can carry payments:
                // ChargedToAccount, FullCheckout, Credited, Closed and PartialCheckout.
                if (OrderHeader.Status != OrderStatus.ChargedToAccount && OrderHeader.Status != OrderStatus.FullCheckout && OrderHeader.Status != OrderStatus.Credited && OrderHeader.Status != OrderStatus.Closed && OrderHeader.Status != OrderStatus.PartialCheckout)
                {
                    orderTabControl.TabPages.Remove(paymentsTabPage);
                    
                }

                if (OrderHeader.Status != OrderStatus.Void)
                {
                    this.orderTabControl.TabPages.Remove(this.voidTabPage);
                }

                if (OrderHeader.DocumentType != OrderDocumentType.Order)
                {
                    this.orderTabControl.TabPages.Remove(this.allocationTabPage);
                }

                if (editable)
                {
                    updateTotals();
                }

                // The Paid and Due panel shows only for an invoice at PartialCheckout, and the
                // Balance panel only for an invoice charged to account or fully checked out.
                balancePanel.Visible = OrderHeader.DocumentType == OrderDocumentType.Invoice && OrderHeader.Status == OrderStatus.PartialCheckout;
                arPanel.Visible = OrderHeader.DocumentType == OrderDocumentType.Invoice &&
                    (OrderHeader.Status == OrderStatus.ChargedToAccount ||
                    OrderHeader.Status == OrderStatus.FullCheckout);

            }
            // The service tab is removed for any document when the site has no labour items.
            if (CurrentSite.LabourItems.Count == 0)
            {
                orderTabControl.TabPages.Remove(serviceTabPage);
            }
            base.OnDataChanged();
        }

        /// <summary>
        /// Skipped in the designer; otherwise attachments are tied to the "OrderHeader" parent type
        /// and focus starts on the tabs.
        /// </summary>
        private void OrderUserControl_Load(object sender, EventArgs e)
        {
            if (IsDesignMode)
            {
                return;
            }
            attachmentListUserControl1.ParentType = typeof(OrderHeader).Name;
            ActiveControl = orderTabControl;
            orderTabControl.Focus();

            
        }

        /// <summary>
        /// Label names come from the active tax profile. Tax2 is hidden entirely when the profile
        /// defines no second tax, and the line controls update their own columns the same way.
        /// </summary>
        private void updateTaxDisplay()
        {
            tax1Label.Text = ActiveTaxProfile.Tax1Name + ":";
            tax2Label.Text = ActiveTaxProfile.Tax2Name + ":";
            tax2Label.Visible = ActiveTaxProfile.Tax2Defined;
            tax2TextBox.Visible = ActiveTaxProfile.Tax2Defined;

            this.orderDetailOtherItemUserControl1.UpdateTaxDisplay();
            this.orderDetailServiceLabourUserControl1.UpdateTaxDisplay();
            this.orderDetailStockItemUserControl1.UpdateTaxDisplay();
        }

        


        /// <summary>
        /// Reloads the customer from the database, overwriting values held in memory, so the
        /// Tax1Exempt and Tax2Exempt flags that updateTotals reads match what is stored.
        /// </summary>
        private void customerLinkUserControl1_DataChanged(object sender, EventArgs e)
        {
            if (OrderHeader.OrderDetailCustomer != null && OrderHeader.OrderDetailCustomer.Customer != null)
            {
                DataContext.Refresh(RefreshMode.OverwriteCurrentValues, OrderHeader.OrderDetailCustomer.Customer);   
            }
            OnDataChanged();
        }

        private void serviceItemLinkUserControl1_DataChanged(object sender, EventArgs e)
        {
            OnDataChanged();
        }

        /// <summary>
        /// Derives every header total from the line controls. Each header property is written only
        /// when the new value differs, so a repeated pass that finds the same values changes
        /// nothing. TotalDiscount is recorded but not subtracted here.
        /// </summary>
        private void updateTotals()
        {
            if (null == OrderHeader)
            {
                return;
            }

            var totalService = orderDetailServiceLabourUserControl1.Total;
            var totalServiceDiscount = orderDetailServiceLabourUserControl1.TotalDiscount;
            if (OrderHeader.TotalService != totalService)
            {
                OrderHeader.TotalService = totalService;
            }

            var totalStock = orderDetailStockItemUserControl1.Total;
            var totalStockDiscount = orderDetailStockItemUserControl1.TotalDiscount;
            if (OrderHeader.TotalStock != totalStock)
            {
                OrderHeader.TotalStock = totalStock;
            }

            var totalOther = orderDetailOtherItemUserControl1.Total;
            var totalOtherDiscount = orderDetailOtherItemUserControl1.TotalDiscount;
            if (OrderHeader.TotalOther != totalOther)
            {
                OrderHeader.TotalOther = totalOther;
            }

            var totalDiscount = totalServiceDiscount + totalStockDiscount + totalOtherDiscount;
            if (OrderHeader.TotalDiscount != totalDiscount)
            {
                OrderHeader.TotalDiscount = totalDiscount;
            }

            // The subtotal before shop supplies uses the header totals just written; for example,
            // service 100.00, stock 50.00 and other 10.00 give 160.00.
            var subTotal = OrderHeader.TotalService + OrderHeader.TotalStock + OrderHeader.TotalOther;
            var shopSupplies = 0m;

            // Shop supplies are charged only when the site has a method and some line is marked
            // for them. Absolute uses the rate as an amount. The percentage methods apply rate/100
            // to the subtotal, service total or stock total; for example, 10 on the 160.00
            // subtotal gives 16.00.
            if (CurrentSite.Setting.ShopSuppliesCalculationMethod != ShopSupplyCalculation.None && this.HasShopSupplyLines)
            {
                if (CurrentSite.Setting.ShopSuppliesCalculationMethod == ShopSupplyCalculation.Absolute)
                {
                    shopSupplies = (decimal)CurrentSite.Setting.ShopSuppliesRate;
                }
                if (CurrentSite.Setting.ShopSuppliesCalculationMethod == ShopSupplyCalculation.Percentage)
                {
                    shopSupplies = subTotal * (decimal)(CurrentSite.Setting.ShopSuppliesRate / 100d);
                }
                if (CurrentSite.Setting.ShopSuppliesCalculationMethod == ShopSupplyCalculation.PercentageServices)
                {
                    shopSupplies = totalService * (decimal)(CurrentSite.Setting.ShopSuppliesRate / 100d);
                }
                if (CurrentSite.Setting.ShopSuppliesCalculationMethod == ShopSupplyCalculation.PercentageStock)
                {
                    shopSupplies = totalStock * (decimal)(CurrentSite.Setting.ShopSuppliesRate / 100d);
                }

                // A positive maximum caps the amount and a positive minimum then raises it, so the
                // minimum wins if it is above the maximum. For example, 16.00 with maximum 12
                // becomes 12.00, and 3.00 with minimum 5 becomes 5.00.
                if (CurrentSite.Setting.ShopSuppliesMax > 0 && shopSupplies > CurrentSite.Setting.ShopSuppliesMax)
                {
                    shopSupplies = CurrentSite.Setting.ShopSuppliesMax;
                }

                if (CurrentSite.Setting.ShopSuppliesMin > 0 && shopSupplies < CurrentSite.Setting.ShopSuppliesMin)
                {
                    shopSupplies = CurrentSite.Setting.ShopSuppliesMin;
                }

                // Rounded to cents with the configured midpoint rule.
                shopSupplies = Math.Round(shopSupplies, 2, Settings.Default.RoundingMethod);

            }

            // With override on, the amount typed into the field is kept and still added to the
            // subtotal; without it, the computed amount replaces the stored one.
            if (OrderHeader.OverrideShopSupplies)
            {
                shopSupplies = OrderHeader.TotalShopSupplies;
            }

            if (!OrderHeader.OverrideShopSupplies && OrderHeader.TotalShopSupplies != shopSupplies)
            {
                OrderHeader.TotalShopSupplies = shopSupplies;
            }

            subTotal += shopSupplies;
            if (OrderHeader.SubTotal != subTotal)
            {
                OrderHeader.SubTotal = subTotal;
            }

            var tax1 = 0m;
            var tax2 = 0m;

            // Shop supplies are taxed only if sales category 1 carries each tax. The amount is
            // multiplied directly by the profile's percent values, and with Tax2OnTax1 the second
            // tax is applied to supplies plus the first tax.
            var tax1Rate = CurrentSite.Setting.SalesCategory1.Tax1 ? ActiveTaxProfile.Tax1Percent : 0m;
            var tax2Rate = CurrentSite.Setting.SalesCategory1.Tax2 ? ActiveTaxProfile.Tax2Percent : 0m;

            var tax2OnTax1 = ActiveTaxProfile.Tax2OnTax1;

            tax1 = shopSupplies * tax1Rate;
            tax2 = tax2OnTax1 ? (shopSupplies + tax1) * tax2Rate : shopSupplies * tax2Rate;

            tax1 = Math.Round(tax1, 2, MelriVio.Properties.Settings.Default.RoundingMethod);
            tax2 = Math.Round(tax2, 2, MelriVio.Properties.Settings.Default.RoundingMethod);

            // Header taxes are the line controls' tax totals plus the shop-supply tax. A customer
            // exempt from a tax has that whole tax set to zero, line taxes included.
            var calculatedTax1 =
                orderDetailServiceLabourUserControl1.TotalTax1 +
                orderDetailStockItemUserControl1.TotalTax1 +
                orderDetailOtherItemUserControl1.TotalTax1 +
                tax1;
            var calculatedTax2 = 
                orderDetailServiceLabourUserControl1.TotalTax2 +
                orderDetailStockItemUserControl1.TotalTax2 +
                orderDetailOtherItemUserControl1.TotalTax2 +
                tax2;

            if (null != OrderHeader.OrderDetailCustomer && null != OrderHeader.OrderDetailCustomer.Customer)
            {
                if (OrderHeader.OrderDetailCustomer.Customer.Tax1Exempt)
                {
                    calculatedTax1 = 0m;
                }
                if (OrderHeader.OrderDetailCustomer.Customer.Tax2Exempt)
                {
                    calculatedTax2 = 0m;
                }
            }
            if (OrderHeader.Tax1 != calculatedTax1)
            {
                OrderHeader.Tax1 = calculatedTax1;
            }
            if (OrderHeader.Tax2 != calculatedTax2)
            {
                OrderHeader.Tax2 = calculatedTax2;
            }

            // Total is SubTotal plus both taxes; for example, 176.00 + 8.80 + 0 gives 184.80.
            var calculatedTotal = OrderHeader.SubTotal + OrderHeader.Tax1 + OrderHeader.Tax2;
            if (OrderHeader.Total != calculatedTotal)
            {
                OrderHeader.Total = calculatedTotal;
            }
        }

        /// <summary>
        /// Shared DataChanged handler of the four line-item controls; any line edit recomputes the
        /// totals.
        /// </summary>
        private void childControlDataChanged(object sender, EventArgs e)
        {
            OnDataChanged();
        }

        /// <summary>
        /// Confirms, saves the order and builds its invoice as a copy in a new OrderForm. A zero
        /// total starts the invoice at FullCheckout, and any other total at PartialCheckout, the
        /// status CanCheckoutOrder accepts. The order becomes Invoiced, the invoice form is shown
        /// and this control asks to close, only when no exception occurred.
        /// </summary>
        public void CompleteOrder()
        {
            if (MessageBox.Show(Resources.ConfirmCompleteOrderText, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
            {
                return;
            }

            try
            {
                Cursor = Cursors.WaitCursor;

                this.Save();

                var newForm = new OrderForm();
                newForm.Duplicate(Id);
                var c = newForm.DataItemControl as OrderUserControl;
                var o = c.OrderHeader;
                o.DocumentType = OrderDocumentType.Invoice;

                if (o.Total == 0)
                {
                    o.Status = OrderStatus.FullCheckout;
                    
                }
                else
                {
                    o.Status = OrderStatus.PartialCheckout;
                }

                o.DocumentLinkId = Id;
                c.Save();

                OrderHeader.Status = OrderStatus.Invoiced;
                this.Save();

                newForm.Show();
            }
            finally
            {
                Cursor = Cursors.Default;
            }

            OnCloseRequested();

        }

        /// <summary>
        /// Saves first, so the checkout dialog, which gets only the Id, works on stored data.
        /// Returns true only when the dialog ends with OK.
        /// </summary>
        public bool CheckoutOrder()
        {
            this.Save();
            
                var f = new CheckoutForm();
                f.OrderId = Id;

                return f.ShowDialog() == DialogResult.OK;
            
        }

        /// <summary>
        /// Pushes read-only state to the link and line controls and to the header inputs. Totals
        /// and allocation panels and the date picker are disabled rather than made read-only.
        /// Attachments and history are left as they are.
        /// </summary>
        protected override void OnReadOnlyChanged()
        {
            if (null == OrderHeader)
            {
                return;
            }

            customerLinkUserControl1.ReadOnly = ReadOnly;
            serviceItemLinkUserControl1.ReadOnly = ReadOnly;
            orderDetailNeedAttentionUserControl1.ReadOnly = this.ReadOnly;
            orderDetailOtherItemUserControl1.ReadOnly = this.ReadOnly;
            orderDetailServiceLabourUserControl1.ReadOnly = this.ReadOnly;
            orderDetailStockItemUserControl1.ReadOnly = this.ReadOnly;
            melriVioTextBox.ReadOnly = this.ReadOnly;
            printNotesCheckBox.Enabled = !this.ReadOnly;
            notesTextBox.ReadOnly = this.ReadOnly;
            purchaseOrderNumberTextBox.ReadOnly = this.ReadOnly;
            totalsPanel.Enabled = !ReadOnly;
            allocationPanel.Enabled = !ReadOnly;
            documentDateDateTimePicker.Enabled = !ReadOnly;
            base.OnReadOnlyChanged();
        }

        private void customerLinkUserControl1_Collapse(object sender, EventArgs e)
        {
            collapseHeaderPanel();
        }

        private void serviceItemLinkUserControl1_Collapse(object sender, EventArgs e)
        {
            collapseHeaderPanel();
        }

        /// <summary>
        /// Grows the header area to fit both link controls and the divider, but never below the
        /// order header panel. For example, 29 + 130 + 7 = 166 against 85 gives 166.
        /// </summary>
        private void collapseHeaderPanel()
        {
            var newHeight = orderHeaderPanel.Height;
            
            var neededHeight = customerLinkUserControl1.Height + serviceItemLinkUserControl1.Height + dottedLine1.Height;
            if (neededHeight > newHeight)
            {
                newHeight = neededHeight;
            }
            panel2.Height = newHeight;
        }

        /// <summary>
        /// Clears the list first, so a document with no service item shows no reminders.
        /// </summary>
        private void displayReminders()
        {
            listView1.Items.Clear();
            if (null == OrderHeader)
            {
                return;
            }
            if (null == OrderHeader.OrderDetailServiceItem)
            {
                return;
            }
            if (OrderHeader.OrderDetailServiceItem.ServiceItemId == 0)
            {
                return;
            }

            //load active reminders from the database
            var a = DataContext.OrderDetailNeedAttentions
                .Where(p => p.ShowAlert == true)
                .Where(p => !p.Resolved)
                .Where(p => p.OrderHeader.OrderDetailServiceItem.ServiceItemId == OrderHeader.OrderDetailServiceItem.ServiceItemId)
                .Where(p => p.OrderHeader.Id != OrderHeader.Id)
                .Where(p => p.OrderHeader.DocumentTypeId == (int)OrderDocumentType.Order)
                .OrderBy(p => p.Id);

            // Each reminder's Tag holds its need-attention Id, which the context menu handlers use
            // to look it up again.
            foreach (var n in a)
            {
                var i = new ListViewItem(n.Description);
                i.Tag = n.Id;
                i.ImageIndex = 0;
                listView1.Items.Add(i);
            }
        }

        /// <summary>
        /// Opens the source document of each selected reminder in its own OrderForm, under an
        /// hourglass.
        /// </summary>
        private void openOrderToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (listView1.SelectedItems.Count == 0)
            {
                return;
            }

            using (var h = new Hourglass())
            {
                foreach (ListViewItem i in listView1.SelectedItems)
                {
                    var id = (int)i.Tag;
                    var n = DataContext.OrderDetailNeedAttentions.Where(p => p.Id == id).FirstOrDefault();
                    if (null != n)
                    {
                        var f = new OrderForm();
                        f.Id = n.OrderHeaderId;
                        f.Show();
                    }
                }
            }
        }

        /// <summary>
        /// Marks selected reminders resolved in this context; the change is written by this
        /// document's next Save.
        /// </summary>
        private void markResolvedToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (listView1.SelectedItems.Count == 0)
            {
                return;
            }

            // The index advances only when nothing is removed, because removal shifts the next
            // item into slot i. With A selected and B not, A is removed at index 0 and B, now at
            // 0, is checked next.
            for (var i = 0; i < listView1.Items.Count; )
            {
                var l = listView1.Items[i];
                if (l.Selected)
                {
                    var id = (int)l.Tag;
                    var n = DataContext.OrderDetailNeedAttentions.Where(p => p.Id == id).FirstOrDefault();
                    if (null != n)
                    {
                        n.Resolved = true;
                        l.Remove();
                        OnDataChanged();
                    }
                    else 
                    {
                        i++;
                    }
                }
                else
                {
                    i++;
                }
            }

            
        }

        /// <summary>
        /// Deleting is refused outright for every document.
        /// </summary>
        protected override void DeleteEntity()
        {
            throw new InvalidOperationException("Deleting an order is not allowed.");
        }

        /// <summary>
        /// Lets the owning form start the customer search as if its button were clicked.
        /// </summary>
        public void ClickFindCustomerButton()
        {
            customerLinkUserControl1.RaiseFindButtonClick();
        }

        /// <summary>
        /// Opens the clicked related document in a new OrderForm.
        /// </summary>
        private void documentHistoryUserControl1_DocumentClick(object sender, DocumentClickEventArgs e)
        {
            var f = new OrderForm();
            f.Id = e.DocumentId;
            f.Show();
        }

        private void attachmentListUserControl1_DataChanged(object sender, EventArgs e)
        {
            OnDataChanged();
        }

        /// <summary>
        /// Saves pending edits first, since the report reads the database through the connection
        /// string. A technician copy is allowed only for orders. A custom customer report that
        /// fails to load shows its message and stops. The email subject, file name and body are
        /// built from the document, and the cursor is reset in finally.
        /// </summary>
        public void PrintPreview(PrintPreviewAction action, PrintPreviewTarget target)
        {
            try
            {
                if (this.DataContextHasUpdates)
                {
                    this.Save();
                }

                if (target == PrintPreviewTarget.Technician && OrderHeader.DocumentType != OrderDocumentType.Order)
                {
                    MessageBox.Show(
                        string.Format("You cannot print a {0} for this type of document ({1}).", CurrentSite.RepairOrderText, OrderHeader.DocumentTypeDescription), Application.ProductName,
                        MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }

                Cursor = Cursors.WaitCursor;

               
                ReportBase r = null;

                switch (target)
                {
                    case PrintPreviewTarget.Customer:
                        // A blank report setting selects the built-in customer layout; otherwise
                        // the configured type and name are loaded.
                        if (string.IsNullOrWhiteSpace(Program.CurrentSite.Setting.CustomerInvoiceReport))
                        {
                            r = new MelriVio.Reporting.CoreReports.Sales.DocumentCustomerStyle1();
                        }
                        else
                        {
                            try
                            {
                                r = ReportBase.GetInvoiceReport(Program.CurrentSite.Setting.CustomerInvoiceReportType,
                                    Program.CurrentSite.Setting.CustomerInvoiceReport);
                            }
                            catch (Exception ex)
                            {
                                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
                                return;
                            }
                        }

                        ((ICustomerInvoice) r).OrderHeaderId = Id;
                        break;

                    case PrintPreviewTarget.Technician:
                        r = new MelriVio.Reporting.CoreReports.Sales.DocumentTechnicianStyle1();
                        ((Reporting.CoreReports.Sales.DocumentTechnicianStyle1)r).OrderHeaderId = Id;
                        break;
                }
                r.ConnectionString = Settings.Default.ConnectionString;
                r.SendToPrinter = action == PrintPreviewAction.Print;
                r.SiteId = Program.CurrentSite.Id;

                r.EmailSubject = string.Format("{0} {1}", OrderHeader.DocumentTypeDescription, OrderHeader.DocumentNumber);
                r.Filename = OrderHeader.DocumentNumber;
                // The greeting needs a customer; without one the body is only the signature,
                // placed after a line break.
                var message = string.Empty;
                if (null != OrderHeader.OrderDetailCustomer && null != OrderHeader.OrderDetailCustomer.Customer)
                {
                    r.RecipientEmailAddress = OrderHeader.OrderDetailCustomer.Customer.Email;
                    message = string.Format("Dear {0}, please find your {1} {2}.", OrderHeader.OrderDetailCustomer.Customer.FirstName, OrderHeader.DocumentTypeDescription, OrderHeader.DocumentNumber);
                }

                if (!string.IsNullOrWhiteSpace(CurrentSite.Setting.EmailSignature))
	            {
                    message = message + Environment.NewLine + CurrentSite.Setting.EmailSignature;   
	            }
                r.EmailBody = message;
                
                var form = new ReportForm();
                form.ShowReport(r);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Selects the page only if OnDataChanged has not removed it, so the key for a hidden tab
        /// does nothing. It then focuses the given control, if any.
        /// </summary>
        private void activateTab(TabPage page, Control defaultControl)
        {
            if (orderTabControl.TabPages.Contains(page))
            {
                orderTabControl.SelectedTab = page;

                if (null != defaultControl)
                {
                    defaultControl.Focus();
                    ActiveControl = defaultControl;
                }

            }
        }

        /// <summary>
        /// Handlers for the hidden menu's F2 to F10 items each select their tab, focusing the
        /// editor where one is given.
        /// </summary>
        private void voidToolStripMenuItem_Click(object sender, EventArgs e)
        {
            activateTab(voidTabPage, voidNotesTextBox);
        }

        private void symptomsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            activateTab(symptomsTabPage, orderDetailNeedAttentionUserControl1);
        }

        private void serviceToolStripMenuItem_Click(object sender, EventArgs e)
        {
            activateTab(serviceTabPage, orderDetailServiceLabourUserControl1);
        }

        private void stockToolStripMenuItem_Click(object sender, EventArgs e)
        {
            activateTab(stockTabPage, orderDetailStockItemUserControl1);
        }

        private void otherToolStripMenuItem_Click(object sender, EventArgs e)
        {
            activateTab(otherItemsTabPage, orderDetailOtherItemUserControl1);
        }

        private void paymentsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            activateTab(paymentsTabPage, null);
        }

        private void resourcesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            activateTab(allocationTabPage, null);
        }

        private void attachmentsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            activateTab(attachmentsTabPage, null);
        }

        private void historyToolStripMenuItem_Click(object sender, EventArgs e)
        {
            activateTab(this.documentHistoryTabPage, null);
        }
    }
}
