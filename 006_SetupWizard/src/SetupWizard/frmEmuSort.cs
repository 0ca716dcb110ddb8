/*
 * Small modal dialog that asks which field to sort the emulator slots by. It makes one radio
 * button per EmuSortType name, selects the first, and gives OK and Cancel buttons that close the
 * dialog with their result. After OK, the caller reads EmulatorSortType, which maps the checked
 * button's name back to the enum.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SetupWizard
{
    /// <summary>
    /// Asks for the field the emulator slots are sorted by.
    /// </summary>
    public class frmEmuSort : Form
    {
        /// <summary>
        /// Sized to the four EmuSortType members. The constructor fills one slot per enum name, so
        /// the size must match the enum.
        /// </summary>
        private RadioButton[] sortButtons = new RadioButton[4];
        private Button btnOK = new Button();
        private Button btnCancel = new Button();

        public frmEmuSort()
        {
            string[] names = Enum.GetNames(typeof(EmuSortType));
            for (int i = 0; i < names.Length; i++)
            {
                sortButtons[i] = new RadioButton();
                sortButtons[i].Name = names[i];
                sortButtons[i].Text = names[i];
                // Buttons are 24 pixels apart, so the fourth sits at y 84, above OK and Cancel at
                // 112.
                sortButtons[i].Location = new Point(16, 12 + i * 24);
                sortButtons[i].Size = new Size(160, 20);
                this.Controls.Add(sortButtons[i]);
            }
            // Radio buttons in the same form exclude each other, so starting with Name checked
            // guarantees one choice.
            sortButtons[0].Checked = true;

            btnOK.Text = "OK";
            // Setting DialogResult makes a click close the modal dialog with that result, with no
            // handler needed.
            btnOK.DialogResult = DialogResult.OK;
            btnOK.Location = new Point(16, 112);
            btnCancel.Text = "Cancel";
            btnCancel.DialogResult = DialogResult.Cancel;
            btnCancel.Location = new Point(104, 112);
            this.Controls.Add(btnOK);
            this.Controls.Add(btnCancel);

            this.AcceptButton = btnOK;
            this.CancelButton = btnCancel;
            this.ClientSize = new Size(192, 148);
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Sort Emulators";
        }

        public EmuSortType EmulatorSortType
        {
            get
            {
                foreach (RadioButton button in sortButtons)
                {
                    if (button.Checked)
                        return (EmuSortType)Enum.Parse(typeof(EmuSortType), button.Name);
                }
                // Reached only if no button is checked, and falls back to sorting by Name.
                return EmuSortType.Name;
            }
        }
    }
}
