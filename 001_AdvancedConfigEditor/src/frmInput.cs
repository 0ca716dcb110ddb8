using System.Drawing;
using System.Windows.Forms;

namespace AdvancedConfigEditor
{
    /// <summary>
    /// Captures one key, or a mouse button clicked in the box, and closes with OK; KeyCode holds it,
    /// without modifiers. Clear closes with OK and no key; Cancel or closing keeps the old mapping.
    /// </summary>
    public class frmInput : Form
    {
        public static Keys KeyCode;

        public frmInput()
        {
            KeyCode = Keys.None;

            Text = "Press a key";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MinimizeBox = false;
            MaximizeBox = false;
            ShowInTaskbar = false;
            ClientSize = new Size(280, 110);

            var lblInfo = new Label
            {
                Text = "Press a key, or click a mouse button here.",
                TextAlign = ContentAlignment.MiddleCenter,
                BorderStyle = BorderStyle.Fixed3D,
                Bounds = new Rectangle(10, 10, 260, 55)
            };
            lblInfo.MouseUp += (s, e) => Take(MouseKey(e.Button));

            var btnClear = new Button { Text = "Clear", Bounds = new Rectangle(110, 75, 75, 25), DialogResult = DialogResult.OK, TabStop = false };
            var btnCancel = new Button { Text = "Cancel", Bounds = new Rectangle(195, 75, 75, 25), DialogResult = DialogResult.Cancel, TabStop = false };

            Controls.AddRange(new Control[] { lblInfo, btnClear, btnCancel });
        }

        private static Keys MouseKey(MouseButtons button)
        {
            switch (button)
            {
                case MouseButtons.Left: return Keys.LButton;
                case MouseButtons.Right: return Keys.RButton;
                case MouseButtons.Middle: return Keys.MButton;
                case MouseButtons.XButton1: return Keys.XButton1;
                case MouseButtons.XButton2: return Keys.XButton2;
            }

            return Keys.None;
        }

        private void Take(Keys key)
        {
            KeyCode = key;
            DialogResult = DialogResult.OK;
        }

        /// <summary>
        /// Every key comes here first, Tab, arrows, Enter and Esc included.
        /// </summary>
        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            Take(keyData & Keys.KeyCode);
            return true;
        }
    }
}
