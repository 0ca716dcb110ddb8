using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Windows.Forms;

namespace SetupWizard
{
    public class AutoSizeLabel
    {
        /// <summary>
        /// Sets the height to that of the text word-wrapped to the label's width.
        /// </summary>
        public static void AutoSizeLabelHeight(Label label)
        {
            Size size = TextRenderer.MeasureText(label.Text, label.Font, new Size(label.Width, Int32.MaxValue), TextFormatFlags.WordBreak);
            label.Height = size.Height;
        }
    }

    /// <summary>
    /// Orders files oldest first by their last write time.
    /// </summary>
    public class DateComparer : IComparer
    {
        public int Compare(object x, object y)
        {
            return ((FileSystemInfo)x).LastWriteTime.CompareTo(((FileSystemInfo)y).LastWriteTime);
        }
    }

    /// <summary>
    /// Prints plain text on the printer chosen in the print dialog, one page after another.
    /// </summary>
    public class PrintTextBox
    {
        private PrintDocument document = new PrintDocument();
        private string[] lines;
        private int line;

        public PrintTextBox()
        {
            document.PrintPage += new PrintPageEventHandler(document_PrintPage);
        }

        public bool SetPrinterSettings()
        {
            using (PrintDialog dialog = new PrintDialog())
            {
                dialog.Document = document;
                return dialog.ShowDialog() == DialogResult.OK;
            }
        }

        public void Print(string text)
        {
            lines = text.Replace("\r", "").Split('\n');
            line = 0;
            document.Print();
        }

        private void document_PrintPage(object sender, PrintPageEventArgs e)
        {
            using (Font font = new Font("Courier New", 10))
            {
                float y = e.MarginBounds.Top;
                while (line < lines.Length && y + font.GetHeight(e.Graphics) <= e.MarginBounds.Bottom)
                {
                    e.Graphics.DrawString(lines[line++], font, Brushes.Black, e.MarginBounds.Left, y);
                    y += font.GetHeight(e.Graphics);
                }
            }
            e.HasMorePages = line < lines.Length;
        }
    }
}
