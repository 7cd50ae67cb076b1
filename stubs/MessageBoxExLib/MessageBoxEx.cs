// Stand-in for the outside MessageBoxEx library, which no registry serves: only the members
// that the program calls. A real modal dialog: a text and the buttons added to it; Show()
// returns the Value of the button that was pressed (null when the dialog is closed otherwise).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Utils.MessageBoxExLib
{
    public class MessageBoxExButton
    {
        public string Text { get; set; }
        public string Value { get; set; }
    }

    public class MessageBoxEx
    {
        private readonly List<MessageBoxExButton> buttons = new List<MessageBoxExButton>();

        public string Caption { get; set; }
        public string Text { get; set; }
        public Font Font { get; set; }
        public bool PlayAlsertSound { get; set; }

        public void AddButton(MessageBoxExButton button)
        {
            buttons.Add(button);
        }

        public string Show()
        {
            return Show(null);
        }

        public string Show(IWin32Window owner)
        {
            string result = null;
            using (Form dialog = new Form())
            {
                dialog.Name = "MessageBoxEx";
                dialog.Text = Caption ?? "";
                dialog.FormBorderStyle = FormBorderStyle.FixedDialog;
                dialog.StartPosition = FormStartPosition.CenterScreen;
                dialog.MinimizeBox = false;
                dialog.MaximizeBox = false;
                dialog.ShowInTaskbar = false;
                if (Font != null)
                    dialog.Font = Font;

                Label label = new Label();
                label.Name = "label_teksti";
                label.Text = Text ?? "";
                label.AutoSize = true;
                label.MaximumSize = new Size(460, 0);
                label.Location = new Point(12, 12);
                dialog.Controls.Add(label);

                FlowLayoutPanel panel = new FlowLayoutPanel();
                panel.FlowDirection = FlowDirection.RightToLeft;
                panel.Dock = DockStyle.Bottom;
                panel.Height = 40;
                panel.Padding = new Padding(6);
                dialog.Controls.Add(panel);
                // Right to left: the first button added stands leftmost.
                for (int i = buttons.Count - 1; i >= 0; i--)
                {
                    MessageBoxExButton b = buttons[i];
                    Button button = new Button();
                    button.Name = b.Value;
                    button.Text = b.Text;
                    button.AutoSize = true;
                    button.Click += delegate { result = b.Value; dialog.Close(); };
                    panel.Controls.Add(button);
                }
                if (buttons.Count > 0)
                    dialog.AcceptButton = (IButtonControl)panel.Controls[panel.Controls.Count - 1];

                Size text = label.GetPreferredSize(new Size(460, 0));
                dialog.ClientSize = new Size(Math.Max(280, text.Width + 24), text.Height + 24 + panel.Height);
                dialog.ShowDialog(owner);
            }
            return result;
        }
    }

    public static class MessageBoxExManager
    {
        /// <summary>A new box without buttons; the name is not used.</summary>
        public static MessageBoxEx CreateMessageBox(string name)
        {
            return new MessageBoxEx();
        }
    }
}
