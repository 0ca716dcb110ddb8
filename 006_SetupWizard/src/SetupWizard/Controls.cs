/*
 * Builds Windows Forms controls for the wizard's pages through static factory methods. Each one
 * creates a single control and suspends its layout, then sets position, size, name, tab order and
 * text from the arguments. It then registers the tooltip and event handler, resumes layout, and
 * returns the control for the caller to add to a container. All tooltips go through one shared
 * ToolTip instance. Handlers are attached only after the initial text, selection or check state is
 * set, so building a control does not raise the caller's event. SelectComboBoxItem is public, so
 * callers can also reselect a combo box entry by text later.
 */
#region Usings

using System.Drawing;
using System;
using System.Windows.Forms;

#endregion

namespace SetupWizard
{
  /// <summary>
  /// Helper functions to create controls with tooltips
  /// </summary>
  public class Controls
  {
    /// <summary>
    /// One ToolTip shared by every control these methods build; SetToolTip stores the text per
    /// control on this single instance.
    /// </summary>
    static ToolTip ControlToolTip = new ToolTip();

    public static Label AddLabel(string name, string text, string tooltip, int tabindex, int x, int y, int width, int height, ContentAlignment align, FontStyle style)
    {
      Label label = new Label();
      label.SuspendLayout();
      label.Font = new System.Drawing.Font("Verdana", 8.0F, style, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      label.Location = new System.Drawing.Point(x, y);
      label.Name = name;
      label.Size = new System.Drawing.Size(width, height);
      label.TabIndex = tabindex;
      label.Text = text;
      label.TextAlign = align;
      // Called only after Font, Size and Text are assigned, so it works from the label's final
      // font and text rather than the defaults.
      AutoSizeLabel.AutoSizeLabelHeight(label);
      // Tooltip text is passed through WordWrap.Wrap with 50 before it is registered; every
      // factory with a tooltip does the same except AddLink.
      ControlToolTip.SetToolTip(label, WordWrap.Wrap(tooltip, 50));
      label.ResumeLayout();
      return label;
    }

    public static TextBox AddTextBox(EventHandler evnt, string name, string text, string tooltip, int tabindex, int x, int y, int width, int height, bool readOnly)
    {
      TextBox textbox = new TextBox();
      textbox.SuspendLayout();
      textbox.HideSelection = true;
      textbox.Location = new System.Drawing.Point(x, y);
      textbox.Name = name;
      textbox.Size = new System.Drawing.Size(width, height);
      textbox.TabIndex = tabindex;
      textbox.Text = text;
      textbox.ReadOnly = readOnly;
      ControlToolTip.SetToolTip(textbox, WordWrap.Wrap(tooltip, 50));
      // The handler is hooked after Text is assigned, so setting the initial value does not call
      // evnt.
      textbox.TextChanged += evnt;
      textbox.ResumeLayout();
      return textbox;
    }

    /// <summary>
    /// Same construction as AddTextBox, but the handler goes to KeyDown instead of TextChanged, so
    /// the caller reacts to key presses rather than to each text change.
    /// </summary>
    public static TextBox AddTextBoxKeyDown(KeyEventHandler evnt, string name, string text, string tooltip, int tabindex, int x, int y, int width, int height, bool readOnly)
    {
      TextBox textbox = new TextBox();
      textbox.SuspendLayout();
      textbox.HideSelection = true;
      textbox.Location = new System.Drawing.Point(x, y);
      textbox.Name = name;
      textbox.Size = new System.Drawing.Size(width, height);
      textbox.TabIndex = tabindex;
      textbox.Text = text;
      textbox.ReadOnly = readOnly;
      ControlToolTip.SetToolTip(textbox, WordWrap.Wrap(tooltip, 50));
      textbox.KeyDown += evnt;
      textbox.ResumeLayout();
      return textbox;
    }

    public static Button AddButton(EventHandler evnt, string name, string text, string tooltip, int tabindex, int x, int y, int width, int height)
    {
      Button button = new Button();
      button.SuspendLayout();
      // FlatStyle.System leaves drawing of the button to the operating system.
      button.FlatStyle = System.Windows.Forms.FlatStyle.System;
      button.Location = new System.Drawing.Point(x, y);
      button.Name = name;
      button.Size = new System.Drawing.Size(width, height);
      button.TabIndex = tabindex;
      button.Text = text;
      ControlToolTip.SetToolTip(button, WordWrap.Wrap(tooltip, 50));
      button.Click += evnt;
      button.ResumeLayout();
      return button;
    }

    /// <summary>
    /// Compares each item's ToString with str after lowering both, so matching ignores case. The
    /// loop does not stop at a hit, so with duplicates the last match wins: items {"A","b","B"} and
    /// str "b" end at index 2. When nothing matches, the selection is cleared to -1.
    /// </summary>
    public static void SelectComboBoxItem(ComboBox combobox, string str)
    {
      bool found = false;

      // Handled before the loop because str.ToLower() would throw on null; a null str clears the
      // selection.
      if (str == null)
      {
        combobox.SelectedIndex = -1;
        return;
      }

      for (int index = 0; index < combobox.Items.Count; ++index)
      {
        if (combobox.Items[index].ToString().ToLower() == str.ToLower())
        {
          combobox.SelectedIndex = index;
          found = true;
        }
      }

      if (!found)
      {
        combobox.SelectedIndex = -1;
      }
    }

    public static ComboBox AddComboBox(EventHandler evnt, string name, string[] list, string tooltip, string select, int tabindex, int x, int y, int width, int height)
    {
      ComboBox combobox = new ComboBox();
      combobox.SuspendLayout();
      // DropDownList lets the user only pick an item from the list, never type free text.
      combobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      combobox.Location = new System.Drawing.Point(x, y);
      combobox.Name = name;
      combobox.Size = new System.Drawing.Size(width, height);
      combobox.TabIndex = tabindex;
      combobox.Text = "";
      combobox.Items.AddRange(list);
      // The initial selection is made before SelectedValueChanged is hooked, so the caller's
      // handler is not called for it.
      SelectComboBoxItem(combobox, select);
      ControlToolTip.SetToolTip(combobox, WordWrap.Wrap(tooltip, 50));
      combobox.SelectedValueChanged += evnt;
      combobox.ResumeLayout();
      return combobox;
    }

    /// <summary>
    /// Overload that picks the initial item by position instead of by text.
    /// </summary>
    public static ComboBox AddComboBox(EventHandler evnt, string name, string[] list, string tooltip, int select, int tabindex, int x, int y, int width, int height)
    {
      ComboBox combobox = new ComboBox();
      combobox.SuspendLayout();
      combobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      combobox.Location = new System.Drawing.Point(x, y);
      combobox.Name = name;
      combobox.Size = new System.Drawing.Size(width, height);
      combobox.TabIndex = tabindex;
      combobox.Text = "";
      combobox.Items.AddRange(list);
      // An index at or past the end of list is ignored and the box keeps its default of no
      // selection; with a 3-item list, select 3 leaves SelectedIndex at -1.
      if (select < list.Length)
      {
        combobox.SelectedIndex = select;
      }
      ControlToolTip.SetToolTip(combobox, WordWrap.Wrap(tooltip, 50));
      combobox.SelectedValueChanged += evnt;
      combobox.ResumeLayout();
      return combobox;
    }

    public static RadioButton AddRadioButton(EventHandler evnt, string name, string text, int tabindex, int x, int y, int width, int height, bool check)
    {
      RadioButton radiobutton = new RadioButton();
      radiobutton.SuspendLayout();
      radiobutton.Location = new System.Drawing.Point(x, y);
      radiobutton.Name = name;
      radiobutton.Size = new System.Drawing.Size(width, height);
      radiobutton.TabIndex = tabindex;
      radiobutton.Text = text;
      // Checked is set before CheckedChanged is hooked, so the initial state does not fire evnt;
      // radio buttons get no tooltip.
      radiobutton.Checked = check;
      radiobutton.CheckedChanged += evnt;
      radiobutton.ResumeLayout();
      return radiobutton;
    }

    public static Label AddLink(EventHandler evnt, string name, string url, string tooltip, int tabindex, int x, int y, int width, int height, ContentAlignment align)
    {
      Label label = new Label();
      label.SuspendLayout();
      // Hand cursor only when a click handler is given; with a null evnt the Click += below adds
      // nothing.
      if (evnt != null) label.Cursor = Cursors.Hand;
      // An underlined font here and the blue ForeColor below give the label a hyperlink look.
      label.Font = new Font("Verdana", 8.0F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      label.Location = new System.Drawing.Point(x, y);
      label.Name = name;
      label.Size = new System.Drawing.Size(width, height);
      label.TabIndex = tabindex;
      label.Text = name;
      label.TextAlign = align;
      label.ForeColor = Color.Blue;
      // The tooltip is registered as given, without wrapping.
      ControlToolTip.SetToolTip(label, tooltip);
      label.Click += evnt;
      label.ResumeLayout();
      return label;
    }

    /// <summary>
    /// Same as the overload below, but leaves Image unset.
    /// </summary>
    public static PictureBox AddPictureBox(EventHandler evnt, string name, string tooltip, int tabindex, int x, int y, int width, int height)
    {
      PictureBox box = new PictureBox();
      box.SuspendLayout();
      if (evnt != null) 
        box.Cursor = Cursors.Hand;
      box.Location = new System.Drawing.Point(x, y);
      box.Name = name;
      box.Size = new System.Drawing.Size(width, height);
      // StretchImage scales whatever image is assigned to the box's full size.
      box.SizeMode = PictureBoxSizeMode.StretchImage;
      box.TabIndex = tabindex;
      // TabStop false makes keyboard tabbing skip the picture even though a TabIndex is assigned.
      box.TabStop = false;
      ControlToolTip.SetToolTip(box, WordWrap.Wrap(tooltip, 50));
      box.Click += evnt;
      box.ResumeLayout();
      return box;
    }

    public static PictureBox AddPictureBox(EventHandler evnt, Image image, string name, string tooltip, int tabindex, int x, int y, int width, int height)
    {
      PictureBox box = new PictureBox();
      box.SuspendLayout();
      if (evnt != null) box.Cursor = Cursors.Hand;
      box.Location = new System.Drawing.Point(x, y);
      box.Name = name;
      box.Image = image;
      box.Size = new System.Drawing.Size(width, height);
      box.SizeMode = PictureBoxSizeMode.StretchImage;
      box.TabIndex = tabindex;
      box.TabStop = false;
      ControlToolTip.SetToolTip(box, WordWrap.Wrap(tooltip, 50));
      box.Click += evnt;
      box.ResumeLayout();
      return box;
     }

    public Controls()
    {
    }
  }
}
