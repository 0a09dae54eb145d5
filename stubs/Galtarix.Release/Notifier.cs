// Stand-in for the PDF server's workgroup-hub notifier (outside code): Galtarix.Notifier.Interop.
// A workgroup hub is a folder; its dictionaries are the files in its Dictionaries folder and its
// workflows the files in its Workflows folder. Lists are file names joined by "|". Calls return 1 on
// success, 0 when the hub is not an existing folder or was not initialized.
using System;
using System.IO;
using System.Linq;

namespace Galtarix.Notifier.Interop
{
    public class CaptureNotifier
    {
        private string m_strHub;

        public int NotifierInitialize(string strHub)
        {
            m_strHub = null;
            if (string.IsNullOrEmpty(strHub) || !Directory.Exists(strHub))
                return 0;
            m_strHub = strHub;
            return 1;
        }

        public int EnumerateDictionaries(ref string strList)
        {
            return Enumerate("Dictionaries", ref strList);
        }

        public int EnumerateWorkflows(ref string strList)
        {
            return Enumerate("Workflows", ref strList);
        }

        public int NotifierUninitialize()
        {
            m_strHub = null;
            return 1;
        }

        private int Enumerate(string strFolder, ref string strList)
        {
            if (m_strHub == null)
                return 0;
            string strPath = Path.Combine(m_strHub, strFolder);
            strList = !Directory.Exists(strPath) ? ""
                : string.Join("|", Directory.GetFiles(strPath).Select(Path.GetFileName).OrderBy(s => s, StringComparer.Ordinal));
            return 1;
        }
    }
}
