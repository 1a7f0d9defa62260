/*
 * Describes one launchable program from its app.xml, and lets the launcher start it, tell whether
 * it is running, show its picture and pass on the chosen language. Start picks a path from the exe
 * value. A path ending in ".exe" is started as a separate process. Any other value is read as
 * "assembly path|type name", loaded into this process and shown as a Form. Loaded checks the first
 * kind by process name and the second by the _assembly_loaded flag, which Start sets and
 * FormClosed clears.
 */
using System;
using System.IO;
using System.Xml;
using System.Diagnostics;
using it.seneca.logger;
using System.Windows.Forms;
using System.Reflection;
using System.Drawing;


namespace EasySetup
{
    public class App
    {
        public string id { get; set; }
        /// <summary>
        /// order to show in list
        /// </summary>
        public int order { get; set; }
        public string category { get; set; }
        public string name { get; set; }
        public string version { get; set; }
        public string description { get; set; }
        public string link { get; set; }
        public string exe { get; set; }
        public string ini { get; set; }
        public string process { get; set; }
        public string img { get; set; }
        /// <summary>
        /// True while an assembly-hosted form is open; it is what Loaded returns for entries whose
        /// exe is not a ".exe" path.
        /// </summary>
        bool _assembly_loaded = false;

        /// <summary>
        /// Set by the assembly path of Start; FormClosed clears instanceOfMyType and type but
        /// leaves assembly set.
        /// </summary>
        public object instanceOfMyType { get; set; }
        public Type type { get; set; }
        public Assembly assembly { get; set; }
        public AppDomain dom { get; set; }

        public static string EngineVersionString()
        {
            // Reads version.xml beside the entry assembly and returns the text of its easy-setup
            // root. A missing file makes Load throw, and a different root makes SelectSingleNode
            // return null so InnerText throws.
            string filename = Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly().Location), "version.xml");
            XmlDocument doc = new XmlDocument();
            doc.Load(filename);
            return doc.SelectSingleNode("easy-setup").InnerText;
        }

        public static Version EngineVersion()
        {
            string[] arry = App.EngineVersionString().Split('.');
            return new Version(Convert.ToInt16(arry[0]), Convert.ToInt16(arry[1]), Convert.ToInt16(arry[2]), Convert.ToInt16(arry[3]));
        }

        public bool Start()
        {
            if (exe.EndsWith(".exe"))
            {
                try
                {
                    Process.Start(exe);
                    return true;
                }
                catch
                {
                    MessageBox.Show(Properties.Resources.ERROR_INIT_EXE, name);
                    return false;
                }
            }
            else
            {
                try
                {
                    // Set before loading so the form counts as running at once; the catch sets it
                    // back on any failure.
                    _assembly_loaded = true;
                    // The part before '|' is the file to load and the part after it the full type
                    // name, e.g. "apps\tool\Tool.dll|Tool.MainForm".
                    assembly = Assembly.LoadFrom(exe.Split('|')[0]);
                    type = assembly.GetType(exe.Split('|')[1]);
                    // An unknown type name gives a null type and CreateInstance then throws, as it
                    // does for a type without a public parameterless constructor; a type that is
                    // not a Form fails the cast. All of these land in the catch. Show is modeless,
                    // so Start returns while the form stays open.
                    instanceOfMyType = Activator.CreateInstance(type);
                    ((Form)instanceOfMyType).StartPosition = FormStartPosition.CenterScreen;
                    ((Form)instanceOfMyType).Show();
                    ((Form)instanceOfMyType).FormClosed += new FormClosedEventHandler(FormClosed);
                    return true;
                }
                catch (Exception ex)
                {
                    Logger.Add(LogLevel.Error, "ERROR LOADING ASSEMBLY: " + id + ", " + exe.Substring(exe.IndexOf('|') + 1), ex);
                    _assembly_loaded = false;
                    MessageBox.Show(Properties.Resources.ERROR_INIT_EXE, name);
                    return false;
                }
            }
        }

        /// <summary>
        /// Drops the references to the hosted form, then collects, waits for finalizers and
        /// collects again so objects released by finalizers go in the second pass. The assembly
        /// itself stays loaded in the process.
        /// </summary>
        private void FormClosed(object sender, FormClosedEventArgs e)
        {
            _assembly_loaded = false;
            instanceOfMyType = null;
            type = null;
            GC.Collect();
            GC.WaitForPendingFinalizers();
            GC.Collect();
        }

        public bool Loaded()
        {
            if (exe.EndsWith(".exe"))
            {
                int i = 0;
                foreach (var p in Process.GetProcesses())
                {
                    // Case-insensitive whole-name match. ProcessName has no extension, so the test
                    // without ".exe" is the one that matches: "tool.exe" matches the process
                    // "tool", not "toolbox".
                    if (p.ProcessName.ToLower() == process.ToLower() || p.ProcessName.ToLower() == process.ToLower().Replace(".exe",""))
                    {
                        i++;
                    }
                }
                // Any match counts, including an instance started outside the launcher.
                return i > 0;
            }
            return _assembly_loaded;
        }

        /// <summary>
        /// The caller owns the returned Bitmap; the fallback nd.jpg lives in apps\img beside the
        /// entry assembly.
        /// </summary>
        public Bitmap Image()
        {
            if (File.Exists(img))
            {
                return new Bitmap(img);
            }
            return new Bitmap(Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly().Location), "apps", "img", "nd.jpg"));
        }

        public void SwitchLanguage()
        {
            // ini is '|'-separated with its kind first; an empty value leaves the program's
            // settings untouched.
            if (ini != "")
            {
                if (ini.Split('|')[0] == "ini")
                {
                    string exedirectory = ini.Split('|')[1];
                    string exefile = ini.Split('|')[2];
                    // "ini|dir|file" writes LANGUAGE=en or it under GENERAL in Documents\<fixed
                    // folder>\dir\file. The folder is created first because INIWrite does not
                    // create folders and hides its write errors.
                    string ininame = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
                    ininame = Path.Combine(ininame, "Contoso");
                    ininame = Path.Combine(ininame, exedirectory);
                    ininame = Path.Combine(ininame, exefile);
                    Directory.CreateDirectory(Path.GetDirectoryName(ininame));
                    clsINI.INI_SCRIVI(ininame, "GENERAL", "LANGUAGE", Workspace.IsEnglish ? "en" : "it");

                }
                if (ini.Split('|')[0] == "xml")
                {
                    // "xml|dir|file|n" configures the workspace at the program's folder under
                    // common documents, passing n as Configure's numeric argument, then stores the
                    // language code. IsEnglish is tested before Configure, so the choice comes
                    // from the workspace configured when SwitchLanguage is called.
                    string exedirectory = "Contoso\\" + ini.Split('|')[1];
                    string exefile = ini.Split('|')[2];
                    if (Workspace.IsEnglish)
                    {
                        it.seneca.simpleworkspace.Workspace.Configure(it.seneca.simpleworkspace.WorkspaceDirectory.CommonDocuments,
                            exedirectory,
                            exefile,
                            Convert.ToInt16(ini.Split('|')[3]),
                        "Workspace.xml");
                        Workspace.SwitchENG();
                    }
                    else
                    {
                        it.seneca.simpleworkspace.Workspace.Configure(it.seneca.simpleworkspace.WorkspaceDirectory.CommonDocuments,
                            exedirectory,
                            exefile,
                            Convert.ToInt16(ini.Split('|')[3]),
                        "Workspace.xml");
                        Workspace.SwitchITA();
                    }
                }
            }
        }
    }
}
