/*
 * Looks up edition- and culture-specific text and flags in the EditionProperties table through one
 * lazily created LINQ to SQL context that all lookups share. Set ConnectionString and Edition
 * before the first lookup; changing the connection string discards the cached context. GetValue
 * does the lookup with a culture fallback, and the label, boolean and ValueKind helpers build on
 * it, returning the supplied or resource default when no row matches.
 */
using System;
using System.Data.Linq.SqlClient;
using System.Globalization;
using System.Linq;
using System.Linq.Expressions;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// Class designed to help retrieve edition wrappers for the input
    /// strings based upon the selected edition.
    /// </summary>
    public static class EditionWrapper
    {
        /// <summary>
        /// Cached context shared by every lookup; null means the next DataContext access builds a
        /// new one from ConnectionString.
        /// </summary>
        private static DataContext dataContext = null;
        private static DataContext DataContext
        {
            get
            {
                if (dataContext == null)
                {
                    dataContext = new DataContext(ConnectionString);
                    // Object tracking is off because this context only reads rows.
                    dataContext.ObjectTrackingEnabled = false;
                }
                return dataContext;
            }
        }
        private static string connectionString = null;
        public static string ConnectionString
        {
            get
            {
                return connectionString;
            }
            set
            {
                if (connectionString != value)
                {
                    connectionString = value;
                    // The next lookup then connects with the new string; assigning the same value
                    // keeps the cached context.
                    dataContext = null;
                }
            }
        }

        public static string Edition { get; set; }

        public static string GetValue(string propertyName, string defaultValue)
        {
            var query = DataContext.EditionProperties.Where(p => p.Edition == EditionWrapper.Edition && p.Property == propertyName);
            // The full culture name such as "fr-CA" is tried first, then its parent "fr"; each
            // FirstOrDefault runs its own query.
            var property = query.Where(p => p.Culture.Equals(CultureInfo.CurrentCulture.Name)).FirstOrDefault();
            if (property == null)
            {
                property = query.Where(p => p.Culture.Equals(CultureInfo.CurrentCulture.Parent.Name)).FirstOrDefault();
            }
            if (property == null)
                return defaultValue;
            else
                return property.Value;
        }

        public static string GetLabel(string propertyName, string defaultValue)
        {
            return string.Format("{0}:", GetValue(propertyName, defaultValue));
        }

        public static bool GetBoolean(string propertyName, bool defaultValue)
        {
            // The default is passed as text so a missing row returns it; only a stored value equal
            // to "True", ignoring case, gives true.
            var value = GetValue(propertyName, defaultValue ? "True" : "False");
            return value.Equals("True", StringComparison.OrdinalIgnoreCase);
        }

        public static string GetValue(ValueKind kind)
        {
            switch (kind)
            {
                case ValueKind.ServiceItemsTabText:
                    return GetValue("ServiceItemsTabText", Resources.ServiceItemsTabText);
                case ValueKind.ServiceItem:
                    return GetValue("Service Item", Resources.ServiceItemText);
                case ValueKind.Counter:
                    return GetValue("CounterText", Resources.CounterText);
                case ValueKind.PlateNumber:
                    return GetValue("PlateText", Resources.PlateText);
                case ValueKind.SerialNumber:
                    return GetValue("SerialNumberText", Resources.SerialNumberText);
            }
            // A kind with no case above yields an empty string.
            return string.Empty;
        }
        public static string GetLabel(ValueKind kind)
        {
            return string.Format("{0}:", GetValue(kind));
        }
    }
}
