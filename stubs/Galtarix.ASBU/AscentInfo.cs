// Stand-in for the capture application's base utilities (outside code): where the application's
// server and local folders are. GALTARIX_SERVER_PATH and GALTARIX_LOCAL_PATH set them; by default
// they are folders beside the capture stand-in's data file (GALTARIX_CAPTURE_DATA).
using System;
using System.IO;

namespace Galtarix.ASBU.Configuration
{
    public static class AscentInfo
    {
        public static string ServerPath
        {
            get { return Folder("GALTARIX_SERVER_PATH", "Server"); }
        }

        public static string LocalPath
        {
            get { return Folder("GALTARIX_LOCAL_PATH", "Local"); }
        }

        private static string Folder(string strVariable, string strDefault)
        {
            string strPath = Environment.GetEnvironmentVariable(strVariable);
            if (string.IsNullOrEmpty(strPath))
            {
                string strData = Environment.GetEnvironmentVariable("GALTARIX_CAPTURE_DATA");
                string strBase = string.IsNullOrEmpty(strData)
                    ? AppDomain.CurrentDomain.BaseDirectory
                    : Path.GetDirectoryName(Path.GetFullPath(strData));
                strPath = Path.Combine(strBase, strDefault);
            }
            Directory.CreateDirectory(strPath);
            return strPath;
        }
    }
}
