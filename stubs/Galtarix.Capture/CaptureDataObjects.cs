// Stand-in for the capture application's class semaphores (outside code): Galtarix.CaptureDataObjects.
// A semaphore is a lock file in the folder "<data file>.locks" beside the capture stand-in's data file
// (CaptureData.cs), holding the id of the process that seized it. Seize throws DorvolinException
// while another living process holds it; a lock left by a process that has ended is taken over.
using System;
using System.Diagnostics;
using System.IO;
using Galtarix.ASBU.Error;
using Galtarix.Capture;

namespace Galtarix.CaptureDataObjects
{
    public abstract class ClassSemaphore : IDisposable
    {
        /// <summary>The error number of a semaphore held by another process.</summary>
        public const int SemaphoreHeldError = 3001;

        private string m_strFile;

        /// <summary>The lock file of the semaphore of that name.</summary>
        public static string LockFile(string strName)
        {
            string strData = Path.GetFullPath(CaptureData.FilePath);
            return Path.Combine(strData + ".locks", strName + ".lock");
        }

        protected void Seize(string strName)
        {
            string strFile = LockFile(strName);
            Directory.CreateDirectory(Path.GetDirectoryName(strFile));
            int nOwn = Process.GetCurrentProcess().Id;
            for (int nTry = 0; ; nTry++)
            {
                try
                {
                    using (StreamWriter w = new StreamWriter(new FileStream(strFile, FileMode.CreateNew)))
                        w.Write(nOwn);
                    m_strFile = strFile;
                    return;
                }
                catch (IOException) when (File.Exists(strFile) && nTry < 2)
                {
                    int nHolder;
                    int.TryParse(File.ReadAllText(strFile).Trim(), out nHolder);
                    if (nHolder == nOwn)
                        return;     // held by this process already; its holder relinquishes it
                    if (IsAlive(nHolder))
                        throw new DorvolinException(SemaphoreHeldError,
                            string.Format("{0} is in use by another process ({1}).", strName, nHolder));
                    File.Delete(strFile);
                }
            }
        }

        private static bool IsAlive(int nProcess)
        {
            try
            {
                return nProcess > 0 && !Process.GetProcessById(nProcess).HasExited;
            }
            catch (ArgumentException)
            {
                return false;
            }
        }

        public void Relinquish()
        {
            if (m_strFile != null)
            {
                File.Delete(m_strFile);
                m_strFile = null;
            }
        }

        public void Dispose()
        {
            Relinquish();
        }
    }

    /// <summary>Held while a batch class is exported, imported or edited.</summary>
    public class BatchClassSemaphore : ClassSemaphore
    {
        public void Seize(int nBatchClassID) { Seize("BatchClass." + nBatchClassID); }
    }

    public class DocumentClassSemaphore : ClassSemaphore
    {
        public void Seize(int nDocClassID) { Seize("DocumentClass." + nDocClassID); }
    }

    public class FolderClassSemaphore : ClassSemaphore
    {
        public void Seize(int nFolderClassID) { Seize("FolderClass." + nFolderClassID); }
    }

    public class FieldTypeSemaphore : ClassSemaphore
    {
        public void Seize(int nFieldTypeID) { Seize("FieldType." + nFieldTypeID); }
    }

    /// <summary>Held while Administration transfers setup data.</summary>
    public class AdminSemaphore : ClassSemaphore
    {
        public void Seize() { Seize("Admin"); }
    }
}
