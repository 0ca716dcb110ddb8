using System.Windows.Forms;

namespace AdvancedConfigEditor
{
    /// <summary>
    /// A horizontal etched separator across the control's width.
    /// </summary>
    public class Line : Control
    {
        public Line()
        {
            TabStop = false;
            SetStyle(ControlStyles.Selectable, false);
            SetStyle(ControlStyles.ResizeRedraw, true);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            ControlPaint.DrawBorder3D(e.Graphics, 0, Height / 2, Width, 2, Border3DStyle.Etched, Border3DSide.Top);
        }
    }
}
