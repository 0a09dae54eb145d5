/*
 * Exposes the batch import and export dialogs to COM clients and returns each dialog's result as
 * an int. The import call creates, shows and disposes its form in one step, then returns the
 * imported IDs and names. The export call keeps its form in a field after showing it. A later
 * CloseExportDialog call must therefore dispose that form, and can transfer first. Both show calls
 * release the passed session's COM wrapper before returning.
 */
using Galtarix.CaptureDataObjects;
using System.Windows.Forms;
using Galtarix.AbsDB;
using System.Runtime.InteropServices;

namespace Galtarix.AdminDialogs
{
    [ProgId("AdminDialogs.AdminDialogCom")]
    [ClassInterface(ClassInterfaceType.None), ComVisible(true), GuidAttribute("B767C2EA-03ED-4c7f-A677-7204BA1EF3A3")]
    public class AdminDialogCom : IAdminDialogCom
    {
        private BatchExportForm m_oBatchExportForm;

        public int ShowBatchImportDialog(string strCabFile, AbsAdminSession oAdSession, out int[] nBatchID, out string[] strOldBCNames, out int nBatchClassCount, out bool bBatchCatalogUpdated)
        {
            int nRC = 0;
            try
            {
                using (BatchImportForm frmImport = new BatchImportForm(strCabFile))
                {
                    frmImport.InitDialog(oAdSession);
                    // The DialogResult enum value reaches the COM caller as its underlying
                    // integer.
                    nRC = (int)frmImport.ShowDialog();
                    nBatchClassCount = frmImport.GetImportedItems(out nBatchID, out strOldBCNames);
                    bBatchCatalogUpdated = frmImport.BatchCatalogUpdated;
                }
            }
            finally
            {
                if (oAdSession != null)
                {
                    // Runs whether the dialog returned or threw. ReleaseComObject is called only
                    // when the session really is a COM wrapper, and nulling the parameter changes
                    // only this method's copy.
                    if (Marshal.IsComObject(oAdSession)) Marshal.ReleaseComObject(oAdSession);
                    oAdSession = null;
                }
            }
            return nRC;
        }

        public int ShowBatchExportDialog(AbsAdminSession oAdSession, out int[] nBatchID, out string[] strBCNames, out int nBatchClassCount)
        {
            int nRC = 0;
            try
            {
                // The form is not disposed here: it stays alive in this field until
                // CloseExportDialog.
                m_oBatchExportForm = new BatchExportForm();
                m_oBatchExportForm.InitDialog(oAdSession);
                
                nRC = (int)m_oBatchExportForm.ShowDialog();
                nBatchClassCount = m_oBatchExportForm.GetExportedItems(out nBatchID, out strBCNames); ;
            }
            finally
            {
                if (oAdSession != null)
                {
                    if (Marshal.IsComObject(oAdSession)) Marshal.ReleaseComObject(oAdSession);
                    oAdSession = null;
                }
            }
            return nRC;
        }

        public void CloseExportDialog(bool bCleanupOnly)
        {
            if (m_oBatchExportForm != null)
            {
                // The using disposes the form in both modes, and bCleanupOnly true only skips
                // TransferAndClose.
                using (m_oBatchExportForm)
                {
                    if (!bCleanupOnly)
                    {
                        m_oBatchExportForm.TransferAndClose();
                    }
                }
            }
        }
    }
}
