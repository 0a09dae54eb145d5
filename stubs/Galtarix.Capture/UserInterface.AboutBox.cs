// Stand-in for the capture application's user-interface library (outside code):
// Galtarix.AscentCapture.UserInterface.AboutBoxForm, the About box of the capture programs. It names
// the program that shows it (its assembly's title, version and copyright).
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace Galtarix.AscentCapture.UserInterface
{
    public class AboutBoxForm : Form
    {
        /// <summary>nResourceID: the program's entry in the capture application's string table.</summary>
        public AboutBoxForm(int nResourceID)
        {
            Assembly oAssembly = Assembly.GetEntryAssembly() ?? Assembly.GetCallingAssembly();
            string strTitle = Attribute<AssemblyTitleAttribute>(oAssembly, a => a.Title) ?? oAssembly.GetName().Name;
            string strCopyright = Attribute<AssemblyCopyrightAttribute>(oAssembly, a => a.Copyright) ?? "";

            Text = "About " + strTitle;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            ClientSize = new Size(360, 150);

            Label oText = new Label();
            oText.Name = "lblAbout";
            oText.Text = strTitle + Environment.NewLine + "Version " + oAssembly.GetName().Version
                + Environment.NewLine + strCopyright;
            oText.SetBounds(16, 16, 328, 80);
            Controls.Add(oText);

            Button oOK = new Button();
            oOK.Name = "cmdOK";
            oOK.Text = "OK";
            oOK.DialogResult = DialogResult.OK;
            oOK.SetBounds(268, 110, 76, 26);
            Controls.Add(oOK);
            AcceptButton = oOK;
            CancelButton = oOK;
        }

        private static string Attribute<T>(Assembly oAssembly, Func<T, string> fnValue) where T : Attribute
        {
            object[] oFound = oAssembly.GetCustomAttributes(typeof(T), false);
            return oFound.Length == 0 ? null : fnValue((T)oFound[0]);
        }
    }
}
