// Stand-in for the two web services the program calls, as SOAP 1.1 endpoints (basicHttpBinding, document/literal
// wrapped) on 127.0.0.1:
// - /LicenceService/Gateway: the licence server (contract LicenceService.IGateway). It ALWAYS REFUSES: Login and
//   GetLicence return no key/licence (nil), ValidateApiKey, ValidateEmailAddress and NewVersionAvailable return false,
//   Create answers with a SOAP fault, ResendValidationCode with an empty reply. No key or licence is ever made.
// - /ErrorReporting: the error-reporting service (ErrorReportingReference.ErrorReportingSoap). SubmitReport stores
//   each report it receives as a file in the folder given by --reports.
// Usage: Services [port (8733)] [--reports DIR (default: error-reports beside the program)]
using System.Globalization;
using System.Net;
using System.Security;
using System.Text;
using System.Xml;

namespace Services;

static class Program
{
    const string Soap = "http://schemas.xmlsoap.org/soap/envelope/";
    const string Licensing = "http://licensing.example/licensing", ErrorReporting = "http://errorreporting.example/";
    static string reports = Path.Combine(AppContext.BaseDirectory, "error-reports");
    static int count;

    static void Main(string[] args)
    {
        int port = 8733;
        for (int i = 0; i < args.Length; i++)
            if (args[i] == "--reports") reports = args[++i];
            else port = int.Parse(args[i], CultureInfo.InvariantCulture);
        reports = Path.GetFullPath(reports);
        Directory.CreateDirectory(reports);
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{port}/");
        listener.Start();
        Console.WriteLine($"Services stand-in on http://127.0.0.1:{port}/LicenceService/Gateway (always refuses) and /ErrorReporting (reports to {reports})");
        while (true)
        {
            var context = listener.GetContext();
            ThreadPool.QueueUserWorkItem(_ => Handle(context));
        }
    }

    static void Handle(HttpListenerContext context)
    {
        int status = 200;
        string body;
        try
        {
            if (context.Request.HttpMethod != "POST") throw new Fault("Client", "Only SOAP 1.1 POST requests are served.", 405);
            var (ns, op, args) = Read(context.Request.InputStream);
            string action = context.Request.Headers["SOAPAction"]?.Trim('"');
            Console.WriteLine($"{context.Request.Url.AbsolutePath} {action} {op}");
            body = context.Request.Url.AbsolutePath.TrimEnd('/').ToLowerInvariant() switch
            {
                "/licenceservice/gateway" when ns == Licensing && action == $"{Licensing}/IGateway/{op}" => Gateway(op),
                "/errorreporting" when ns == ErrorReporting && action == ErrorReporting + op => Reporting(op, args),
                _ => throw new Fault("Client", $"The action '{action}' is not served at {context.Request.Url.AbsolutePath}."),
            };
        }
        catch (Exception ex)
        {
            var fault = ex as Fault ?? new Fault("Server", ex.Message, 500);
            status = fault.Status;
            body = $"<s:Fault><faultcode>s:{fault.Code}</faultcode><faultstring xml:lang=\"en-US\">{SecurityElement.Escape(fault.Message)}</faultstring></s:Fault>";
        }
        try
        {
            var bytes = Encoding.UTF8.GetBytes($"<s:Envelope xmlns:s=\"{Soap}\"><s:Body>{body}</s:Body></s:Envelope>");
            context.Response.StatusCode = status;
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes);
            context.Response.Close();
        }
        catch (Exception ex) { Console.WriteLine(ex.Message); }
    }

    /// <summary>Reads the operation element in the SOAP body: its namespace, name and child element texts.</summary>
    static (string, string, Dictionary<string, string>) Read(Stream stream)
    {
        using var reader = XmlReader.Create(stream, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, IgnoreWhitespace = true });
        var args = new Dictionary<string, string>();
        if (!reader.ReadToFollowing("Body", Soap)) throw new Fault("Client", "The request is not a SOAP 1.1 envelope.");
        do reader.Read(); while (reader.NodeType != XmlNodeType.Element && !reader.EOF);
        if (reader.NodeType != XmlNodeType.Element) throw new Fault("Client", "The SOAP body is empty.");
        string ns = reader.NamespaceURI, op = reader.LocalName;
        if (!reader.IsEmptyElement)
        {
            reader.Read();
            while (reader.NodeType == XmlNodeType.Element)
            {
                string name = reader.LocalName, nil = reader.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance");
                string value = reader.ReadElementContentAsString();
                args[name] = nil == "true" ? null : value;
            }
        }
        return (ns, op, args);
    }

    static string Gateway(string op) => op switch
    {
        "Login" or "GetLicence" => Reply(Licensing, op, "<{0}Result i:nil=\"true\" xmlns:i=\"http://www.w3.org/2001/XMLSchema-instance\"/>"),
        "ValidateApiKey" or "ValidateEmailAddress" or "NewVersionAvailable" => Reply(Licensing, op, "<{0}Result>false</{0}Result>"),
        "ResendValidationCode" => Reply(Licensing, op, ""),
        "Create" => throw new Fault("Client", "The licence server does not create licence accounts."),
        _ => throw new Fault("Client", $"The licence server has no operation '{op}'."),
    };

    static string Reporting(string op, Dictionary<string, string> args)
    {
        if (op != "SubmitReport") throw new Fault("Client", $"The error-reporting service has no operation '{op}'.");
        if (!args.TryGetValue("report", out var report) || report == null) throw new Fault("Client", "No report was sent.");
        string name = $"report-{DateTime.UtcNow:yyyyMMdd-HHmmss-fff}-{Interlocked.Increment(ref count)}.xml";
        File.WriteAllText(Path.Combine(reports, name + ".tmp"), report);
        File.Move(Path.Combine(reports, name + ".tmp"), Path.Combine(reports, name));
        Console.WriteLine($"Stored error report {name} ({report.Length} characters)");
        return Reply(ErrorReporting, op, "");
    }

    static string Reply(string ns, string op, string content) => $"<{op}Response xmlns=\"{ns}\">{string.Format(content, op)}</{op}Response>";

    class Fault(string code, string message, int status = 500) : Exception(message)
    {
        public string Code = code; public int Status = status;
    }
}
