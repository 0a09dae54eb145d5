/*
 * Holds admin semaphores for a batch class and the definitions it depends on, so they are seized
 * together and released together. SeizeBatchClass finds the batch class by name through the
 * session. It then seizes the batch class's semaphore, those of its document and folder classes,
 * and those of every field definition in the session's collection. Each seized semaphore is stored
 * in a dictionary keyed by definition ID, so one instance never seizes the same ID twice, even
 * across several batch classes. Relinquish releases and disposes all of them and empties the
 * dictionaries. A session must be supplied by constructor or SetAbsAdminSession before seizing.
 */
using System;
using System.Collections.Generic;
using Galtarix.CaptureDataObjects;
using Galtarix.AbsDB;
using Galtarix.ASBU.Interop;

namespace Galtarix.AdminDialogs
{
    public sealed class AdminImportSemaphore
    {
        private AbsAdminSession m_oAbsAdminSession;
        /// <summary>
        /// There is one dictionary per definition kind. A document class and a folder class with
        /// the same ID therefore do not collide.
        /// </summary>
        private Dictionary<int, BatchClassSemaphore> m_oBatchSemaphoreList = new Dictionary<int, BatchClassSemaphore>();
        private Dictionary<int, DocumentClassSemaphore> m_oDocSemaphoreList = new Dictionary<int, DocumentClassSemaphore>();
        private Dictionary<int, FolderClassSemaphore> m_oFolderSemaphoreList = new Dictionary<int, FolderClassSemaphore>();
        private Dictionary<int, FieldTypeSemaphore> m_oFieldTypeSemaphoreList = new Dictionary<int, FieldTypeSemaphore>();

        /// <summary>
        /// Leaves the session null, so SetAbsAdminSession must be called before SeizeBatchClass or
        /// that call throws ArgumentNullException.
        /// </summary>
        public AdminImportSemaphore()
        {
        }

        public AdminImportSemaphore(AbsAdminSession oAdminSession)
        {
            this.m_oAbsAdminSession = oAdminSession;
        }

        public void SetAbsAdminSession(AbsAdminSession oAdminSession)
        {
            this.m_oAbsAdminSession = oAdminSession;
        }

        public void SeizeBatchClass(string strBatchClassName)
        {
            if (this.m_oAbsAdminSession == null)
            {
                throw new ArgumentNullException("AbsAdminSession");
            }

            // An unknown name yields null, and the call then does nothing at all.
            AbsBatchDef oBatchDef = FindBatchClass(m_oAbsAdminSession, strBatchClassName);

            if (oBatchDef != null)
            {
                int nBatchClassID = oBatchDef.BatchDefID;

                // A batch class this instance already holds is skipped entirely, including its
                // documents, folders and field types. Seizing the same name twice seizes once, and
                // two batch classes that share a document class seize it only once.
                if (!m_oBatchSemaphoreList.ContainsKey(nBatchClassID))
                {
                    BatchClassSemaphore oBatchClassSemaphore = new BatchClassSemaphore();
                    m_oBatchSemaphoreList.Add(nBatchClassID, oBatchClassSemaphore);
                    oBatchClassSemaphore.Seize(nBatchClassID);
                    SeizeBatchClassDocs(oBatchDef);
                    SeizeBatchClassFolders(oBatchDef);
                    // Field types come from the session's whole collection, not from the batch
                    // class, so every batch class yields the same set.
                    SeizeBatchClassFieldTypes();
                }
            }
        }

        /// <summary>
        /// Afterwards the instance holds nothing and can seize again with the same session.
        /// </summary>
        public void Relinquish()
        {
            RelinquishBatchSemaphores();
            RelinquishDocSemaphores();
            RelinquishFolderSemaphores();
            RelinquishFieldTypeSemaphores();
        }

        private void SeizeBatchClassDocs(AbsBatchDef oBatchDef)
        {
            // The collection is handed to a ComDisposer, whose Dispose runs when the using block
            // exits.
            AbsDocumentDefColl oDocDefColl = oBatchDef.GetDocumentDefColl(0x2, AbsCollType.abs_AdminSemaphoreCollection);
            using (ComDisposer oComDispose = new ComDisposer(oDocDefColl))
            {
                foreach (AbsDocumentDef oAbsDocDef in oDocDefColl)
                {

                    if (!this.m_oDocSemaphoreList.ContainsKey(oAbsDocDef.DocDefID))
                    {
                        DocumentClassSemaphore docSemaphore = new DocumentClassSemaphore();
                        m_oDocSemaphoreList.Add(oAbsDocDef.DocDefID, docSemaphore);
                        docSemaphore.Seize(oAbsDocDef.DocDefID);
                    }
                }
            }
        }

        private void SeizeBatchClassFolders(AbsBatchDef oBatchDef)
        {
            AbsFolderDefColl oFolderDefColl = oBatchDef.GetFolderDefColl(0x2, AbsCollType.abs_AdminSemaphoreCollection);
            using (ComDisposer oComDispose = new ComDisposer(oFolderDefColl))
            {
                foreach (AbsFolderDef oAbsFolderDef in oFolderDefColl)
                {

                    if (!this.m_oFolderSemaphoreList.ContainsKey(oAbsFolderDef.FolderDefID))
                    {
                        FolderClassSemaphore folderSemaphore = new FolderClassSemaphore();
                        m_oFolderSemaphoreList.Add(oAbsFolderDef.FolderDefID, folderSemaphore);
                        folderSemaphore.Seize(oAbsFolderDef.FolderDefID);
                    }
                }
            }
        }

        private void SeizeBatchClassFieldTypes()
        {
            // Uses the session field directly. SeizeBatchClass has already checked that it is not
            // null before calling this.
            AbsFieldDefColl oFieldDefColl = m_oAbsAdminSession.GetFieldDefColl(0x2, AbsCollType.abs_AdminSemaphoreCollection);
            using (ComDisposer dispose = new ComDisposer(oFieldDefColl))
            {
                foreach (AbsFieldDef oFieldDef in oFieldDefColl)
                {

                    if (!this.m_oFieldTypeSemaphoreList.ContainsKey(oFieldDef.FieldDefID))
                    {
                        FieldTypeSemaphore fieldTypeSemaphore = new FieldTypeSemaphore();
                        m_oFieldTypeSemaphoreList.Add(oFieldDef.FieldDefID,fieldTypeSemaphore);
                        fieldTypeSemaphore.Seize(oFieldDef.FieldDefID);
                    }
                }
            }
        }

        private void RelinquishBatchSemaphores()
        {
            foreach (int nID in m_oBatchSemaphoreList.Keys)
            {
                BatchClassSemaphore oSemaphore = m_oBatchSemaphoreList[nID];
                oSemaphore.Relinquish();
                oSemaphore.Dispose();
            }

            // Cleared only after the loop, because removing entries while enumerating Keys would
            // invalidate the enumerator.
            m_oBatchSemaphoreList.Clear();
        }

        private void RelinquishDocSemaphores()
        {
            foreach (int nID in m_oDocSemaphoreList.Keys)
            {
                DocumentClassSemaphore oSemaphore = m_oDocSemaphoreList[nID];
                oSemaphore.Relinquish();
                oSemaphore.Dispose();
            }

            m_oDocSemaphoreList.Clear();
        }

        private void RelinquishFolderSemaphores()
        {
            foreach (int nID in m_oFolderSemaphoreList.Keys)
            {
                FolderClassSemaphore oSemaphore = m_oFolderSemaphoreList[nID];
                oSemaphore.Relinquish();
                oSemaphore.Dispose();
            }

            m_oFolderSemaphoreList.Clear();
        }

        private void RelinquishFieldTypeSemaphores()
        {
            foreach (int nID in m_oFieldTypeSemaphoreList.Keys)
            {
                FieldTypeSemaphore oSemaphore = m_oFieldTypeSemaphoreList[nID];
                oSemaphore.Relinquish();
                oSemaphore.Dispose();
            }

            m_oFieldTypeSemaphoreList.Clear();
        }

        private AbsBatchDef FindBatchClass(AbsAdminSession session, string strBatchClassname)
        {
            AbsBatchDefColl oBatchDefColl = session.GetBatchDefColl(0x2, AbsCollType.abs_AdminSemaphoreCollection);
            using (ComDisposer disposer = new ComDisposer(oBatchDefColl))
            {
                foreach (AbsBatchDef oBatchDef in oBatchDefColl)
                {
                    // The comparison is exact and case-sensitive, and a null name matches nothing.
                    // The first match is returned, and the using block still disposes the
                    // collection on that early return.
                    if (oBatchDef.Name.Equals(strBatchClassname))
                    {
                        return oBatchDef;
                    }
                }
            }

            return null;
        }
    }
}
