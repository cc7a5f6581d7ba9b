// Stand-in for the DataConnectionConfiguration sample class shipped with the DataConnectionDialog source: keeps the
// last connection chosen in the dialog in a small file (by default in the user's application data folder).
using System;
using System.IO;

namespace Microsoft.Data.ConnectionUI
{
    public class DataConnectionConfiguration
    {
        private readonly string fileName;

        public DataConnectionConfiguration(string path)
        {
            if (string.IsNullOrEmpty(path))
                path = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft.Data.ConnectionUI");
            fileName = Path.Combine(path, "DataConnection.txt");
        }

        public void LoadConfiguration(DataConnectionDialog dialog)
        {
            if (File.Exists(fileName))
                dialog.ConnectionString = File.ReadAllText(fileName).Trim();
        }

        public void SaveConfiguration(DataConnectionDialog dialog)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(fileName));
            File.WriteAllText(fileName, dialog.ConnectionString);
        }
    }
}
