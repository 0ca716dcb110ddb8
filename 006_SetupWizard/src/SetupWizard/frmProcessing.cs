/*
 * Shows a small progress window that, once it is first shown, calls every OnUpdateLoop handler
 * count - start times on the UI thread, moves the bar after each call, and then closes itself. The
 * whole loop runs inside OnShown, so the form handles no other messages until the loop ends.
 * Update repaints the bar at once after each step.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SetupWizard
{
    /// <summary>
    /// Runs OnUpdateLoop once for each value from start to count - 1 (backwards when reverse is
    /// set), shows the progress and closes itself.
    /// </summary>
    public class frmProcessing : Form
    {
        public delegate void UpdateLoopDelegate(int LoopValue, int LoopCount);
        public event UpdateLoopDelegate OnUpdateLoop;

        private int count;
        private int start;
        private bool reverse;
        private ProgressBar progressBar = new ProgressBar();

        public frmProcessing(int count, int start, bool reverse)
        {
            this.count = count;
            this.start = start;
            this.reverse = reverse;

            progressBar.Location = new Point(8, 8);
            progressBar.Size = new Size(280, 24);
            // When count <= start, the loop never runs and the form closes at once. Math.Max keeps
            // the bar's maximum at 1 in that case.
            progressBar.Maximum = Math.Max(count - start, 1);

            this.ClientSize = new Size(296, 40);
            this.Controls.Add(progressBar);
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.ControlBox = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Processing...";
        }

        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            for (int i = 0; i < count - start; i++)
            {
                if (OnUpdateLoop != null)
                {
                    // With start = 2 and count = 5, handlers get 2, 3, 4, or 4, 3, 2 when reverse
                    // is set. The second argument is always count, not the number of steps.
                    OnUpdateLoop(reverse ? count - 1 - i : start + i, count);
                }
                progressBar.Value = i + 1;
                progressBar.Update();
            }
            this.Close();
        }
    }
}
