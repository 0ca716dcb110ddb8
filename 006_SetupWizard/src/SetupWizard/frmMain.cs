/*
 * Main wizard window. The constructor publishes itself and its panel through Global and loads the
 * definition file into an XmlSectionArray. It then shows the first page, which calls back into
 * EnableButtons. Defaults, Back and Next pass straight to the current page or the XmlSectionArray.
 * Finish saves the open page through LeaveSection before closing.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SetupWizard
{
    /// <summary>
    /// The wizard window: the page panel (Global.MainPanel) above Defaults, Back, Next and Finish.
    /// </summary>
    public class frmMain : Form
    {
        public XmlSectionArray SectionArray;
        private Panel panel = new Panel();
        private Button butDefaults = new Button();
        private Button butBack = new Button();
        private Button butNext = new Button();
        private Button butFinish = new Button();

        public frmMain()
        {
            Text = "Setup Wizard";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new Size(496, 436);

            panel.Location = new Point(4, 4);
            panel.Size = new Size(488, 388);
            // Pages taller than the panel scroll; ShowSection resets the scroll before each page
            // is drawn.
            panel.AutoScroll = true;
            panel.BorderStyle = BorderStyle.Fixed3D;

            AddButton(butDefaults, "Defaults", 8, butDefaults_Click);
            AddButton(butBack, "< Back", 248, butBack_Click);
            AddButton(butNext, "Next >", 328, butNext_Click);
            AddButton(butFinish, "Finish", 416, butFinish_Click);
            Controls.Add(panel);

            // Must come before the next two lines, because the first page draws into
            // Global.MainPanel and calls Global.MainForm.EnableButtons.
            Global.MainForm = this;
            Global.MainPanel = panel;
            SectionArray = new XmlSectionArray(Settings.Files.Definition);
            // Needs at least one Section in the definition file; otherwise index 0 throws.
            // EnableButtons reads SectionArray, so the field has to be assigned before this call.
            SectionArray.ShowSection(SectionArray.SectionArray[0]);
        }

        private void AddButton(Button button, string text, int x, EventHandler click)
        {
            button.Text = text;
            // Buttons sit at y 402, below the panel, which ends at 4 + 388 = 392.
            button.Location = new Point(x, 402);
            button.Size = new Size(72, 24);
            button.Click += click;
            Controls.Add(button);
        }

        public void EnableButtons()
        {
            butDefaults.Enabled = true;
            // Back needs a page in the history stack, and Next needs a page that GetNextSection
            // would go to.
            butBack.Enabled = SectionArray.CanGoBack;
            butNext.Enabled = SectionArray.GetNextSection() != null;
            butFinish.Enabled = true;
        }

        public void DisableButtons()
        {
            butDefaults.Enabled = false;
            butBack.Enabled = false;
            butNext.Enabled = false;
            butFinish.Enabled = false;
        }

        private void butDefaults_Click(object sender, EventArgs e)
        {
            SectionArray.Current.SetDefaults();
        }

        private void butBack_Click(object sender, EventArgs e)
        {
            SectionArray.Back();
        }

        private void butNext_Click(object sender, EventArgs e)
        {
            SectionArray.Next();
        }

        private void butFinish_Click(object sender, EventArgs e)
        {
            // Saves the current page before the window closes, the same way leaving a page does.
            SectionArray.LeaveSection();
            Close();
        }
    }
}
