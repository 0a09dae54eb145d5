// Stand-in for the capture application's base utilities (outside code): where the application's
// server and local folders are. GALTARIX_SERVER_PATH and GALTARIX_LOCAL_PATH set them; by default
// they are folders beside the capture stand-in's data file (GALTARIX_CAPTURE_DATA, by default
// CaptureData.xml beside the program).
using System;
using System.IO;

namespace Galtarix.ASBU.Configuration
{
    public static class AscentInfo
    {
        public const string CaptureDataVariable = "GALTARIX_CAPTURE_DATA";

        /// <summary>The capture stand-in's data file.</summary>
        public static string CaptureDataFile
        {
            get
            {
                string path = Environment.GetEnvironmentVariable(CaptureDataVariable);
                if (string.IsNullOrEmpty(path))
                    path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CaptureData.xml");
                return path;
            }
        }

        /// <summary>The application's help file, in the Help folder of the server folder.</summary>
        public static string HelpFile
        {
            get { return Path.Combine(ServerPath, "Help", "Capture.chm"); }
        }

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
                strPath = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(CaptureDataFile)), strDefault);
            }
            Directory.CreateDirectory(strPath);
            return strPath;
        }
    }
}
