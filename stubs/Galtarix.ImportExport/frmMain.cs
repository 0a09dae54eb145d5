// Stand-in for the capture application's Import/Export utility (outside code):
// Galtarix.AscentCapture.ImportExport.frmMain, the transfer window. It runs a Work's transfer, lists its
// steps, and makes (export) or reads (import) the .cab file with Debian's gcab. Errors of a transfer
// come out as COMException, as from the COM utility.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

namespace Galtarix.AscentCapture.ImportExport
{
    public class frmMain : Form
    {
        public Label lblCaption;
        private readonly ListBox lstProgress;
        private readonly Work m_oWork;

        public frmMain(Work oWork)
        {
            m_oWork = oWork;
            lblCaption = new Label { Location = new Point(8, 8), AutoSize = true };
            lstProgress = new ListBox { Location = new Point(8, 30), Size = new Size(360, 160) };
            Controls.Add(lblCaption);
            Controls.Add(lstProgress);
            ClientSize = new Size(376, 198);
            m_oWork.Progress += s => lstProgress.Items.Add(s);
        }

        public void ClearScreen()
        {
            lstProgress.Items.Clear();
        }

        /// <summary>Unpacks the .cab file into the work's transfer folder.</summary>
        public void Unpack(string strCabFile)
        {
            string strFolder = m_oWork.ImportFolder;
            if (!File.Exists(strCabFile))
                throw new COMException("The file " + strCabFile + " does not exist.");
            if (Directory.Exists(strFolder))
                Directory.Delete(strFolder, true);
            Directory.CreateDirectory(strFolder);
            Gcab(strFolder, "-x -C " + Quote(strFolder) + " " + Quote(Path.GetFullPath(strCabFile)));
        }

        /// <summary>Export: writes the transfer folder and packs it into the .cab file strTarget.
        /// Import: imports the unpacked transfer folder; strTarget is the image folder ("" = the destination).</summary>
        public void Transfer(string strTarget)
        {
            try
            {
                if (m_oWork.TransferMode == Work.TransferModes.EXPORT)
                {
                    string strFolder = m_oWork.Export();
                    string strCab = Path.GetFullPath(strTarget);
                    Directory.CreateDirectory(Path.GetDirectoryName(strCab));
                    if (File.Exists(strCab))
                        File.Delete(strCab);
                    StringBuilder oArgs = new StringBuilder("-c " + Quote(strCab));
                    foreach (string strFile in Directory.GetFiles(strFolder, "*", SearchOption.AllDirectories))
                        oArgs.Append(' ').Append(Quote(strFile.Substring(strFolder.Length).TrimStart(Path.DirectorySeparatorChar)));
                    Gcab(strFolder, oArgs.ToString());
                }
                else
                {
                    m_oWork.Import(strTarget);
                }
            }
            catch (COMException)
            {
                throw;
            }
            catch (Exception oEx)
            {
                throw new COMException(oEx.Message, oEx);
            }
        }

        private static string Quote(string strArg)
        {
            return "\"" + strArg.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"";
        }

        private void Gcab(string strFolder, string strArgs)
        {
            ProcessStartInfo oInfo = new ProcessStartInfo("gcab", strArgs)
            {
                WorkingDirectory = strFolder,
                UseShellExecute = false,
                RedirectStandardError = true,
                RedirectStandardOutput = true
            };
            using (Process oGcab = Process.Start(oInfo))
            {
                string strOut = oGcab.StandardOutput.ReadToEnd();
                string strErr = oGcab.StandardError.ReadToEnd();
                oGcab.WaitForExit();
                if (oGcab.ExitCode != 0)
                    throw new COMException("gcab: " + strErr.Trim());
            }
            lstProgress.Items.Add("gcab " + strArgs);
        }
    }
}
