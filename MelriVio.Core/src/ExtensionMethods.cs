/*
 * Static extension and helper methods, none keeping state between calls: scaling images into icons
 * and merging overlays, packing colours to and from 24-bit integers, resource yes/no texts, XML
 * dumps of exception chains, running a delegate on a control's UI thread, empty-safe Min/Max, and
 * calendar helpers for days, weeks, months, quarters, fiscal periods and minute rounding. Many
 * date helpers build on each other; week ends come from week starts plus six days, and month,
 * quarter and year ends are one second before the next start. It also writes LINQ to SQL conflict
 * reports, enum description lists and SQL date literals.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.Linq;
using System.Data.Linq.Mapping;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.Xml;

namespace MelriVio
{
    public static class ExtensionMethods
    {
        /// <summary>
        /// With keepAspectRatio and a non-square image, the longer side fills the square and the
        /// shorter is centred: 200×100 into 32 gives r = 2, w = 32, h = 16, y = 8.
        /// </summary>
        public static Icon ToIcon(this Image image, int size, bool keepAspectRatio)
        {
            var square = new Bitmap(size, size); // create new bitmap
            var g = Graphics.FromImage(square); // allow drawing to it

            int x, y, w, h; // dimensions for new image

            if (!keepAspectRatio || image.Height == image.Width) {
                // just fill the square
                x = y = 0; // set x and y to 0
                w = h = size; // set width and height to size
            }
            else
            {
                // work out the aspect ratio
                float r = (float)image.Width / (float)image.Height;

                // set dimensions accordingly to fit inside size^2 square
                if (r > 1)
                { //  w is bigger, so divide h by r
                    w = size;
                    h = (int)(size / r);
                    // Integer division puts any odd leftover pixel below or right of the image.
                    x = 0; y = (size - h) / 2; // center the image
                }
                else
                { // h is bigger, so multiply w by r
                    w = (int)(size * r);
                    h = size;
                    y = 0; x = (size - w) / 2; // center the image
                }
            }

            // make the image shrink nicely by using HighQualityBicubic mode
            g.InterpolationMode = InterpolationMode.HighQualityBicubic;
            g.DrawImage(image, x, y, w, h); // draw image with specified dimensions
            g.Flush(); // make sure all drawing operations are complete

            // GetHicon makes a GDI icon handle from the finished bitmap, which Icon.FromHandle
            // then wraps.
            return Icon.FromHandle(square.GetHicon()); // call gdi32 to create icon
        }

        /// <summary>
        /// Returns a new copy of the image with the overlay drawn at its own size from the top-left
        /// corner; the source image is not modified.
        /// </summary>
        public static Bitmap Combine(this Image image, Image overlay)
        {
            Bitmap copy = new Bitmap(image);
            Graphics g = Graphics.FromImage(copy);
            g.DrawImage(overlay, 0, 0, overlay.Width, overlay.Height);
            g.Flush();
            return copy;

        }

        /// <summary>
        /// Reads the low three bytes as 0xRRGGBB; the byte casts keep only each shift's low 8 bits,
        /// so 0x00FF8000 gives R 255, G 128, B 0 with full alpha.
        /// </summary>
        public static Color ToColor(this uint color)
        {
            byte red = (byte)(color >> 16);
            byte green = (byte)(color >> 8);
            byte blue = (byte)color;

            return Color.FromArgb(red, green, blue);
        }

        /// <summary>
        /// Inverse of ToColor; alpha is dropped, so a translucent colour comes back opaque after a
        /// round trip.
        /// </summary>
        public static uint ToUInt(this Color color)
        {
            return (uint)color.R << 16 | (uint)color.G << 8 | (uint)color.B;
        }

        public static string ToYesNo(this bool value)
        {
            if (!value)
                return Properties.Resources.NoText;
            else
                return Properties.Resources.YesText;
        }

        public static string ToActive(this bool value)
        {
            if (!value)
                return Properties.Resources.ActiveText;
            else
                return Properties.Resources.InactiveText;
        }

        /// <summary>
        /// Writes the exception and its whole InnerException chain as indented XML, each inner
        /// exception nested inside its outer Exception element.
        /// </summary>
        public static string ToXmlString(this Exception value)
        {
            using (StringWriter sw = new StringWriter())
            {
                using (XmlTextWriter xmlWriter = new XmlTextWriter(sw))
                {
                    xmlWriter.Formatting = Formatting.Indented;
                    xmlWriter.WriteStartDocument();
                    addException(value, xmlWriter);
                    xmlWriter.WriteEndDocument();
                }
                // Closing the XML writer first flushes its output into the StringWriter before the
                // text is read.
                sw.Flush();
                return sw.ToString();
            }
        }

        private static void addException(Exception value, XmlTextWriter xmlWriter)
        {
            xmlWriter.WriteStartElement("Exception");
            xmlWriter.WriteAttributeString("type", value.GetType().FullName);
            xmlWriter.WriteElementString("HelpLink", value.HelpLink);
            xmlWriter.WriteElementString("Message", value.Message);
            xmlWriter.WriteElementString("Source", value.Source);
            xmlWriter.WriteElementString("StackTrace", value.StackTrace);
            // The Data element appears only when the exception carries entries.
            if (value.Data.Count > 0)
            {
                xmlWriter.WriteStartElement("Data");
                foreach (DictionaryEntry data in value.Data)
                {
                    xmlWriter.WriteStartElement("DataItem");
                    xmlWriter.WriteAttributeString("key", data.Key.ToString());
                    // Data values are written as escaped text; a null value gives an empty element.
                    xmlWriter.WriteString(Convert.ToString(data.Value));
                    xmlWriter.WriteEndElement();
                }
                xmlWriter.WriteEndElement();
            }
            // Recursing before the closing call places the inner exception inside the current
            // element.
            if (value.InnerException != null)
                addException(value.InnerException, xmlWriter);
            xmlWriter.WriteEndElement();
        }

        /// <summary>
        /// Runs the handler synchronously on the UI thread of the control or of its nearest
        /// ancestor with a handle; returns false if that control is disposed, otherwise whether the
        /// caller is on the control's thread.
        /// </summary>
        public static bool SafeInvoke(this Control control, InvokeHandler handler)
        {
            long start = DateTime.Now.Ticks;
            // Climbs the parent chain until a control with a handle, or a disposed one, is found;
            // with no parent left it polls every millisecond until a handle appears or the
            // elapsed-time check throws TimeoutException.
            while (!control.IsHandleCreated && !control.IsDisposed)
            {
                if (control.Parent == null)
                {
                    Thread.Sleep(1);
                    TimeSpan span = new TimeSpan(DateTime.Now.Ticks - start);
                    if (span.Seconds > 30)
                        throw new TimeoutException("Timeout waiting for the control handle to be created");
                }
                else
                    control = control.Parent;
            }
            if (control.IsDisposed)
                return false;
            // Invoke blocks until the handler has run on the control's thread.
            control.Invoke(handler);
            return !control.InvokeRequired;
        }

        public static int MinOrDefault<TSource>(this IEnumerable<TSource> source, Func<TSource, int> selector, int defaultValue)
        {
            // Checking Any first avoids the InvalidOperationException Min throws on an empty
            // sequence; the source is enumerated twice.
            if (source.Any())
                return source.Min(selector);
            return defaultValue;
        }

        public static int MaxOrDefault<TSource>(this IEnumerable<TSource> source, Func<TSource, int> selector, int defaultValue)
        {
            // Same empty check as MinOrDefault, giving defaultValue for no elements.
            if (source.Any())
                return source.Max(selector);
            return defaultValue;
        }

        /// <summary>
        /// Zero-based month offset from the fiscal start month, wrapped into 0..11: with a start in
        /// month 4, month 4 gives 0 and month 2 gives -2 + 12 = 10. Days and years are ignored.
        /// </summary>
        public static int Period(this DateTime dt, DateTime fiscalYearStart)
        {
            int period = dt.Month - fiscalYearStart.Month;
            if (period < 0)
                period = 12 + period;
            return period;
        }

        public static DateTime FirstDayOfMonth(this DateTime dt)
        {
            // Time of day is dropped; the result's Kind is Unspecified.
            return new DateTime(dt.Year, dt.Month, 1, 0, 0, 0);
        }

        public static DateTime StartOfDay(this DateTime dt)
        {
            return new DateTime(dt.Year, dt.Month, dt.Day, 0, 0, 0);
        }

        public static DateTime EndOfDay(this DateTime dt)
        {
            // The end has no fractional second, so 23:59:59.5 falls after it in InRange.
            return new DateTime(dt.Year, dt.Month, dt.Day, 23, 59, 59);
        }

        public static DateTime StartOfWeek(this DateTime dt, DayOfWeek value)
        {
            // Days back to the start day, wrapped into 0..6: Wednesday (3) with a Monday start
            // gives 2; Sunday (0) gives -1 + 7 = 6.
            int diff = (int)dt.DayOfWeek - (int)value;
            if (diff < 0)
                diff += 7;
            return StartOfDay(dt.AddDays(-1 * diff).Date);
        }

        public static DateTime EndOfWeek(this DateTime dt, DayOfWeek startOfWeek)
        {
            // Six days after the start gives the week's last day, at 23:59:59.
            return EndOfDay(StartOfWeek(dt, startOfWeek).AddDays(6));
        }

        public static DateTime FirstDayOfYear(this DateTime dt)
        {
            return new DateTime(dt.Year, 1, 1, 0, 0, 0);
        }

        public static DateTime LastDayOfYear(this DateTime dt)
        {
            DateTime firstday = FirstDayOfYear(dt);
            // One second before the next year begins, which is December 31 at 23:59:59.
            return firstday.AddYears(1).AddSeconds(-1);
        }

        public static DateTime LastDayOfMonth(this DateTime dt)
        {
            DateTime firstday = FirstDayOfMonth(dt);
            // Subtracting a second from the next month's first day lands on the last day at
            // 23:59:59 whatever the month's length.
            return firstday.AddMonths(1).AddSeconds(-1);
        }

        /// <summary>
        /// Start of a 1-based fiscal period: dt supplies the fiscal start month and day, year the
        /// fiscal year. Start month 4, day 1 with period 3 gives month 6, day 1 of that year. Years
        /// before 1900 return dt unchanged.
        /// </summary>
        public static DateTime PeriodStart(this DateTime dt, int period, int year)
        {
            if (year < 1900)
                return dt;

            DateTime start = DateTime.MinValue;

            start = new DateTime(year, dt.Month, dt.Day).AddMonths(period - 1);

            return start;
        }

        public static DateTime PeriodEnd(this DateTime dt, int period, int year)
        {
            // Last day, at 23:59:59, of the month in which PeriodStart falls.
            return PeriodStart(dt, period, year).LastDayOfMonth();
        }

        public static DateTime FirstDayQ1(this DateTime dt)
        {
            // Each QN helper passes the first month of quarter N; any month of that quarter gives
            // the same result.
            return FirstDayQuarter(dt, 1);
        }

        public static DateTime FirstDayQ2(this DateTime dt)
        {
            return FirstDayQuarter(dt, 4);
        }

        public static DateTime FirstDayQ3(this DateTime dt)
        {
            return FirstDayQuarter(dt, 7);
        }

        public static DateTime FirstDayQ4(this DateTime dt)
        {
            return FirstDayQuarter(dt, 10);
        }

        public static DateTime LastDayQ1(this DateTime dt)
        {
            return LastDayQuarter(dt, 1);
        }

        public static DateTime LastDayQ2(this DateTime dt)
        {
            return LastDayQuarter(dt, 4);
        }

        public static DateTime LastDayQ3(this DateTime dt)
        {
            return LastDayQuarter(dt, 7);
        }

        public static DateTime LastDayQ4(this DateTime dt)
        {
            return LastDayQuarter(dt, 10);
        }

        public static DateTime QuarterStart(this DateTime dt)
        {
            // The date's own month picks the quarter it falls in.
            return FirstDayQuarter(dt, dt.Month);
        }

        public static DateTime QuarterEnd(this DateTime dt)
        {
            return LastDayQuarter(dt, dt.Month);
        }

        public static int Quarter(this DateTime dt)
        {
            // Months 1-3 give 1, 4-6 give 2, and so on; month 5 gives 4 / 3 + 1 = 2.
            return ((dt.Month - 1) / 3) + 1;
        }

        public static DateTime FirstDayQuarter(this DateTime dt, int month)
        {
            if (month < 0 || month > 12)
                throw new ArgumentOutOfRangeException("month", "Month must be between 1 and 12");
            int quarter = ((month - 1) / 3) + 1;

            // Quarter 2 starts in month 3 × 2 - 2 = 4, on day 1 at midnight, in dt's year.
            return new DateTime(dt.Year, (3 * quarter) - 2, 1);
        }

        public static DateTime LastDayQuarter(this DateTime dt, int month)
        {
            if (month < 0 || month > 12)
                throw new ArgumentOutOfRangeException("month", "Month must be between 1 and 12");

            int quarter = ((month - 1) / 3) + 1;

            // The quarter's last month is 3 × quarter, e.g. 6 for quarter 2; LastDayOfMonth then
            // moves to its final second.
            return new DateTime(dt.Year, 3 * quarter, 1).LastDayOfMonth();
        }

        public static bool InRange(this DateTime dt, DateTime startDate, DateTime endDate)
        {
            // Both bounds are inclusive.
            return dt >= startDate && dt <= endDate;
        }

        public static string FractionalHoursToString(decimal hours, string format)
        {
            // A blank format falls back to "{0}:{1}", with {0} the total whole hours and {1} the
            // minute part.
            if (string.IsNullOrWhiteSpace(format))
                format = "{0}:{1}";

            // Whole hours, days included, and minutes are formatted, so 25.5 hours shows as "25:30".
            var results = TimeSpan.FromHours((double)hours);
            // Minutes is the whole-minute component, so leftover seconds are dropped: 1.01 hours
            // is 60.6 minutes and shows "1:00".
            return string.Format(format, (int)results.TotalHours, results.Minutes);
        }

        public static string FractionalHoursToString(decimal hours)
        {
            return FractionalHoursToString(hours, null);
        }

        /// <summary>
        /// Today and yesterday are named; later dates, future ones included, show the weekday;
        /// older ones show month, day and year. Weekday and month names and the time pattern follow
        /// the current culture.
        /// </summary>
        public static string FriendlyDateString(this DateTime Date, bool ShowTime)
        {
            string DateString = "";
            if (Date.Date == DateTime.Today)
            {
                DateString = "Today";
            }
            else if (Date.Date == DateTime.Today.AddDays(-1))
            {
                DateString = "Yesterday";
            }
            else if (Date.Date > DateTime.Today.AddDays(-6))
            {
                DateString = Date.ToString("dddd").ToString();
            }
            else
            {
                DateString = Date.ToString("MMMM dd, yyyy");
            }

            if (ShowTime)
            {
                DateString = DateString + " @ " + Date.ToString("t").ToLower();
            }

            return DateString;
        }

        /// <summary>
        /// Scales hours to interval steps per hour: with 15 minutes, intValue = 4 and 1.1 hours
        /// gives 4.4 steps, so Round and RoundDown return 1.0 and RoundUp 1.25. A zero interval
        /// returns hours unchanged.
        /// </summary>
        public static decimal RoundDateToMinuteInterval(decimal hours, int minuteInterval, RoundingDirection direction)
        {
            if (minuteInterval == 0)
            {
                return hours;
            }
            decimal intValue = 60 / (decimal)minuteInterval;
            switch (direction)
            {
                case RoundingDirection.Round:
                    // Math.Round on decimal sends halves to even, so 1.125 hours (4.5 steps)
                    // becomes 1.0, not 1.25.
                    return Math.Round(hours * intValue, 0) / intValue;
                case RoundingDirection.RoundDown:
                    return Math.Truncate(hours * intValue) / intValue;
                default: //RoundingDirection.RoundUp:
                    return Math.Ceiling(hours * intValue) / intValue;
            }
        }

        /// <summary>
        /// Rounds only the minute part: minute 37 with a 15-minute interval gives 30 for Round and
        /// RoundDown and 45 for RoundUp; seconds and milliseconds are cleared.
        /// </summary>
        public static DateTime RoundDateToMinuteInterval(this DateTime time, int minuteInterval, RoundingDirection direction)
        {
            if (minuteInterval == 0)
            {
                return time;
            }
            decimal interval = (decimal)minuteInterval;
            decimal minutes = (decimal)time.Minute;
            // A direction matching no case leaves 0, the top of the hour.
            int newMinutes = 0;
            switch (direction)
            {
                case RoundingDirection.Round:
                    newMinutes = (int)(Math.Round((minutes / interval), 0) * interval);
                    break;
                case RoundingDirection.RoundDown:
                    newMinutes = (int)(Math.Truncate(minutes / interval) * interval);
                    break;
                case RoundingDirection.RoundUp:
                    newMinutes = (int)(Math.Ceiling(minutes / interval) * interval);
                    break;
            }
            // clear existing precision
            time = time.AddMinutes(time.Minute * -1);
            time = time.AddSeconds(time.Second * -1);
            time = time.AddMilliseconds(time.Millisecond * -1);
            // Adding to the hour start lets a rounded-up 60 roll into the next hour: minute 55
            // rounded up by 15 gives the next hour at :00.
            return time.AddMinutes(newMinutes);
        }

        /// <summary>
        /// Serializes a ChangeConflictException for logging.
        /// </summary>
        public static string SerializeForLog(this ChangeConflictException e, DataContext context)
        {
            // build a detailed log of the exception.

            var logger = new StringBuilder();

            // Report order: the message, then for each conflicting object its table name, selected
            // property values and each member conflict's current, original and database values,
            // then the SQL captured by submitting again.
            using (var writer = new StringWriter(logger))
            {
                // Add a few lines at the top with some helpful information
                writer.WriteLine("Optimistic concurrency error:");
                writer.WriteLine(e.Message);

                // Look at all ObjectChangeConflict objects and log the table / tuple
                // that's in conflict plus the Member(s) in the tuple that are
                // causing the conflict.
                foreach (var occ in context.ChangeConflicts)
                {
                    // Get the "affected row"
                    var objectType = occ.Object.GetType();

                    // The occ.Object.GetType().Name is actually the type name, not the
                    // table name. If they differ for your type, you could determine the
                    // table name via the MemberAttributeInfo's (see the loop below) Type
                    // parameter.
                    MetaTable metatable = context.Mapping.GetTable(objectType);

                    writer.WriteLine("Table name: {0}", metatable.TableName);

                    // Use reflection to format out some values from the affected row.
                    // In this example, we use the PropertyInfo and select and public
                    // getters and setter. This might not be appropriate for you if your
                    // column properties are marked non-public.
                    var properties = from property in objectType.GetProperties(BindingFlags.Instance | BindingFlags.Public)
                                     where property.CanRead
                                           && property.CanWrite
                                           && property.GetIndexParameters().Length == 0
                                           && !(from c in occ.MemberConflicts
                                                where c.Member.Name != property.Name
                                                select c).Any()
                                     orderby property.Name
                                     select property;

                    foreach (var property in properties)
                    {
                        writer.WriteLine("\tMember: {0}", property.Name);
                        // Each value is read through the property's public getter by reflection.
                        writer.WriteLine("\t\tCurrent value: {0}", property.GetGetMethod().Invoke(occ.Object, new object[] { }));
                    }

                    // Write out the MemberConflicts
                    writer.WriteLine("\t-- Conflicts Start Here --", metatable.TableName);

                    foreach (var conflict in occ.MemberConflicts)
                    {
                        // These names should be the same names from the list above
                        writer.WriteLine("\tMember: {0}", conflict.Member.Name);
                        writer.WriteLine("\t\tCurrent value: {0}", conflict.CurrentValue);
                        writer.WriteLine("\t\tOriginal value: {0}", conflict.OriginalValue);
                        writer.WriteLine("\t\tDatabase value: {0}", conflict.DatabaseValue);
                    }
                }

                writer.WriteLine();
                writer.WriteLine("Attempted SQL: ");
				
                // Submit the changes again with the log redirected so we
                // can see the SQL that is attempted.
                TextWriter log = context.Log;
                
                try
                {
                    // Pointing Log at the report before SubmitChanges makes the context write the
                    // SQL it sends into it.
                    context.Log = writer; context.SubmitChanges();
                }
                catch (ChangeConflictException) { }
                catch
                {
                    // Any failure other than a conflict is noted in place of the SQL.
                    writer.WriteLine("Unable to recreate SQL!");
                }
                finally
                {
                    // The context's previous Log writer is restored whatever happened.
                    context.Log = log;
                }
                writer.WriteLine();
            }

            return logger.ToString();
        }

        /// <summary>
        /// For this Enum, get the Description attribute, if decorated, for this Enum.
        /// </summary> 
        public static string GetDescription(this Enum value)
        {
            if (value == null)
                throw new ArgumentNullException("value");
            // The enum field named by ToString is looked up; its first Description attribute's
            // text replaces the name when present.
            string description = value.ToString();
            FieldInfo fieldInfo = value.GetType().GetField(description);
            DescriptionAttribute[] attributes = (DescriptionAttribute[])fieldInfo.GetCustomAttributes(typeof(DescriptionAttribute), false);

            if (attributes != null && attributes.Length > 0)
                description = attributes[0].Description;
            return description;
        }

        /// <summary>
        /// For all members of this Enum Type build a list of key values paris of 
        /// value, description where description is either ToString or Description attribute if decorated
        /// </summary>
        public static IList ToList(this Type type)
        {
            if (type == null)
                throw new ArgumentNullException("type");

            // Each entry pairs the member's integer value with its description, in the order
            // Enum.GetValues returns them.
            ArrayList list = new ArrayList();
            Array enumValues = Enum.GetValues(type);
            foreach (Enum value in enumValues)
            {
                list.Add(new KeyValuePair<Int32, string>(Convert.ToInt32(value), value.GetDescription()));
            }
            return list;
        }

        public static string ToSqlDateTime(this DateTime value)
        {

            // The invariant culture keeps the literal independent of user settings; fractional
            // seconds are dropped.
            return string.Format("CONVERT(DATETIME, '{0}', 102)", value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture));
        }
    }
}
