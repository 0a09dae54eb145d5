// Stand-in for the capture application's base utilities (outside code): the database library's
// diagnostic log. A failed assertion is appended as one line to Logs/KdbLog.txt under the
// application's local folder (AscentInfo.LocalPath).
using System;
using System.IO;
using Galtarix.ASBU.Configuration;

namespace Galtarix.ASBU.Log
{
    public class KdbLog : IDisposable
    {
        public void Assert(bool bCondition, string strMessage)
        {
            if (bCondition)
                return;
            string strFile = Path.Combine(AscentInfo.LocalPath, "Logs", "KdbLog.txt");
            Directory.CreateDirectory(Path.GetDirectoryName(strFile));
            File.AppendAllText(strFile, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "\tAssert\t" + strMessage + Environment.NewLine);
        }

        public void Dispose()
        {
            GC.SuppressFinalize(this);
        }
    }
}
