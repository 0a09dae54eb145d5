/*
 * Lets an administrator choose batch classes and profile options for export and builds the
 * transfer job for them. InitDialog must be called first: it stores the session and database
 * object, fills the available list from the session's batch class collection, restores saved
 * dialog state and sets the default target path. The add and remove handlers move names between
 * two sorted lists and then refresh the buttons. The Export click locks the selected classes,
 * checks they still exist and sets up the shared Work object. TransferAndClose then writes the
 * file and releases the locks, which are held from that click until then or until an error path.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Galtarix.AscentCapture.ImportExport;
using Galtarix.AbsDB;
using Galtarix.IKdoLib;
using Galtarix.AscentCapture.UserInterface;
using Galtarix.ASBU.Configuration;
using Galtarix.CaptureDataObjects;
using System.Windows.Forms;
using System.IO;
using Galtarix.ASBU.Error;

namespace Galtarix.AdminDialogs
{
    public partial class BatchExportForm : HelpForm
    {
        private const string cm_strActivate = "<ACTIVATION_KEY>";

        //WebHelp Help IDs
        private const int cm_nBatchClassTabHelpID = 158471;
        /// <summary>
        /// Help topic IDs passed to ShowHelpTopic by ShowHelp, one per tab page.
        /// </summary>
        private const int cm_nKCNSProfilesTabHelpID = 158472;
        private const int cm_nUserProfilesTabHelpID = 158476;

        /// <summary>
        /// Reassigned on every GetBatchClassColl call, so it holds the most recently fetched
        /// collection.
        /// </summary>
        private AbsBatchDefColl m_oBatchClasses;
        private AbsAdminSession m_oAdminSession;
        /// <summary>
        /// Built up by buttonExport_Click and later handed to frmMain in TransferAndClose.
        /// </summary>
        private Work m_work = new Work();
        /// <summary>
        /// Non-null only while selected batch classes are locked; UnlockBatchClassesAfterExport
        /// resets it.
        /// </summary>
        private AdminImportSemaphore m_oAdminImportSemaphore;
        private KdoDatabase m_oKdbObj;
        /// <summary>
        /// Maps each batch class name to its BatchDefID so GetExportedItems can turn the names in
        /// the selected list back into IDs.
        /// </summary>
        private Dictionary<string, int> m_oBCIndexer;

        public BatchExportForm()
        {
            InitializeComponent();

            m_oBCIndexer = new Dictionary<string, int>();

            HelpRequested += new HelpEventHandler(HelpForm_HelpRequested);
        }

        /// <summary>
        /// Initialize the dialog
        /// </summary>
        /// <param name="oAdminSession"></param>
        public void InitDialog(AbsAdminSession oAdminSession)
        {
            try
            {
                // Any COMException from here to UpdateButtons is shown, logged and turns the
                // dialog result into Cancel.
                m_oKdbObj = (KdoDatabase)oAdminSession.GetKdoDatabase(cm_strActivate);
                // Must be set before InitListAvailableBC, because GetBatchClassColl reads the
                // session through this field.
                m_oAdminSession = oAdminSession;
                InitListAvailableBC();
                InitSaveAsPath();

                DialogPersist dlgPersist = new DialogPersist(AdminDialogResources.KCAdmin);
                dlgPersist.RetrieveStates(this);
                // Called after the lists are filled so that Add All, Export and the others reflect
                // the loaded items.
                UpdateButtons();
                lstAvailableBC.Focus();
            }
            catch (System.Runtime.InteropServices.COMException oEx)
            {
                Utility.ShowExclamationBox(oEx.Message);
                Utility.LogError(oEx.Source, oEx.ErrorCode, oEx.Message);
                DialogResult = DialogResult.Cancel;
            }
        }

        /// <summary>
        /// Initialize the default path for exporting galtarix capture data.
        /// </summary>
        private void InitSaveAsPath()
        {
            // Builds the default folder from the user's documents folder plus a resource
            // subdirectory, and creates it if it is missing so the save dialog can open there.
            string sPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + System.IO.Path.DirectorySeparatorChar + AdminDialogResources.DefaultExportSubDirectory;

            if (!Directory.Exists(sPath))
            {
                Directory.CreateDirectory(sPath);
            }

            // Sets the default full path of the output file; the save dialog gets the same name, a
            // ".cab" extension and the resource filter.
            txtSaveAs.Text = sPath + System.IO.Path.DirectorySeparatorChar + AdminDialogResources.DefaultExportFile;
            saveFileDialog.FileName = AdminDialogResources.DefaultExportFile;
            saveFileDialog.DefaultExt = ".cab";
            saveFileDialog.InitialDirectory = sPath;
            saveFileDialog.AddExtension = true;
            saveFileDialog.Filter = AdminDialogResources.ExportFileFilter;
        }

        /// <summary>
        /// Add all available BC to list
        /// </summary>
        private void InitListAvailableBC()
        {
            // Both lists are cleared, so every loaded class starts out on the available side.
            lstSelectedBC.Items.Clear();
            lstAvailableBC.Items.Clear();

            foreach (AbsBatchDef oBatchClass in GetBatchClassColl())
            {
                lstAvailableBC.Items.Add(oBatchClass.Name);
                // Each name becomes a key that GetExportedItems later uses to find the class ID.
                m_oBCIndexer.Add(oBatchClass.Name, oBatchClass.BatchDefID);
            }
        }

        private AbsBatchDefColl GetBatchClassColl()
        {
            m_oBatchClasses = m_oAdminSession.GetBatchDefColl(2, AbsCollType.ABS_COLL_ALL);
            return m_oBatchClasses;
        }

        /// <summary>
        /// Event handler for checkbox
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void UpdateButtons(Object sender, EventArgs e)
        {
            UpdateButtons();
        }

        /// <summary>
        /// Update the status of Add/Add All/Remove/Remove All buttons
        /// </summary>
        private void UpdateButtons()
        {
            // Export needs something to export: for example, with the selected list empty and both
            // boxes unchecked it is disabled, and checking either box enables it.
            buttonExport.Enabled = (lstSelectedBC.Items.Count > 0 || chkExportKCNSProfiles.Checked || chkExportUserProfiles.Checked);
            buttonAddAll.Enabled = (lstAvailableBC.Items.Count > 0);
            buttonRemoveAll.Enabled = (lstSelectedBC.Items.Count > 0);
            // SelectedIndex is -1 when nothing is selected, so Remove and Add work only on a
            // current selection.
            buttonRemove.Enabled = (lstSelectedBC.SelectedIndex != -1);
            buttonAdd.Enabled = (lstAvailableBC.SelectedIndex != -1);
        }

        /// <summary>
        /// Event handler for "Add" button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonAdd_Click(object sender, EventArgs e)
        {
            // Reads SelectedItems[0] on each pass because removing an item also takes it out of
            // the selection; the loop ends when the selection is empty.
            while (lstAvailableBC.SelectedItems.Count > 0)
            {
                string sBatchClass = lstAvailableBC.SelectedItems[0] as string;
                //still need to add to the selected ones before removing from available ones
                lstSelectedBC.Items.Add(sBatchClass);
                lstAvailableBC.Items.Remove(sBatchClass);
            }

            // Focus goes to the list that now holds the moved items, and the button states are
            // recomputed from the new counts.
            lstSelectedBC.Focus();
            UpdateButtons();
        }

        /// <summary>
        /// Event handler for "Remove" button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonRemove_Click(object sender, EventArgs e)
        {
            // Mirror of the Add handler: it drains the selection one item at a time until none
            // remains.
            while (lstSelectedBC.SelectedItems.Count > 0)
            {
                string sBatchClass = lstSelectedBC.SelectedItems[0] as string;
                //need to add to the available ones before removing from selected ones
                lstAvailableBC.Items.Add(sBatchClass);
                lstSelectedBC.Items.Remove(sBatchClass);
            }

            lstAvailableBC.Focus();
            UpdateButtons();
        }


        /// <summary>
        /// Event handler for "Add All" button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonAddAll_Click(object sender, EventArgs e)
        {
            // Copies every name first and clears the source afterwards, so the collection being
            // enumerated is not changed during the loop.
            foreach (string sBatchClass in lstAvailableBC.Items)
            {
                lstSelectedBC.Items.Add(sBatchClass);
            }
            lstAvailableBC.Items.Clear();
            UpdateButtons();
        }

        /// <summary>
        /// Event hanlder for "Remove All" button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonRemoveAll_Click(object sender, EventArgs e)
        {
            foreach (string sBatchClass in lstSelectedBC.Items)
            {
                lstAvailableBC.Items.Add(sBatchClass);
            }
            lstSelectedBC.Items.Clear();
            UpdateButtons();
        }

        /// <summary>
        /// Event handler for "Save As" button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSaveAs_Click(object sender, EventArgs e)
        {
            // The path box is read-only, so this dialog is the only way to change the target;
            // cancelling keeps the previous path.
            DialogResult tResult = saveFileDialog.ShowDialog();
            if(tResult.Equals(DialogResult.OK))
            {
                txtSaveAs.Text = saveFileDialog.FileName;
            }
        }
        
        /// <summary>
        /// Event handler for "Export" button, add bc/kcns/up to the work class, then do the transfer
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonExport_Click(object sender, EventArgs e)
        {
            try
            {
                // Points the job at the database object and at the server and local paths, then
                // clears and recreates the destination directory before any batch class is locked.
                m_work.SetDatabase(m_oKdbObj);
                m_work.SourceDirectory = AscentInfo.ServerPath;
                m_work.DestinationDirectory = AscentInfo.LocalPath;
                m_work.ClearDestinationDirectory();
                m_work.CreateDestinationDirectory();

                using (AdminSemaphore oSemaphore = new AdminSemaphore())
                {
                    // The admin semaphore is held for the rest of this block and is released when
                    // the using statement disposes it, also when an exception leaves the block.
                    oSemaphore.Seize();
                    // Names are fetched again from the session, not taken from the list box, so
                    // that classes deleted since the dialog opened can be detected below.
                    List<string> availBcList = new List<string>(lstAvailableBC.Items.Count);
                    foreach (AbsBatchDef oBatchClass in GetBatchClassColl())
                    {
                        availBcList.Add(oBatchClass.Name);
                    }
                    
                    // Put all bc in the work class
                    if (lstSelectedBC.Items.Count > 0)
                    {
                        try
                        {
                            // Each selected class is seized by name before it is added to the job.
                            LockBatchClassesForExport();
                        }
                        catch (DorvolinException ke)
                        {
                            MessageBox.Show(AdminDialogResources.BatchClassLocked,
                                AdminDialogResources.KCAdmin,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning);

                            Utility.LogError(ke.Source, 0, ke.Message);

                            // Calls Relinquish on the semaphore object created before the failure,
                            // then sets None so the dialog stays open instead of closing with the
                            // Export button's OK result.
                            UnlockBatchClassesAfterExport(); // Should not be needed, but to be sure
                            DialogResult = DialogResult.None;
                            return;
                        }
                        foreach (string sBatchClass in lstSelectedBC.Items)
                        {
                            if (!availBcList.Contains(sBatchClass))
                            {
                                // A selected name missing from the fresh collection aborts the
                                // export; the outer COMException handler shows the message,
                                // unlocks and sets Abort.
                                throw new System.Runtime.InteropServices.COMException(String.Format(AdminDialogResources.BatchClassMissing, Environment.NewLine));
                            }
                            m_work.Add(sBatchClass);
                        }

                        // Batch class data is exported only when at least one class was selected;
                        // the profile flags follow the two check boxes.
                        m_work.ImportExportBatchClassData = true;
                    }
                    else
                    {
                        m_work.ImportExportBatchClassData = false;
                    }

                    // Set KCNS and UP flags
                    m_work.ImportExportKCNSProfile = chkExportKCNSProfiles.Checked;
                    m_work.ImportExportUserProfile = chkExportUserProfiles.Checked;
                    m_work.KCNSTransferMode = Work.TransferModes.EXPORT;
                    m_work.TransferMode = Work.TransferModes.EXPORT;
                    m_work.CopySamplePages = true;
                }

                // Ready to export
            }
            catch (System.Runtime.InteropServices.COMException oEx)
            {
                Utility.ShowExclamationBox(oEx.Message);
                Utility.LogError(oEx.Source, oEx.ErrorCode, oEx.Message);
                UnlockBatchClassesAfterExport();
                // Abort closes the dialog with a result other than OK, after the locks taken so
                // far have been released.
                DialogResult = DialogResult.Abort;
            }
            catch (DorvolinException oEx)
            {
                Utility.ShowExclamationBox(oEx.Message);
                Utility.LogError(oEx.Source, (short)oEx.Error, oEx.Message);
                UnlockBatchClassesAfterExport();
                DialogResult = DialogResult.Abort;
            }
        }

        /// <summary>
        /// Do the actual transfer here as we don't need to show the transfer dialog
        /// </summary>
        public void TransferAndClose()
        {
            try
            {
                string sCabFile = txtSaveAs.Text;
                // frmMain runs the transfer with the Work object set up in buttonExport_Click and
                // writes it to the path shown in the text box.
                frmMain transferDlg = new frmMain(m_work);
                transferDlg.Transfer(sCabFile);
                // OK is set only after Transfer returns; a COMException gives Cancel instead.
                DialogResult = DialogResult.OK;
            }
            catch (System.Runtime.InteropServices.COMException oEx)
            {
                Utility.ShowExclamationBox(oEx.Message);
                Utility.LogError(oEx.Source, oEx.ErrorCode, oEx.Message);
                DialogResult = DialogResult.Cancel;
            }
            finally
            {
                // Runs on success and on failure, so the locked batch classes are always released
                // once the transfer ends.
                UnlockBatchClassesAfterExport();
            }
        }

        /// <summary>
        /// Returns the exported items in the listbox
        /// </summary>
        /// <param name="nBatchClassIDs">returns the batchClass IDs</param>
        /// <param name="strBatchClassNames">returns the batchClass names</param>
        /// <returns>the number of items</returns>
        public int GetExportedItems(out int[] nBatchClassIDs, out string[] strBatchClassNames)
        {
            int i = 0;
            // Both arrays are sized to the selected list, so for "A" and "B" each gets two entries
            // and the method returns 2.
            nBatchClassIDs = new int[lstSelectedBC.Items.Count];
            strBatchClassNames = new string[lstSelectedBC.Items.Count];
            foreach (string sBatchClass in lstSelectedBC.Items)
            {
                strBatchClassNames[i] = sBatchClass;
                int nBcID;
                // If a name is missing from the indexer, TryGetValue leaves nBcID at 0 and that 0
                // is stored.
                m_oBCIndexer.TryGetValue(sBatchClass, out nBcID);
                nBatchClassIDs[i] = nBcID;
                i++;
            }

            return i;
        }

        #region Help
        private void buttonHelp_Click(object sender, EventArgs e)
        {
            ShowHelp();
        }

        protected void ShowHelp()
        {
            // Compares the current tab with each page's index; if none matches, no topic is shown.
            int nSelectedIndex = tabExport.SelectedIndex;
            if (nSelectedIndex == tabExport.TabPages.IndexOf(tabBatchClasses))
            {
                ShowHelpTopic(cm_nBatchClassTabHelpID);
            }
            else if (nSelectedIndex == tabExport.TabPages.IndexOf(tabKCNSProfiles))
            {
                ShowHelpTopic(cm_nKCNSProfilesTabHelpID);
            }
            else if (nSelectedIndex == tabExport.TabPages.IndexOf(tabUserProfiles))
            {
                ShowHelpTopic(cm_nUserProfilesTabHelpID);
            }
        }
    
        protected void HelpForm_HelpRequested(object oSender, HelpEventArgs oHelpEventArgs)
        {
            ShowHelp();
            // Marks the F1 request as handled so it is not passed further up.
            oHelpEventArgs.Handled = true;
        }

        #endregion

        private void BatchExportForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Saves the dialog state that InitDialog restores through RetrieveStates the next
            // time.
            DialogPersist dlgPersist = new DialogPersist(AdminDialogResources.KCAdmin);
            dlgPersist.SaveStates(this);
        }

        /// <summary>
        /// Make BC exportable by taking the semaphore (= forcing the batch class not to be opened)
        /// </summary>
        private void LockBatchClassesForExport()
        {
            // A new semaphore object is made for each export, and every selected class is seized
            // through it by name.
            m_oAdminImportSemaphore = new AdminImportSemaphore(m_oAdminSession);
            for (int i = 0; i < lstSelectedBC.Items.Count; i++)
            {
                string sBCname = lstSelectedBC.Items[i].ToString();
                m_oAdminImportSemaphore.SeizeBatchClass(sBCname);
            }
        }

        /// <summary>
        /// Remove semaphore on BCs after transfer, so people can use them
        /// </summary>
        private void UnlockBatchClassesAfterExport()
        {
            // The null check lets this be called more than once, as happens after an error
            // followed by the finally in TransferAndClose.
            if (m_oAdminImportSemaphore != null)
            {
                m_oAdminImportSemaphore.Relinquish();
                m_oAdminImportSemaphore = null;
            }
        }

    }
}
