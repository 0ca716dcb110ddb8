/*
 * Modal dialog that records the next key pressed and closes. ProcessCmdKey sees each key before
 * the dialog's controls do and stores its code without modifiers, together with a name from
 * KeyCodes. Clicking Cancel, or closing the window, leaves KeyCode at -1 so the caller can tell
 * that no key was chosen.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SetupWizard
{
    /// <summary>
    /// Waits for one key press. KeyCode is its virtual-key code (-1 when cancelled), KeyName its
    /// name.
    /// </summary>
    public class frmGetKey : Form
    {
        public string KeyName = "";
        /// <summary>
        /// Starts at -1, so closing the window any way other than a key press reads as cancelled.
        /// </summary>
        public int KeyCode = -1;

        private Label label1 = new Label();
        private Button btnCancel = new Button();

        public frmGetKey(string title)
        {
            label1.Font = new Font("Microsoft Sans Serif", 18F);
            label1.Location = new Point(16, 16);
            label1.Size = new Size(264, 80);
            label1.Text = "Press a Key...";
            label1.TextAlign = ContentAlignment.MiddleCenter;

            btnCancel.Location = new Point(104, 112);
            btnCancel.Size = new Size(88, 32);
            btnCancel.Text = "Cancel";
            btnCancel.Click += new EventHandler(this.btnCancel_Click);

            this.ClientSize = new Size(296, 152);
            this.Controls.Add(btnCancel);
            this.Controls.Add(label1);
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            // Stays above other windows while it waits for a key.
            this.TopMost = true;
            this.Text = title;
        }

        /// <summary>
        /// Takes every key, arrows, Tab, Enter and Escape included, before the dialog uses it.
        /// </summary>
        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            // Masking keeps only the key and drops the modifier bits, so Shift+A is stored as
            // Keys.A, which is 65.
            KeyCode = (int)(keyData & Keys.KeyCode);
            KeyName = KeyCodes.KeyToString(KeyCode);
            this.Close();
            // Returning true marks the key as handled, so Escape, Enter or Space do not also act
            // on the Cancel button.
            return true;
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            // Set again so a Cancel click always reports -1.
            KeyCode = -1;
            this.Close();
        }
    }
}
