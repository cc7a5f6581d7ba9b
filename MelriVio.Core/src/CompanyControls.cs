/*
 * Hands out sequential document numbers for the company that owns a site chosen by id. The site is
 * read through the lazily created DataContext inherited from BaseData. Each Next*Number getter
 * reads one counter on the company's control record, adds one, saves it at once and returns the
 * new value. NextDocumentNumber picks the counter by document type and joins the number to that
 * type's prefix, zero-padded to the configured length.
 */
namespace MelriVio
{
    using System;
    using System.Linq;
    using MelriVio.Data;

    public class CompanyControls : BaseData
    {
        #region Private Data Members

        /// <summary>
        /// Cached site entity, kept until CurrentSiteId no longer matches its Id.
        /// </summary>
        Site currentSite;

        #endregion Private Data Members

        #region Constructor

        public CompanyControls(string connectionString, int siteId)
            : base(connectionString) 
        {
            CurrentSiteId = siteId;
        }

        #endregion

        #region Public Properties

        public int CurrentSiteId { get; set; }

        public Site CurrentSite 
        { 
            get 
            {
                // Zero means no site was chosen, so it fails before any query runs.
                if (CurrentSiteId == 0)
                    throw new InvalidOperationException("Current site has not been set");

                // Queries again when nothing is cached or the id has changed since the last load;
                // FirstOrDefault yields null when no site has that id.
                if (currentSite == null || currentSite.Id != CurrentSiteId)
                    currentSite = DataContext.Sites.Where(p => p.Id == CurrentSiteId).FirstOrDefault();
                
                return currentSite;
            } 
        }

        /// <summary>
        /// Returns the next sequential number for an order document
        /// </summary>
        public int NextOrderNumber
        {
            get
            {
                // Reading this property has side effects: every read uses up a number and writes
                // to the database. For example, a stored 41 returns 42 and stores 42, and a second
                // read returns 43.
                int orderNumber = CurrentSite.Company.CompanyControl.CurrentOrderNumber;
                orderNumber++;
                CurrentSite.Company.CompanyControl.CurrentOrderNumber = orderNumber;

                // SubmitChanges sends every pending change tracked by this DataContext, not only
                // the counter.
                DataContext.SubmitChanges();
                return orderNumber;
            }
        }

        /// <summary>
        /// Returns the next sequential number for an estimate document
        /// </summary>
        public int NextEstimateNumber
        {
            get
            {
                int orderNumber = CurrentSite.Company.CompanyControl.CurrentEstimateNumber;
                orderNumber++;
                CurrentSite.Company.CompanyControl.CurrentEstimateNumber = orderNumber;

                DataContext.SubmitChanges();
                return orderNumber;
            }
        }

        /// <summary>
        /// Returns the next sequential number for an invoice document
        /// </summary>
        public int NextInvoiceNumber
        {
            get
            {
                int invoiceNumber = CurrentSite.Company.CompanyControl.CurrentInvoiceNumber;
                invoiceNumber++;
                CurrentSite.Company.CompanyControl.CurrentInvoiceNumber = invoiceNumber;

                DataContext.SubmitChanges();
                return invoiceNumber;
            }
        }

        /// <summary>
        /// Returns the next sequential number for a receipt document
        /// </summary>
        public int NextReceiptNumber
        {
            get
            {
                int receiptNumber = CurrentSite.Company.CompanyControl.CurrentReceiptNumber;
                receiptNumber++;
                CurrentSite.Company.CompanyControl.CurrentReceiptNumber = receiptNumber;

                DataContext.SubmitChanges();
                return receiptNumber;
            }
        }

        /// <summary>
        /// Returns the next sequential number for a credit document
        /// </summary>
        public int NextCreditNumber
        {
            get
            {
                int creditNumber = CurrentSite.Company.CompanyControl.CurrentCreditNumber;
                creditNumber++;
                CurrentSite.Company.CompanyControl.CurrentCreditNumber = creditNumber;

                DataContext.SubmitChanges();
                return creditNumber;
            }
        }

        /// <summary>
        /// Returns the next sequential document number with the configured prefix 
        /// and Zero padding
        /// </summary>
        public string NextDocumentNumber(OrderDocumentType documentType)
        {
            string documentNumber = string.Empty;

            // Placeholder {0} is the prefix and {1} is the number. With ZeroPadLength 5, prefix
            // "INV" and number 42, the format becomes "{0}{1:00000}" and gives "INV00042". With
            // ZeroPadLength 0, the same input gives "INV42".
            string numberFormat = "{0}";

            if (CurrentSite.Company.CompanyControl.ZeroPadLength == 0)
                numberFormat += "{1}";
            else
                numberFormat += "{1:" +
                    new String('0', CurrentSite.Company.CompanyControl.ZeroPadLength) +
                    "}";

            // For a value not listed below, no counter is touched and an empty string is returned.
            switch (documentType)
            {
                case OrderDocumentType.Estimate:
                    // The estimate counter is raised and saved before formatting, so the number is
                    // used up even if the caller drops the result. Trim strips whitespace at
                    // either end of the joined text.
                    documentNumber = String.Format(numberFormat,
                        CurrentSite.Company.CompanyControl.EstimatePrefix, NextEstimateNumber).Trim();
                    break;

                case OrderDocumentType.Invoice:
                    documentNumber = String.Format(numberFormat,
                        CurrentSite.Company.CompanyControl.InvoicePrefix, NextInvoiceNumber).Trim();
                    break;

                case OrderDocumentType.Order:
                    documentNumber = String.Format(numberFormat,
                        CurrentSite.Company.CompanyControl.OrderPrefix, NextOrderNumber).Trim();
                    break;

                case OrderDocumentType.Credit:
                    documentNumber = String.Format(numberFormat,
                        CurrentSite.Company.CompanyControl.CreditPrefix, NextCreditNumber).Trim();
                    break;

                case OrderDocumentType.Receipt:
                    documentNumber = String.Format(numberFormat,
                        CurrentSite.Company.CompanyControl.ReceiptPrefix, NextReceiptNumber).Trim();
                    break;
            }

            return documentNumber;
        }

        #endregion
    }
}
