// Stand-in for Crystal Reports' CrystalDecisions.Shared and CrystalDecisions.ReportSource: the types the report code names.
using System;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Shared
{
    public class ExportOptions { }
    public class RequestContext { }
    /// <summary>
    /// Only Text exists here; Crystal Reports also defines PDF, Excel, Word and others.
    /// </summary>
    public enum ExportFormatType { Text }
}

namespace CrystalDecisions.ReportSource
{
    public interface ICachedReport
    {
        bool IsCacheable { get; set; }
        bool ShareDBLogonInfo { get; set; }
        TimeSpan CacheTimeOut { get; set; }
        ReportDocument CreateReport();
        string GetCustomizedCacheKey(CrystalDecisions.Shared.RequestContext request);
    }

    public static class CachedReportConstants
    {
        public static readonly TimeSpan DEFAULT_TIMEOUT = TimeSpan.FromHours(6);
    }
}
