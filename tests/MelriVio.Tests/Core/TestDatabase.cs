using System;
using System.Globalization;
using System.Threading;

namespace MelriVio.Tests
{
    /// <summary>A new, empty catalog on the SQL Server stand-in, which installs Database/MelriVio.sql into it.</summary>
    static class TestDatabase
    {
        public static string Create()
        {
            // Provisioning reads the region of the user's culture, as it would at start-up.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("en-CA");
            string server = Environment.GetEnvironmentVariable("MELRIVIO_TEST_SERVER") ?? "127.0.0.1,1433";
            return string.Format("Data Source={0};Initial Catalog=t{1:N};User ID=sa;Password=x", server, Guid.NewGuid());
        }
    }
}
