// Stand-in for the help finder COM library (outside code, Windows only): KHelpFinder.KChmHlp, which
// opens a compiled help (.chm) file at a topic. Here the file opens in the first CHM viewer found on
// the PATH; a missing file or viewer is told in a message box, as the Windows help viewer does.
using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;

namespace KHelpFinder
{
    public interface KChmHlp
    {
        void ShowHelp(string strHelpFile, int nContextID);
    }

    public class KChmHlpClass : KChmHlp
    {
        private static readonly string[] s_strViewers = { "xchm", "kchmviewer", "xdg-open" };

        /// <summary>Opens the help file; nContextID 0 opens its contents.</summary>
        public void ShowHelp(string strHelpFile, int nContextID)
        {
            if (!File.Exists(strHelpFile))
            {
                MessageBox.Show("Cannot open the help file " + strHelpFile + ".", "Help", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            foreach (string strDir in (Environment.GetEnvironmentVariable("PATH") ?? "").Split(Path.PathSeparator))
            {
                foreach (string strViewer in s_strViewers)
                {
                    string strPath = Path.Combine(strDir, strViewer);
                    if (strDir.Length > 0 && File.Exists(strPath))
                    {
                        Process.Start(new ProcessStartInfo(strPath, "\"" + strHelpFile + "\"") { UseShellExecute = false });
                        return;
                    }
                }
            }
            MessageBox.Show("No viewer for the help file " + strHelpFile + " is installed.", "Help", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }
    }
}
