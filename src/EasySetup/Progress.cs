/*
 * Small topmost progress window with a bar and a status label, driven by worker code through
 * IWorkerForm. ShowForm shows it modally, Update sets the percent and text, ShowMessage hands
 * messages to Messages, and HideForm hides it.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using it.seneca.types;

namespace EasySetup
{
    public class Progress : Form, IWorkerForm
    {
        private ProgressBar bar;
        private Label labelStatus;
        private System.ComponentModel.IContainer components = null;

        public Progress()
        {
            InitializeComponent();
        }

        public void HideForm()
        {
            this.Hide();
        }

        public void ShowForm()
        {
            // ShowDialog blocks the calling thread until the form is hidden or closed.
            this.ShowDialog();
        }

        public MessageResult ShowMessage(MessageType Type, MessageID ID, string Message)
        {
            return Messages.ShowMessage(Type, ID, Message);
        }

        public void Update(int Percent, MessageID ID, string Message)
        {
            // Percent must lie within the bar's range, or setting Value throws
            // ArgumentOutOfRangeException.
            bar.Value = Percent;
            labelStatus.Text = Messages.IDToString(ID, Message);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Progress));
            this.bar = new System.Windows.Forms.ProgressBar();
            this.labelStatus = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // bar
            // 
            resources.ApplyResources(this.bar, "bar");
            this.bar.Name = "bar";
            // 
            // labelStatus
            // 
            resources.ApplyResources(this.labelStatus, "labelStatus");
            this.labelStatus.Name = "labelStatus";
            // 
            // $this
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ControlBox = false;
            this.Controls.Add(this.labelStatus);
            this.Controls.Add(this.bar);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Progress";
            this.ShowInTaskbar = false;
            this.TopMost = true;
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
