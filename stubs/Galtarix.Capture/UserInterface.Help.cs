// Stand-in for the capture application's user-interface library (outside code):
// Galtarix.AscentCapture.UserInterface HelpForm (a form with context help) and DialogPersist
// (a dialog's place on the screen, kept per user in the registry; Mono keeps it under ~/.mono).
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Microsoft.Win32;
using Galtarix.ASBU.Configuration;

namespace Galtarix.AscentCapture.UserInterface
{
    public class HelpForm : Form
    {
        /// <summary>The topic that ShowHelpTopic opened last (0: none).</summary>
        public int ShownHelpTopic { get; private set; }

        /// <summary>Opens the help topic of that id: Mono starts MONO_HELP_VIEWER on "file::/topic" (ShowHelp with a
        /// HelpNavigator does nothing there), or says that the help viewer could not load.</summary>
        public void ShowHelpTopic(int nTopicID)
        {
            ShownHelpTopic = nTopicID;
            Help.ShowHelp(this, AscentInfo.HelpFile, nTopicID.ToString());
        }
    }

    public class DialogPersist
    {
        private readonly string m_strKey;

        public DialogPersist(string strApplication)
        {
            m_strKey = @"Software\" + strApplication + @"\Dialogs\";
        }

        /// <summary>Puts the form where it was when its states were saved.</summary>
        public void RetrieveStates(Form oForm)
        {
            using (RegistryKey oKey = Registry.CurrentUser.OpenSubKey(m_strKey + oForm.Name))
            {
                if (oKey == null || oKey.GetValue("Left") == null || oKey.GetValue("Top") == null)
                    return;
                oForm.StartPosition = FormStartPosition.Manual;
                oForm.Location = new Point((int)oKey.GetValue("Left"), (int)oKey.GetValue("Top"));
            }
        }

        public void SaveStates(Form oForm)
        {
            using (RegistryKey oKey = Registry.CurrentUser.CreateSubKey(m_strKey + oForm.Name))
            {
                oKey.SetValue("Left", oForm.Location.X);
                oKey.SetValue("Top", oForm.Location.Y);
            }
        }
    }
}
