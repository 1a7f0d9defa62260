// Stand-in for the maker's library it.seneca.simpleworkspace: keys and values kept in an XML file.
using System;
using System.IO;
using System.Xml.Linq;

namespace it.seneca.simpleworkspace
{
    public enum WorkspaceDirectory { CommonDocuments }

    public class Workspace
    {
        static string _file;
        static XElement _doc = new XElement("workspace");

        public static void Configure(WorkspaceDirectory dir, string folder, string name, short version, string file)
        {
            string root = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments);
            if (root == "") root = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            _file = Path.Combine(root, folder.Replace('\\', Path.DirectorySeparatorChar), file);
            _doc = Exists ? XElement.Load(_file) : new XElement("workspace", new XAttribute("name", name), new XAttribute("version", version));
        }

        public static bool Exists { get { return File.Exists(_file); } }

        public static string Read(string key)
        {
            return (string)_doc.Element(key);
        }

        public static void Store(string key, string value, bool save)
        {
            _doc.SetElementValue(key, value);
            if (!save) return;
            Directory.CreateDirectory(Path.GetDirectoryName(_file));
            _doc.Save(_file);
        }
    }
}
