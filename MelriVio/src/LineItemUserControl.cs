/*
 * Computes order totals, discounts and two-level tax for line items bound through a BindingSource,
 * and reorders those items by SortOrder. The total properties read the bound list live on every
 * access. The two tax totals are cached in fields that only CalculateTax fills, so run it after
 * lines or the tax profile change and before reading them. Move renumbers and swaps SortOrder
 * values on the BindingSource it is given, and raises OnDataChanged whenever it alters an item.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    public partial class LineItemUserControl : DataItemUserControl
    {
        /// <summary>
        /// Running tax sums written only by CalculateTax; they keep the last computed values until
        /// it runs again.
        /// </summary>
        private decimal totalTax1;
        private decimal totalTax2;

        public LineItemUserControl()
        {
            InitializeComponent();
        }

        internal BindingSource BindingSource { get; set; }

        [Browsable(false)]
        public virtual IEnumerable<ILineItem> TypedList
        {
            // Null until BindingSource is assigned; the cast is applied during each enumeration,
            // so every item must implement ILineItem.
            get { return BindingSource == null ? null : BindingSource.List.Cast<ILineItem>(); }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public virtual Customer Customer
        {
            // Returns null here, so ActiveTaxProfile falls back to the site setting unless a
            // derived control overrides this.
            get { return null; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public TaxProfile ActiveTaxProfile
        {
            get { return Customer == null ? CurrentSite.Setting.TaxProfile : Customer.TaxProfile; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public decimal Total
        {
            get { return TypedList == null ? 0 : TypedList.Sum(p => p.LineTotal); }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public decimal TotalDiscount
        {
            // Each line's discount is rounded to two places before summing, e.g. 3 units at 9.99
            // with DiscountPercent 0.1 gives 2.997, which rounds to 3.00.
            get { return TypedList == null ? 0 : TypedList.Sum(p => Math.Round((decimal) p.Units * p.Price * (decimal) p.DiscountPercent, 2, Settings.Default.RoundingMethod)); }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public bool HasShopSupplies
        {
            // True when at least one line is flagged ShopSupplies; false for an unbound or empty
            // list.
            get { return TypedList == null ? false : TypedList.Where(p => p.ShopSupplies).Count() > 0; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public decimal TotalTax1
        {
            get { return totalTax1; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public decimal TotalTax2
        {
            get { return totalTax2; }
        }

        /// <summary>
        /// Resets both totals to zero first, so an empty list or no tax profile leaves them at 0.
        /// Each line's tax 2 is worked out before its flags are checked; with Tax2OnTax1 it is
        /// charged on the line plus its tax 1 only when the line is subject to tax 1.
        /// </summary>
        public void CalculateTax()
        {
            totalTax1 = 0;
            totalTax2 = 0;

            if (TypedList == null)
            {
                return;
            }

            if (ActiveTaxProfile == null)
            {
                return;
            }

            foreach (var lineItem in TypedList)
            {
                var lineTotal = lineItem.LineTotal;
                var tax2Percent = 0M;
                var engineTax1 = lineTotal*ActiveTaxProfile.Tax1Percent;
                // Example: line total 100, Tax1Percent 0.05 and Tax2Percent 0.07 give a tax 1 of
                // 5; with Tax2OnTax1 the tax 2 is 7.35 (on 105), and without it the tax 2 is 7.00.
                var subTotalAndTax1 = lineTotal + (lineItem.Tax1 ? engineTax1 : 0);

                if (ActiveTaxProfile.Tax2OnTax1)
                {
                    tax2Percent = subTotalAndTax1*ActiveTaxProfile.Tax2Percent;
                }
                else
                {
                    tax2Percent = lineTotal*ActiveTaxProfile.Tax2Percent;
                }

                if (!lineItem.Tax1)
                {
                    engineTax1 = 0;
                }

                if (!lineItem.Tax2)
                {
                    tax2Percent = 0;
                }

                // Rounding each line can differ from rounding once: two lines each taxed 0.004
                // give 0.00 per line, but their unrounded sum of 0.008 rounds to 0.01.
                if (Settings.Default.RoundOnEachLine)
                {
                    totalTax1 += Math.Round(engineTax1, 2, Settings.Default.RoundingMethod);
                    totalTax2 += Math.Round(tax2Percent, 2, Settings.Default.RoundingMethod);
                }
                else
                {
                    totalTax1 += engineTax1;
                    totalTax2 += tax2Percent;
                }
            }

            totalTax1 = Math.Round(totalTax1, 2, Settings.Default.RoundingMethod);
            totalTax2 = Math.Round(totalTax2, 2, Settings.Default.RoundingMethod);
        }

        public void Move(SortOrderMoveDirection direction, ISortOrder item, BindingSource bindingSource)
        {
            var sortedList = bindingSource.List.Cast<ISortOrder>();
            var list = bindingSource.List;

            if (sortedList == null)
            {
                return;
            }

            // Renumbers items 1..n in list order first, so the neighbour lookup works even if the
            // stored values had gaps or duplicates (1, 3, 3 becomes 1, 2, 3); each changed item
            // raises OnDataChanged.
            var sortOrder = 1;

            foreach (var lineItem in sortedList)
            {
                if (lineItem.SortOrder != sortOrder)
                {
                    lineItem.SortOrder = sortOrder;
                    OnDataChanged();
                }

                sortOrder++;
            }

            var targetSortOrder = 1;

            switch (direction)
            {
                case SortOrderMoveDirection.Up:
                    targetSortOrder = item.SortOrder - 1;
                    break;
                case SortOrderMoveDirection.Down:
                    targetSortOrder = item.SortOrder + 1;
                    break;
            }

            // An item that is already first and moving up, or already last and moving down, finds
            // no neighbour, so nothing is swapped.
            var targetItem = sortedList.Where(p => p.SortOrder == targetSortOrder).FirstOrDefault();

            if (targetItem != null)
            {
                targetItem.SortOrder = item.SortOrder;
                item.SortOrder = targetSortOrder;

                int itemIndex = list.IndexOf(item);
                int targetItemIndex = list.IndexOf(targetItem);

                // Sorting the binding source by SortOrder moves the two swapped items to their new
                // positions in the bound view.
                bindingSource.Sort = "SortOrder";
                OnDataChanged();
            }
        }
    }
}
