/*
 * Presents a CompanyControl's running document numbers and their prefixes as ten properties, a
 * number and a prefix each for estimates, orders, invoices, credits and receipts, tagged with
 * component-model attributes that set their caption and group. No value is stored here: each
 * getter and setter forwards straight to the wrapped instance. An edit made through the wrapper
 * changes that instance at once, and a change made elsewhere shows on the next read. Captions
 * repeat across groups, so the CustomCategory group is what tells the entries apart.
 */
using System.Drawing.Design;
using MelriVio.Data;
using System.ComponentModel;

namespace MelriVio
{
    class CompanyControlWrapper
    {
        /// <summary>
        /// Target of every property. It is set once in the constructor, and a null here only
        /// surfaces as a NullReferenceException on the first property access, not at construction.
        /// </summary>
        private CompanyControl companyControl;

        public CompanyControlWrapper(CompanyControl companyControl)
        {
            this.companyControl = companyControl;
        }

        /// <summary>
        /// Category keys must match the cases in CustomCategoryAttribute, compared
        /// case-insensitively, for the group title to come from the current site's text.
        /// </summary>
        [ReadOnly(false)]
        [DisplayName("Current Number")]
        [DefaultValue(true)]
        [CustomCategory("Estimate")]
        public int CurrentEstimateNumber
        {
            get { return companyControl.CurrentEstimateNumber; }
            set { companyControl.CurrentEstimateNumber = value; }
        }

        [ReadOnly(false)]
        [CustomCategory("Estimate")]
        [DisplayName("Prefix")]
        [DefaultValue(true)]
        public string EstimatePrefix
        {
            get { return companyControl.EstimatePrefix; }
            set { companyControl.EstimatePrefix = value; }
        }

        [ReadOnly(false)]
        [CustomCategory("Order")]
        [DisplayName("Current Number")]
        [DefaultValue(true)]
        public int CurrentOrderNumber
        {
            get { return companyControl.CurrentOrderNumber; }
            set { companyControl.CurrentOrderNumber = value; }
        }

        [ReadOnly(false)]
        [CustomCategory("Order")]
        [DisplayName("Prefix")]
        [DefaultValue(true)]
        public string OrderPrefix
        {
            get { return companyControl.OrderPrefix; }
            set { companyControl.OrderPrefix = value; }
        }

        [ReadOnly(false)]
        [CustomCategory("Invoice")]
        [DisplayName("Current Number")]
        [DefaultValue(true)]
        public int CurrentInvoiceNumber
        {
            get { return companyControl.CurrentInvoiceNumber; }
            set { companyControl.CurrentInvoiceNumber = value; }
        }

        [ReadOnly(false)]
        [CustomCategory("Invoice")]
        [DisplayName("Prefix")]
        [DefaultValue(true)]
        public string InvoicePrefix
        {
            get { return companyControl.InvoicePrefix; }
            set { companyControl.InvoicePrefix = value; }
        }

        [ReadOnly(false)]
        [CustomCategory("Credit")]
        [DisplayName("Current Number")]
        [DefaultValue(true)]
        public int CurrentCreditNumber
        {
            get { return companyControl.CurrentCreditNumber; }
            set { companyControl.CurrentCreditNumber = value; }
        }

        [ReadOnly(false)]
        [CustomCategory("Credit")]
        [DisplayName("Prefix")]
        [DefaultValue(true)]
        public string CreditPrefix
        {
            get { return companyControl.CreditPrefix; }
            set { companyControl.CreditPrefix = value; }
        }

        /// <summary>
        /// CustomCategoryAttribute has no case for receipt, so this group's title comes from the
        /// base CategoryAttribute lookup rather than from site text.
        /// </summary>
        [ReadOnly(false)]
        [CustomCategory("Receipt")]
        [DisplayName("Current Number")]
        [DefaultValue(true)]
        public int CurrentReceiptNumber
        {
            get { return companyControl.CurrentReceiptNumber; }
            set { companyControl.CurrentReceiptNumber = value; }
        }

        [ReadOnly(false)]
        [CustomCategory("Receipt")]
        [DisplayName("Prefix")]
        [DefaultValue(true)]
        public string ReceiptPrefix
        {
            get { return companyControl.ReceiptPrefix; }
            set { companyControl.ReceiptPrefix = value; }
        }

    }
}
