/*
 * xUnit tests of the launcher against fixture files: the constructor copies an image and
 * version.xml from the test output and points the workspace at its own test folder, and Dispose
 * removes these and restores the thread culture. Tool writes one app.xml per tool, and tests then
 * call Apps.Scan before reading Apps.All or filling a tree and combo. Workspace state is static,
 * so each test sets what it needs itself.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using EasySetup;
using WorkspaceDirectory = it.seneca.simpleworkspace.WorkspaceDirectory;
using it.seneca.types;
using Xunit;

// Apps and App read apps/ and version.xml beside the entry assembly: under the test host that is
// the host's folder, so each test puts them there and removes them after.
public class EasySetupTests : IDisposable
{
    /// <summary>
    /// Out holds the fixtures built with the tests; Entry, Dir and Home are where tests write and
    /// what Dispose empties.
    /// </summary>
    static readonly string Out = Path.GetDirectoryName(typeof(EasySetupTests).Assembly.Location);
    static readonly string Entry = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location);
    static readonly string Dir = Path.Combine(Entry, "apps");
    static readonly string Home = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Contoso", "EasySetupTests");
    /// <summary>
    /// A tool exe given as an assembly path, a bar and a type name; here the type is Form, so
    /// starting the tool opens a plain form.
    /// </summary>
    static readonly string FormDll = typeof(Form).Assembly.Location + "|System.Windows.Forms.Form";
    /// <summary>
    /// Saved at construction so Dispose can undo culture changes made through SetCulture.
    /// </summary>
    readonly CultureInfo culture = Thread.CurrentThread.CurrentCulture;

    public EasySetupTests()
    {
        Directory.CreateDirectory(Path.Combine(Dir, "img"));
        File.Copy(Path.Combine(Out, "apps", "img", "nd.jpg"), Path.Combine(Dir, "img", "nd.jpg"), true);
        File.Copy(Path.Combine(Out, "version.xml"), Path.Combine(Entry, "version.xml"), true);
        // Uses the folder Contoso\EasySetupTests, not the launcher's Contoso\EasySetup.
        Workspace.Configure(WorkspaceDirectory.CommonDocuments, "Contoso\\EasySetupTests", "t", 1, "Workspace.xml");
    }

    public void Dispose()
    {
        Directory.Delete(Dir, true);
        File.Delete(Path.Combine(Entry, "version.xml"));
        if (Directory.Exists(Home)) Directory.Delete(Home, true);
        // Both thread cultures get back the saved CurrentCulture, the UI culture included.
        Thread.CurrentThread.CurrentCulture = Thread.CurrentThread.CurrentUICulture = culture;
    }

    /// <summary>
    /// Tool("A", "Other", 1, "a.exe", version: "1") writes apps/A/app.xml with id A, order 1, exe
    /// a.exe, an empty ini, version 1, and it and en blocks whose names are "A it" and "A en"; the
    /// element names, categrory included, are written as they stand.
    /// </summary>
    static void Tool(string id, string cat, int order, string exe, string ini = "", string version = "")
    {
        Directory.CreateDirectory(Path.Combine(Dir, id));
        string t = "<categrory>" + cat + "</categrory><name>" + id + " {0}</name><description>d</description><link>l</link>";
        File.WriteAllText(Path.Combine(Dir, id, "app.xml"), string.Format("<app><id>{0}</id><order>{1}</order><exe>{2}</exe><ini>{3}</ini><version>{4}</version><it>{5}</it><en>{6}</en></app>",
            id, order, exe, ini, version, string.Format(t, "it"), string.Format(t, "en")));
    }

    [Fact]
    public void ListsToolsByCategoryAndName()
    {
        Tool("C", "Tools", 2, Path.Combine(Out, "Seneca.dll") + "|X");
        Tool("B", "Tools", 10, "b.exe", version: "2");
        Tool("A", "Other", 1, "a.exe", version: "1");
        Apps.Scan();
        var tree = new TreeView(); var combo = new ComboBox();
        Apps.UpdateTree(tree, combo);
        // Categories come out as Other then Tools; within Tools, B precedes C even though B's
        // order 10 is higher than C's 2.
        Assert.Equal(new[] { "Other", "Tools" }, tree.Nodes.Cast<TreeNode>().Select(n => n.Text));
        Assert.Equal(new[] { "B it", "C it" }, tree.Nodes[1].Nodes.Cast<TreeNode>().Select(n => n.Text));
        // The combo holds every tool, with names taken from the it block here.
        Assert.Equal(new[] { "A it", "B it", "C it" }, combo.Items.Cast<App>().Select(a => a.name));
        Assert.Equal("ver. 1.0.0.0", ((App)combo.Items[2]).version);
    }

    [Fact]
    public void DuplicateCategoryAndOrderStopsTheScan()
    {
        Tool("A", "Tools", 1, "a.exe");
        Tool("B", "Tools", 1, "b.exe");
        // Two tools sharing category Tools and order 1 make Scan throw ArgumentException rather
        // than list both.
        Assert.Throws<ArgumentException>(() => Apps.Scan());
    }

    [Fact]
    public void MainWindowStartsAToolOnceUntilItCloses()
    {
        Tool("F", "Tools", 1, FormDll);
        Apps.Scan();
        var f = new FormMain();
        f.Show();
        // The title joins "Easy Setup " with the engine version read from the copied version.xml.
        Assert.Equal("Easy Setup 1.0.0.0", f.Text);
        int n = Application.OpenForms.Count;
        ((Button)f.Controls["btnStart"]).PerformClick();
        ((Button)f.Controls["btnStart"]).PerformClick();
        // Two clicks open one form: the second finds the tool Loaded and does nothing.
        Assert.Equal(n + 1, Application.OpenForms.Count);
        App app = Apps.All.Single();
        ((Form)app.instanceOfMyType).Close();
        // Closing the tool's form makes Loaded false again, so Start would run it anew.
        Assert.False(app.Loaded());
        f.Close();
    }

    [Fact]
    public void ImageIsTheToolsOwnOrTheBlankOne()
    {
        var app = new App { img = Path.Combine(Dir, "img", "X.jpg") };
        // No file is at img yet, so Image gives a 64-pixel-wide picture; once a 3-by-3 bitmap is
        // saved there, that file is used.
        Assert.Equal(64, app.Image().Width);
        new Bitmap(3, 3).Save(app.img);
        Assert.Equal(3, app.Image().Width);
    }

    [Fact]
    public void LanguageGoesToEachToolAndTheList()
    {
        // the ini tool's folder does not exist yet, as before a tool's first run
        Tool("L", "Tools", 1, "l.exe", "ini|" + Path.Combine("EasySetupTests", "i") + "|t.ini", "1");
        Workspace.SwitchENG();
        Apps.Scan();
        Apps.All.Single().SwitchLanguage();
        // An App with only an ini of kind xml; the check below expects en-GB stored in
        // Workspace.xml under Home/x.
        new App { ini = "xml|EasySetupTests\\x|x|1" }.SwitchLanguage();
        // The ini tool gets LANGUAGE=en in section GENERAL of t.ini beneath Home, though its
        // folder did not exist before.
        Assert.Equal("en", clsINI.INI_LEGGI(Path.Combine(Home, "i", "t.ini"), "GENERAL", "LANGUAGE", ""));
        Assert.Contains("en-GB", File.ReadAllText(Path.Combine(Home, "x", "Workspace.xml")));
        var combo = new ComboBox();
        Apps.UpdateTree(new TreeView(), combo);
        // With English stored, Scan picks the en block, so the name is "L en".
        Assert.Equal("L en", ((App)combo.Items[0]).name);
    }

    [Fact]
    public void EngineVersionComesFromVersionXml()
    {
        Assert.Equal(new Version(1, 0, 0, 0), App.EngineVersion());
    }

    [Fact]
    public void ProgressShowsPercentAndMessage()
    {
        var p = new Progress();
        p.Update(40, MessageID.MESSAGE_UPDATE_RUNNING, "x");
        Assert.Equal(40, p.Controls.OfType<ProgressBar>().Single().Value);
        Assert.Equal("Updating: x", p.Controls.OfType<Label>().Single().Text);
        // An undefined MessageType value, 9, gives Cancel.
        Assert.Equal(MessageResult.Cancel, p.ShowMessage((MessageType)9, MessageID.MESSAGE_UPDATE_DONE, "x"));
    }

    [Fact]
    public void IniReadsAndWrites()
    {
        Directory.CreateDirectory(Home);
        string f = Path.Combine(Home, "a.ini");
        // Trace: the first write makes [A] k=1; after [B] is appended by hand, j=2 goes at the end
        // of section A before [B], k=3 replaces k=1 in place and [C] m=4 is added at the end.
        clsINI.INI_SCRIVI(f, "A", "k", "1");
        File.AppendAllText(f, "[B]\nz = 9 ;c\n");
        clsINI.INI_SCRIVI(f, "A", "j", "2");
        clsINI.INI_SCRIVI(f, "A", "k", "3");
        clsINI.INI_SCRIVI(f, "C", "m", "4");
        // Writing into a missing folder leaves it missing, as checked at the end.
        clsINI.INI_SCRIVI(Path.Combine(Home, "no", "a.ini"), "A", "k", "1");
        Assert.Equal(new[] { "[A]", "k=3", "j=2", "[B]", "z = 9 ;c", "[C]", "m=4" }, File.ReadAllLines(f));
        Assert.Equal(new[] { "k", "j" }, clsINI.INI_LEGGI(f, "A"));
        // Spaces around the value and the ;c comment are dropped, giving "9".
        Assert.Equal("9", clsINI.INI_LEGGI(f, "B", "z", "d"));
        Assert.Equal("d", clsINI.INI_LEGGI(f, "A", "q", "d"));
        // A key found only in another section still gives the default.
        Assert.Equal("d", clsINI.INI_LEGGI(f, "A", "z", "d"));
        Assert.False(Directory.Exists(Path.Combine(Home, "no")));
    }

    [Fact]
    public void CultureFollowsWorkspaceOrSystem()
    {
        // With no workspace file, it-IT's three-letter name is ita, so it stays; de-DE's is deu,
        // so both cultures become English, en-US.
        Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT");
        Workspace.SetCulture();
        Assert.Equal("it-IT", Workspace.Culture.Name);
        Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
        Workspace.SetCulture();
        Assert.Equal("en-US", Workspace.Culture.Name);
        // Storing "en" creates the file, but only en-GB counts as English, so with a workspace
        // that is not English de-DE is left alone.
        Workspace.Store("Language", "en", true);
        Assert.False(Workspace.IsEnglish);
        Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
        Workspace.SetCulture();
        Assert.Equal("de-DE", Workspace.Culture.Name);
        Workspace.SwitchENG();
        Workspace.SetCulture();
        Assert.Equal("en-US", Workspace.Culture.Name);
    }

    [Fact]
    public void EveryMessageIdHasItsText()
    {
        // Each defined id's text must contain the passed message, here "#".
        foreach (MessageID id in Enum.GetValues(typeof(MessageID)))
            Assert.Contains("#", Messages.IDToString(id, "#"));
        // An undefined id falls back to the unknown-message text with the message appended.
        Assert.Equal("Unknown message: #", Messages.IDToString((MessageID)99, "#"));
    }
}
