/*
 * Supplies property-group titles from the current site's wording. The key given to the attribute
 * is lower-cased, and for estimate, order, invoice or credit it is replaced by the matching text
 * on Program.CurrentSite.
 */
using System;
using System.ComponentModel;

namespace MelriVio
{
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false, Inherited = true)]
    class CustomCategoryAttribute : CategoryAttribute
    {
        public CustomCategoryAttribute(string category) : base(category) { }

        protected override string GetLocalizedString(string value)
        {
            switch (value.ToLowerInvariant())
            {
                case "estimate":
                    return Program.CurrentSite.EstimateText;
                case "order":
                    return Program.CurrentSite.OrdersText;
                case "invoice":
                    return Program.CurrentSite.InvoiceText;
                case "credit":
                    return Program.CurrentSite.CreditText;
            }
            // Any other key, such as Receipt, falls through to the standard CategoryAttribute
            // lookup.
            return base.GetLocalizedString(value);
        }
    }
}
