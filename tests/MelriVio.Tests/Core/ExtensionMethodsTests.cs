/*
 * Checks the date helpers in ExtensionMethods: SQL date literals keep one fixed text under a
 * foreign culture, times and decimal hours round to minute intervals up, down or to nearest, and
 * day, week and month bounds come out as expected.
 */
using System;
using System.Globalization;
using System.Threading;
using Xunit;

namespace MelriVio.Tests
{
    public class ExtensionMethodsTests
    {
        [Fact]
        public void SqlDateTimeTextDoesNotDependOnTheCulture()
        {
            // Finnish writes times as 14.07.09; the SQL literal must not.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("fi-FI");
            // The milliseconds are dropped, and the time keeps colons even though the thread
            // culture is fi-FI.
            Assert.Equal("CONVERT(DATETIME, '2024-03-05 14:07:09', 102)", new DateTime(2024, 3, 5, 14, 7, 9, 500).ToSqlDateTime());
        }

        [Fact]
        public void DatesAndTimesRoundToTheirRanges()
        {
            var t = new DateTime(2024, 3, 6, 14, 50, 9);
            // From 14:50:09: up to 30 minutes gives 15:00, down to 15 gives 14:45, nearest 10
            // gives 14:50. Seconds never survive.
            Assert.Equal(new DateTime(2024, 3, 6, 15, 0, 0), t.RoundDateToMinuteInterval(30, RoundingDirection.RoundUp));
            Assert.Equal(new DateTime(2024, 3, 6, 14, 45, 0), t.RoundDateToMinuteInterval(15, RoundingDirection.RoundDown));
            Assert.Equal(new DateTime(2024, 3, 6, 14, 50, 0), t.RoundDateToMinuteInterval(10, RoundingDirection.Round));
            // 15:00:09 already sits on a quarter-hour boundary, so rounding down drops only the
            // seconds.
            Assert.Equal(new DateTime(2024, 3, 6, 15, 0, 0), new DateTime(2024, 3, 6, 15, 0, 9).RoundDateToMinuteInterval(15, RoundingDirection.RoundDown));
            // 1.3 h is 78 minutes; the nearest quarter-hour is 75 minutes, which is 1.25 h.
            Assert.Equal(1.25m, ExtensionMethods.RoundDateToMinuteInterval(1.3m, 15, RoundingDirection.Round));
            Assert.Equal(1.5m, ExtensionMethods.RoundDateToMinuteInterval(1.3m, 30, RoundingDirection.RoundUp));
            // Hours are not wrapped at 24, so 25.5 h stays 25:30.
            Assert.Equal("25:30", ExtensionMethods.FractionalHoursToString(25.5m));

            // 6 March 2024 is a Wednesday, so the Monday before it is the 4th.
            Assert.Equal(new DateTime(2024, 3, 4), t.StartOfWeek(DayOfWeek.Monday));
            Assert.Equal(new DateTime(2024, 3, 6, 23, 59, 59), t.EndOfDay());
            // 2024 is a leap year, so February ends on the 29th, at the last whole second.
            Assert.Equal(new DateTime(2024, 2, 29, 23, 59, 59), new DateTime(2024, 2, 10).LastDayOfMonth());
        }
    }
}
