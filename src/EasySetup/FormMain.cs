/*
 * Main launcher window: Fill titles it with the engine version, labels the language button from
 * resources and fills the tree and combo through Apps.UpdateTree. A tree or combo selection shows
 * that App's details and keeps it in _app for the Start button. The language button stores the
 * other language and passes it to each app. It then reloads the workspace, culture and app list
 * and fills again.
 */
using System.Diagnostics;
using System.Windows.Forms;

namespace EasySetup
{
    public partial class FormMain : Form
    {
        private App _app;

        public FormMain()
        {
            InitializeComponent();
            Fill();
        }

        private void Fill()
        {
            this.Text = "Easy Setup " + App.EngineVersionString();
            btnLanguage.Text = Properties.Resources.LINGUA;
            Apps.UpdateTree(treeView, comboBox);
            treeView.ExpandAll();
        }

        private void ShowApp(App a)
        {
            _app = a;
            labelName.Text = a.name;
            labelVersion.Text = a.version;
            labelDescription.Text = a.description;
            linkLabel.Text = a.link;
            pictureBox.Image = a.Image();
        }

        private void treeView_AfterSelect(object sender, TreeViewEventArgs e)
        {
            // Only nodes tagged with an App are shown; others are ignored.
            if (e.Node.Tag is App) ShowApp((App)e.Node.Tag);
        }

        private void comboBox_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            ShowApp((App)comboBox.SelectedItem);
        }

        private void linkLabel_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            Process.Start(linkLabel.Text);
        }

        private void btnStart_Click(object sender, System.EventArgs e)
        {
            // Nothing happens before any selection or while the chosen tool is still loaded.
            if (_app != null && !_app.Loaded()) _app.Start();
        }

        private void btnLanguage_Click(object sender, System.EventArgs e)
        {
            if (Workspace.IsEnglish) Workspace.SwitchITA(); else Workspace.SwitchENG();
            foreach (App a in Apps.All) a.SwitchLanguage();
            Workspace.Default();
            Workspace.SetCulture();
            Apps.Scan();
            Fill();
        }
    }
}
