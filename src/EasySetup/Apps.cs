/*
 * Builds the list of launchable programs from the apps folder beside the entry assembly and shows
 * it in a TreeView and a ComboBox. Scan clears the shared static state and turns every subfolder
 * holding app.xml into an App through LoadApp, recording its category. UpdateTree only reads that
 * state, so Scan has to run first. Texts are chosen by language inside LoadApp.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using System.Windows.Forms;
using it.seneca.logger;
using System.Reflection;

namespace EasySetup
{
    class Apps
    {
        /// <summary>
        /// Set by Scan before any LoadApp call; LoadApp uses it for picture paths.
        /// </summary>
        private static string _appdir = "";
        private static List<string> _categories = new List<string>();
        /// <summary>
        /// Keyed "category.order", e.g. "Tools.3"; keys compare as strings, so "Tools.10" comes
        /// before "Tools.2".
        /// </summary>
        private static SortedDictionary<string, App> _apps = new SortedDictionary<string, App>();
        public static IEnumerable<App> All { get { return _apps.Values; } }

        public static void Scan()
        {
            _appdir = Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly().Location), "apps");
            _apps.Clear();
            _categories.Clear();
            // Directory.GetDirectories throws if the apps folder is missing.
            foreach (string dir in Directory.GetDirectories(_appdir))
            {
                if (File.Exists(Path.Combine(dir, "app.xml")))
                {
                    App app = LoadApp(Path.Combine(dir, "app.xml"));
                    // Two apps with the same category and order give the same key, so Add throws
                    // ArgumentException and ends the scan; any exception from LoadApp ends it too.
                    _apps.Add(string.Format("{0}.{1}", app.category, app.order), app);
                    if (!_categories.Contains(app.category))
                    {
                        _categories.Add(app.category);
                    }
                    Logger.Add(LogLevel.Debug, "APP: " + app.id + ", CATEGORY: " + app.category, null);
                }
                else
                {
                    Logger.Add(LogLevel.Warning, "NO CONFIG FOUND ON: " + dir, null);
                }
            }
        }

        private static App LoadApp(string Filename)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(Filename);
            // Every element read here must exist, or SelectSingleNode returns null and InnerText
            // throws. process keeps the raw exe text for Loaded's name match, and the picture is
            // apps\img\<id>.jpg.
            App app = new App()
            {
                id = doc.SelectSingleNode("app/id").InnerText,
                order = Convert.ToInt16(doc.SelectSingleNode("app/order").InnerText),
                process = doc.SelectSingleNode("app/exe").InnerText,
                ini = doc.SelectSingleNode("app/ini").InnerText,
                version = doc.SelectSingleNode("app/version").InnerText,
                img = Path.Combine(_appdir, "img", doc.SelectSingleNode("app/id").InnerText + ".jpg")
            };

            string exe = doc.SelectSingleNode("app/exe").InnerText;
            // A relative exe is resolved against the folder of app.xml: "tool.exe" in
            // apps\tool\app.xml becomes apps\tool\tool.exe.
            if (exe.ToLower().EndsWith(".exe"))
            {
                app.exe = Path.Combine(new FileInfo(Filename).DirectoryName, exe);
            }
            else
            {
                // In "Tool.dll|Tool.MainForm" only the file part is resolved. A value with no '|'
                // makes arry[1] throw, and parts after the second are dropped.
                string[] arry = exe.Split('|');
                arry[0] = Path.Combine(new FileInfo(Filename).DirectoryName, arry[0]);
                app.exe = arry[0] + "|" + arry[1];
            }

            
            // Texts are picked at scan time, so showing the other language needs a new Scan. The
            // XML elements spell the category categrory.
            if(Workspace.IsEnglish){
                app.category = doc.SelectSingleNode("app/en/categrory").InnerText;
                app.name = doc.SelectSingleNode("app/en/name").InnerText;
                app.description = doc.SelectSingleNode("app/en/description").InnerText;
                app.link = doc.SelectSingleNode("app/en/link").InnerText;
            }
            else
            {
                app.category = doc.SelectSingleNode("app/it/categrory").InnerText;
                app.name = doc.SelectSingleNode("app/it/name").InnerText;
                app.description = doc.SelectSingleNode("app/it/description").InnerText;
                app.link = doc.SelectSingleNode("app/it/link").InnerText;
            }

            // With no version in app.xml, it is read from the assembly metadata of the target file
            // and formatted through the APP_VERSION resource; if loading fails, version stays
            // empty.
            if (app.version == "")
            {
                try
                {
                    Assembly a = null;
                    if (exe.EndsWith(".exe"))
                    {
                        a = Assembly.LoadFrom(app.exe);
                    }
                    else
                    {
                        a = Assembly.LoadFrom(app.exe.Split('|')[0]);
                    }
                    app.version = string.Format(Properties.Resources.APP_VERSION,
                        a.GetName().Version.Major,
                        a.GetName().Version.Minor,
                        a.GetName().Version.Build,
                        a.GetName().Version.Revision);
                }
                catch
                {
                    app.version = "";
                }
            }
            else
            {
                app.version = "ver. " + app.version;
            }
            return app;
        }

        public static void UpdateTree(TreeView Tree, ComboBox Combo)
        {
            // Categories are sorted so the tree lists them alphabetically; each node's key is the
            // category text, which Find relies on below.
            _categories.Sort();
            Tree.Nodes.Clear();
            foreach (string category in _categories)
            {
                Tree.Nodes.Add(category, category);
            }
            Combo.Items.Clear();
            Combo.Sorted = true;
            Combo.DisplayMember = "name";
            foreach (App a in _apps.Values)
            {
                // Find matches node keys, and only category nodes are given one, so p[0] is the
                // app's category node. App nodes are added in _apps key order.
                TreeNode[] p = Tree.Nodes.Find(a.category, true);
                p[0].Nodes.Add(new TreeNode(a.name) { Tag = a, ImageIndex = 1, SelectedImageIndex = 1 });
                Combo.Items.Add(a);
            }
            // SelectedIndex 0 on an empty list would throw, hence the count check.
            if (Combo.Items.Count > 0)
            {
                Combo.SelectedIndex = 0;
            }
        }
    }
}
