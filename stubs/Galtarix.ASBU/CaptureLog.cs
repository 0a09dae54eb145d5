// Stand-in for the capture application's base utilities (outside code): its error log. Each entry is
// one line appended to Logs/Error.txt under the application's local folder (AscentInfo.LocalPath).
using System;
using System.IO;
using Galtarix.ASBU.Configuration;

namespace Galtarix.ASBU.Log
{
    public class CaptureLog
    {
        /// <summary>The log file that LogError writes.</summary>
        public static string FilePath
        {
            get { return Path.Combine(AscentInfo.LocalPath, "Logs", "Error.txt"); }
        }

        public void LogError(string strSource, int nModule, int nBatchID, int nError, int nLine, int nSeverity,
            string strMessage, string strBatchName, string strExtra)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
            File.AppendAllText(FilePath, string.Format("{0:u}\t{1}\t{2}\t{3}\t{4}\t{5}\t{6}\t{7}\t{8}\t{9}{10}",
                DateTime.Now, strSource, nModule, nBatchID, nError, nLine, nSeverity, strMessage, strBatchName,
                strExtra, Environment.NewLine));
        }
    }
}
