using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

// Product, company and version come from the project file.
[assembly: ComVisible(false)]
[assembly: log4net.Config.XmlConfigurator(Watch = false)]
[assembly: InternalsVisibleTo("MelriVio.Tests")]
