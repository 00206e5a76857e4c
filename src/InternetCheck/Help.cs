using System.Windows.Forms;

namespace InternetCheck
{
    /// <summary>
    /// The window that each Help? link opens: the link's text and a button that closes it.
    /// </summary>
    public class Help : Form
    {
        public Help(string text)
        {
            Text = "Help";
            ClientSize = new System.Drawing.Size(380, 200);
            Button close = new Button { Text = "Close", Dock = DockStyle.Bottom };
            close.Click += (sender, e) => Close();
            Controls.Add(new Label { Text = text, Dock = DockStyle.Fill, Padding = new Padding(8) });
            Controls.Add(close);
            AcceptButton = close;
        }
    }
}
