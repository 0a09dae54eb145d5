// Stand-in for the capture application's logging library (outside code): its error log. Each entry
// is one tab-separated line appended to Logs/ACLog.txt under the application's local folder.
using System;
using System.IO;
using Galtarix.ASBU.Configuration;

namespace ACLog
{
    public static class ACErrorLog
    {
        public static string FilePath
        {
            get { return Path.Combine(AscentInfo.LocalPath, "Logs", "ACLog.txt"); }
        }

        public static void LogError(string strSource, int nError, string strDescription, string strDetail)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
            File.AppendAllText(FilePath, string.Join("\t", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"),
                strSource, nError.ToString(), strDescription.Replace('\n', ' '), strDetail) + Environment.NewLine);
        }
    }
}
