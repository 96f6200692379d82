// Stand-in for CustomMessageBox.MyMessageBox of the POS link library (another product's):
// a modal message box with one OK button.
using System.Drawing;
using System.Windows.Forms;

namespace CustomMessageBox
{
    public class MyMessageBox : Form
    {
        private MyMessageBox(string message, string caption)
        {
            Text = caption;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            ClientSize = new Size(380, 140);
            var lblMessage = new Label { Name = "lblMessage", Text = message, Location = new Point(12, 12), Size = new Size(356, 80) };
            var btnOK = new Button { Name = "btnOK", Text = "OK", DialogResult = DialogResult.OK, Location = new Point(293, 105) };
            Controls.Add(lblMessage);
            Controls.Add(btnOK);
            AcceptButton = btnOK;
            CancelButton = btnOK;
        }

        public static DialogResult ShowBox(string message, string caption)
        {
            using (var box = new MyMessageBox(message, caption))
                return box.ShowDialog();
        }
    }
}
