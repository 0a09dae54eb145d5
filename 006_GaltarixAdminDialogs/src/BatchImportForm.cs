/*
 * Shows a modal dialog that unpacks an import archive and lets the user pick which batch classes,
 * KCNS profiles and user profiles to bring in. The choices are handed to a shared Work container,
 * which performs the transfer. The caller builds the form with the archive path and must call
 * InitDialog before showing it, because the Shown handler binds the database obtained there to
 * Work, unpacks the archive and fills the available list. Import rebuilds Work from the selected
 * names, locks the chosen batch classes when a Replace mode applies, transfers, refreshes profiles
 * and unlocks in a finally block. Afterwards the caller reads BatchCatalogUpdated and
 * GetImportedItems.
 */
namespace Galtarix.AdminDialogs
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;
	using Galtarix.AbsDB;
	using Galtarix.AscentCapture;
	using Galtarix.AscentCapture.UserInterface;
	using Galtarix.AscentCapture.ImportExport;
	using Galtarix.ASBU.Configuration;
	using Galtarix.ASBU.Log;
	using Galtarix.IKdoLib;
	using Galtarix.ASBU.Error;
	using Galtarix.ASBU.ACLicClnt;
	using Galtarix.ACIS.ACISConfiguration;

	/// <summary>
	/// Summary description for BatchImportForm.
	/// </summary>
	public class BatchImportForm : Galtarix.AscentCapture.UserInterface.HelpForm
	{
		/// <summary>
		/// One container serves both phases: Shown fills it from the unpacked archive, and Import
		/// empties it and refills it with only the selected names.
		/// </summary>
		private Galtarix.AscentCapture.ImportExport.Work	m_work = new Galtarix.AscentCapture.ImportExport.Work();

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components;

		/// <summary>
		/// Topic IDs passed to ShowHelpTopic, one per tab page; ShowHelp picks one by the selected
		/// tab.
		/// </summary>
		private const int cm_nBatchClassTabHelpID = 158473;
		private const int cm_nKCNSProfilesTabHelpID = 158474;
		private const int cm_nUserProfilesTabHelpID = 158475;

		private System.Windows.Forms.Button buttonCancel;
		private System.Windows.Forms.Button buttonHelp;
		private System.Windows.Forms.Button buttonImport;
		private System.Windows.Forms.TabControl tabImport;
		private System.Windows.Forms.TabPage tabBatchClasses;
		private System.Windows.Forms.TabPage tabKCNSProfiles;
		private System.Windows.Forms.TabPage tabUserProfiles;
		private System.Windows.Forms.ListBox lstAvailableBC;
		private System.Windows.Forms.Label lblAvailable;
		private System.Windows.Forms.Button buttonAdd;
		private System.Windows.Forms.Label lblSelected;
		private System.Windows.Forms.ListBox lstSelectedBC;
		private System.Windows.Forms.Button buttonRemoveAll;
		private System.Windows.Forms.Button buttonRemove;
		private System.Windows.Forms.Button buttonAddAll;
		private System.Windows.Forms.GroupBox grpBCTransferMode;
		private System.Windows.Forms.RadioButton optBCRename;
		private System.Windows.Forms.RadioButton optBCSkip;
		private System.Windows.Forms.RadioButton optBCReplace;
		private System.Windows.Forms.CheckBox chkImportKCNSProfiles;
		private System.Windows.Forms.CheckBox chkImportUserProfiles;
		private System.Windows.Forms.GroupBox grpKCNSTransferMode;
		private System.Windows.Forms.RadioButton optKCNSReplace;
		private System.Windows.Forms.RadioButton optKCNSSkip;
		private System.Windows.Forms.CheckBox chkImportBCAssignment;

		// Definition of the secret key
		private const string cm_strActivate = "<ACTIVATION_KEY>";
		/// <summary>
		/// Archive path kept from construction until Shown unpacks it.
		/// </summary>
		private string m_strCABFile;
		private Galtarix.IKdoLib.KdoDatabase m_oKdbObj;
		/// <summary>
		/// Set by a successful import that included user profiles or batch classes; exposed through
		/// BatchCatalogUpdated.
		/// </summary>
		private bool m_bBatchCatUpdated;
		private Galtarix.AbsDB.AbsAdminSession m_oAbsAdminSession;
		/// <summary>
		/// Non-null only between LockBatchesForImport and UnlockBatchesAfterImport.
		/// </summary>
		private AdminImportSemaphore m_oAdminImportSemaphore;

		public BatchImportForm(string strCABFile)
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			// Attach the event handler.
			this.HelpRequested += new HelpEventHandler(this.HelpForm_HelpRequested);
			m_strCABFile = strCABFile;
		}

		public void InitDialog(AbsAdminSession oAdminSession)
		{
			m_oAbsAdminSession = oAdminSession;
			// The database object obtained here is released as a COM object in Dispose.
			m_oKdbObj = oAdminSession.GetKdoDatabase(cm_strActivate);

			// Restore the dialog state.
			DialogPersist oPersist = new DialogPersist(AdminDialogResources.KCAdmin);
			// Restores the control states that FormClosed saves, so earlier choices reappear.
			oPersist.RetrieveStates(this);
			UpdateButtons(); 
			lstAvailableBC.Focus();

			// by default the batch catalog has not been updated
			m_bBatchCatUpdated = false ;
		}

		private void BatchImportForm_Shown(object sender, EventArgs e)
		{
			try
			{
				// assign the database to the object for use in the business logic layer
				m_work.SetDatabase(m_oKdbObj);

				// clear the container the first time
				m_work.RemoveAll();
				// Items are read from the local path after unpacking; the import later writes to
				// AscentInfo.ServerPath.
				m_work.SourceDirectory = AscentInfo.LocalPath;

				// unpack the selected archive to the current machines \bin directory
				frmMain oImportForm = new frmMain(m_work);
				oImportForm.lblCaption.Text = AdminDialogResources.ImportUnpacking;
				// Unpacking must finish before the Have* checks and PopFromSrc below, which read
				// what the archive delivered.
				oImportForm.Unpack(m_strCABFile);
				
				// examine the archive for the various types of profiles to see
				// if any data for delivery is available
				bool bKCNSEnable = HaveKCNSProfilesToImport();
				chkImportKCNSProfiles.Enabled = bKCNSEnable;
				// A disabled checkbox is also unchecked, so UpdateButtons cannot enable Import for
				// data the archive does not contain.
				if (!chkImportKCNSProfiles.Enabled)
				{
					chkImportKCNSProfiles.Checked = false;
				}

				bool bUserProfEnable;
				bUserProfEnable = HaveUserProfilesToImport();
				chkImportUserProfiles.Enabled = bUserProfEnable;
				if (!chkImportUserProfiles.Enabled)
				{
					chkImportUserProfiles.Checked = false;
				}

				// Assignment import is offered only when Work reports HaveBatchDefRights.
				chkImportBCAssignment.Enabled = m_work.HaveBatchDefRights;
				if (chkImportBCAssignment.Enabled == false)
				{
					chkImportBCAssignment.Checked = false;
				}

				// initialize the list box of adavailable batch classes
				int nBatchClasses;
				nBatchClasses = InitAvailableBCList();
				// Warns only when nothing at all is importable, for example zero batch classes
				// with neither profile kind present.
				if (nBatchClasses < 1 && !bKCNSEnable && !bUserProfEnable)
				{
					Utility.ShowExclamationBox(String.Format(AdminDialogResources.NoBatchClasses, Environment.NewLine));
				}
			}
			catch (System.Runtime.InteropServices.COMException exc)
			{
				// cannot reasonably to proceed from here
				Utility.ShowExclamationBox(exc.Message);
				Utility.LogError(exc.Source, exc.ErrorCode, exc.Message);
				// Abort, unlike Cancel, tells the caller the dialog failed during setup.
				DialogResult = DialogResult.Abort;
				Close();
			}
			// Runs on both the success and failure paths so the buttons match the list contents.
			UpdateButtons(); 
		}

		private int InitAvailableBCList()
		{
			// Both lists are cleared so a repeated call does not duplicate names.
			lstAvailableBC.Items.Clear();
			lstSelectedBC.Items.Clear();

			// Pop all the data to the source filter.
			m_work.PopFromSrc();

			// add items to the list box
			for (int i = 0, nEnd = m_work.Count; i < nEnd; i++)
			{
				lstAvailableBC.Items.Add(m_work.Item(i));
			}
			// Returns the list count, which equals the number of Work items added.
			return lstAvailableBC.Items.Count;
		} // InitAvailableBCList

		public bool BatchCatalogUpdated
		{
			get { return m_bBatchCatUpdated ; }
		}
		
		private void UpdateButtons(object sender, System.EventArgs e)
		{
			UpdateButtons();
		}

		private void UpdateButtons()
		{
			// Import needs at least one selected batch class or one checked profile kind.
			buttonImport.Enabled = (lstSelectedBC.Items.Count > 0) || 
				chkImportUserProfiles.Checked ||
				chkImportKCNSProfiles.Checked;

			buttonAddAll.Enabled = lstAvailableBC.Items.Count > 0;
			buttonRemoveAll.Enabled = lstSelectedBC.Items.Count > 0;

			buttonRemove.Enabled = (lstSelectedBC.SelectedIndex != -1);
			buttonAdd.Enabled = (lstAvailableBC.SelectedIndex != -1);

			grpKCNSTransferMode.Enabled = chkImportKCNSProfiles.Checked;
		}

		private void buttonAdd_Click(object sender, System.EventArgs e)
		{
			// Each removal shrinks SelectedItems, so the loop ends when every selected name has
			// moved; both lists are sorted, so moved names land in order.
			while (lstAvailableBC.SelectedItems.Count > 0)
			{
				string strItem = lstAvailableBC.SelectedItems[0] as string;
				
				lstSelectedBC.Items.Add(strItem);
				lstAvailableBC.Items.Remove(strItem);
			}
			lstSelectedBC.Focus() ;
			UpdateButtons();
		}

		private void buttonRemove_Click(object sender, System.EventArgs e)
		{
			while (lstSelectedBC.SelectedItems.Count > 0)
			{
				string strItem = lstSelectedBC.SelectedItems[0] as string;
				
				lstAvailableBC.Items.Add(strItem);
				lstSelectedBC.Items.Remove(strItem);
			}
			lstAvailableBC.Focus() ;
			UpdateButtons();
		}

		private void buttonAddAll_Click(object sender, System.EventArgs e)
		{
			// The source list is cleared only after the loop, because removing items while
			// enumerating them would break the foreach.
			foreach (string strItem in lstAvailableBC.Items)
			{
				lstSelectedBC.Items.Add(strItem);
			}
         lstSelectedBC.Focus() ;
			lstAvailableBC.Items.Clear();
			UpdateButtons();
		}

		private void buttonRemoveAll_Click(object sender, System.EventArgs e)
		{
			foreach (string strItem in lstSelectedBC.Items)
			{
				lstAvailableBC.Items.Add(strItem);
			}
			lstAvailableBC.Focus() ;
			lstSelectedBC.Items.Clear();
			UpdateButtons();
		}

		private void buttonImport_Click(object sender, System.EventArgs e)
		{
			// Captured once so the same values drive the Work setup, the profile refresh and the
			// catalog flag below.
			int nItems = lstSelectedBC.Items.Count;
			bool bImportKCNSProfiles = chkImportKCNSProfiles.Checked;
			bool bImportUserProfiles = chkImportUserProfiles.Checked;

			try
			{
				// User can press cancel from batch class admin form so we set the 
				// result to OK.
				DialogResult = DialogResult.OK;

				// Discards the full archive list loaded in Shown so only the selected names are
				// transferred.
				m_work.RemoveAll();
				int nItem;
				string strItem;
				for (nItem = 0; nItem < nItems; ++nItem)
				{
					// add the batch class name to the work container
					strItem = lstSelectedBC.Items[nItem].ToString();
					m_work.Add(strItem);
				}
				// With no batch classes selected, these two Work settings are left untouched.
				if (nItems > 0)
				{
					m_work.ImportExportBatchClassData = true;
					m_work.ImportBatchClassAssignmentData = chkImportBCAssignment.Checked;
				}
				m_work.ImportExportKCNSProfile = bImportKCNSProfiles;
				m_work.ImportExportUserProfile = bImportUserProfiles;
				m_work.DestinationDirectory = AscentInfo.ServerPath;

				// perform the transfer
				frmMain oImportForm = new frmMain(m_work);
				oImportForm.lblCaption.Text = AdminDialogResources.Importing;

				// always copy the sample pages
				m_work.CopySamplePages = true;

				oImportForm.ClearScreen();

				// batch class settings 
				Work.TransferModes nMode = Work.TransferModes.Replace;
				// Replace applies when neither Skip nor Rename is checked; the designer default is
				// Rename.
				if (optBCSkip.Checked)
				{
					nMode = Work.TransferModes.Skip;
				}
				else if (optBCRename.Checked)
				{
					nMode = Work.TransferModes.Rename;
				}
				m_work.TransferMode = nMode;

				// KCNS profiles
				nMode = Work.TransferModes.Replace;
				// KCNS has only two choices: Skip (the designer default) or Replace.
				if (optKCNSSkip.Checked)
				{
					nMode = Work.TransferModes.Skip;
				}
				m_work.KCNSTransferMode = nMode;

				try
				{
					// Locking happens only if either mode is Replace; with the defaults Rename and
					// Skip, no lock is taken.
					if ((m_work.TransferMode == Work.TransferModes.Replace) || (m_work.KCNSTransferMode == Work.TransferModes.Replace))
					{
						try
						{
							LockBatchesForImport();
						}
						catch (DorvolinException ex)
						{
							System.Windows.Forms.MessageBox.Show(AdminDialogResources.BatchClassLocked, AdminDialogResources.KCAdmin, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
							Utility.LogError(ex.Source, 0, ex.Message);
							// The Import button's DialogResult is OK, so setting None here keeps
							// the dialog open after the warning.
							DialogResult = DialogResult.None; // do not close this window
							return;
						}
					}

					// do the transfer
					string imageDirDestParam = "";
					oImportForm.Transfer(imageDirDestParam);

					// assure that any and all profile changes become visible immediately
					// according to requirements, perform this step only if importing KCNS
					// or batch classes
					if (bImportKCNSProfiles || nItems > 0)
					{
						try
						{
							// The using block disposes the manager even if a call inside throws.
							using (AcisProfileManager oProfileManager = new AcisProfileManager())
							{
								oProfileManager.InitAdminExtensions();
								oProfileManager.Refresh();
								oProfileManager.UpdateAllProfiles(false);
								oProfileManager.BroadcastChangeNotification();
							}
						}
						catch (LicClientException ex)
						{
							MessageBox.Show(AdminDialogResources.LicenseServerExceptionOnImport, AdminDialogResources.KCAdmin, MessageBoxButtons.OK, MessageBoxIcon.Warning);
							Utility.LogError(ex.Source, 0, ex.Message);
						}
					}

					// if importing user profiles - set flag to update the batch
					// catalog
					if (bImportUserProfiles || nItems > 0)
					{
						m_bBatchCatUpdated = true;
					}
				}
				finally
				{
					// Also runs on the early return after a failed lock, so the semaphore created
					// in LockBatchesForImport is relinquished.
					UnlockBatchesAfterImport();
				}
			}
			catch (System.Runtime.InteropServices.COMException exc)
			{
				// cannot reasonably to proceed from here
				Utility.ShowExclamationBox(exc.Message);
				Utility.LogError(exc.Source, exc.ErrorCode, exc.Message);
				// Cancel overrides the OK set at the start, so the caller sees the import as not
				// completed.
				DialogResult = DialogResult.Cancel;
			}
		}

		/// <summary>
		/// Fills two parallel arrays in the sorted order of the selected list; with selections "A"
		/// and "B", names[0] is "A" and IDs[0] is the new ID Work maps from "A". Meaningful only
		/// after a successful import.
		/// </summary>
		public int GetImportedItems(out int[] nBatchClassIDs, out string[] strOldBatchClassNames)
		{
			int nItems = 0;
			nBatchClassIDs = new int[lstSelectedBC.Items.Count];
			strOldBatchClassNames = new string[lstSelectedBC.Items.Count];
			foreach (string strItem in lstSelectedBC.Items)
			{
				strOldBatchClassNames[nItems] = strItem;

				// retrieve from the work container the corresponding new batch id
				// (batch class id)
				nBatchClassIDs[nItems] = m_work.GetNewBatchDefIDFromOldName(strOldBatchClassNames[nItems]);				
				nItems++;
			}
			return nItems;
		}

		private bool HaveKCNSProfilesToImport()
		{
			// look in the database for the profile objects
			return m_work.HaveKCNSProfiles;
		}

		private bool HaveUserProfilesToImport()
		{
			// look for the profile objects in the database
			return m_work.HaveUserProfiles;
		}

		/// <summary>
		/// This method iterates through the collection of batch classes to import, creating a semaphore as needed
		/// to prevent importing batches that are in use.
		/// </summary>
		void LockBatchesForImport()
		{
			// Create the semaphore object.
			m_oAdminImportSemaphore = new AdminImportSemaphore(m_oAbsAdminSession);

			// Iterate the collection.
			string strBatchClassName;
			// Seizes every selected name; the first throw stops the loop and reaches the caller's
			// catch.
			for (int i = 0; i < lstSelectedBC.Items.Count; i++)
			{
				strBatchClassName = lstSelectedBC.Items[i].ToString();
				m_oAdminImportSemaphore.SeizeBatchClass(strBatchClassName);
			}
		}

		/// <summary>
		/// This method relinquishes the locks held by the Admin Import Semaphore object.
		/// </summary>
		void UnlockBatchesAfterImport()
		{
			// The null check makes this a no-op when no lock was taken.
			if (m_oAdminImportSemaphore != null)
			{
				// Unlock all the batch classes we locked previously.
				m_oAdminImportSemaphore.Relinquish();
				// Clearing the field lets a later import create a fresh semaphore.
				m_oAdminImportSemaphore = null;
			}
		} // UnlockBatchesAfterImport

		private void buttonHelp_Click(object sender, System.EventArgs e)
		{
			ShowHelp();
		}

		protected void ShowHelp()
		{
			// If the selected index matches no known page, no help is shown.
			int nTab = tabImport.SelectedIndex;

			if (nTab == tabImport.TabPages.IndexOf(tabBatchClasses))
			{
				ShowHelpTopic(cm_nBatchClassTabHelpID);
			}
			else if (nTab == tabImport.TabPages.IndexOf(tabKCNSProfiles))
			{
				ShowHelpTopic(cm_nKCNSProfilesTabHelpID);
			}
			else if (nTab == tabImport.TabPages.IndexOf(tabUserProfiles))
			{
				ShowHelpTopic(cm_nUserProfilesTabHelpID);
			}
		}

		protected void HelpForm_HelpRequested(object oSender, HelpEventArgs oHelpEventArgs)
		{
			ShowHelp();
			// Marking the event handled stops further default help processing for the same
			// request.
			oHelpEventArgs.Handled = true;
		}

		private void BatchImportForm_FormClosed(object sender, FormClosedEventArgs e)
		{
			// Save the dialog state.
			DialogPersist oPersist = new DialogPersist(AdminDialogResources.KCAdmin);
			oPersist.SaveStates(this);
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null)
				{
					components.Dispose();
				}
			}

			//Release KDB object
			if (m_oKdbObj != null)
			{
				// Runs even when disposing is false, so the COM reference is released on both
				// dispose paths.
				if (System.Runtime.InteropServices.Marshal.IsComObject(m_oKdbObj)) System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oKdbObj);
				m_oKdbObj = null;
			}

			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code

		/// <summary>
		/// Besides layout, this wires both lists' SelectedIndexChanged and both profile checkboxes'
		/// CheckedChanged to UpdateButtons, maps a double click to Add or Remove, and sets the
		/// default choices Rename and Skip.
		/// </summary>
		private void InitializeComponent()
		{
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(BatchImportForm));
			this.buttonCancel = new System.Windows.Forms.Button();
			this.buttonHelp = new System.Windows.Forms.Button();
			this.buttonImport = new System.Windows.Forms.Button();
			this.tabImport = new System.Windows.Forms.TabControl();
			this.tabBatchClasses = new System.Windows.Forms.TabPage();
			this.chkImportBCAssignment = new System.Windows.Forms.CheckBox();
			this.grpBCTransferMode = new System.Windows.Forms.GroupBox();
			this.optBCReplace = new System.Windows.Forms.RadioButton();
			this.optBCRename = new System.Windows.Forms.RadioButton();
			this.optBCSkip = new System.Windows.Forms.RadioButton();
			this.buttonRemoveAll = new System.Windows.Forms.Button();
			this.buttonRemove = new System.Windows.Forms.Button();
			this.buttonAddAll = new System.Windows.Forms.Button();
			this.buttonAdd = new System.Windows.Forms.Button();
			this.lblSelected = new System.Windows.Forms.Label();
			this.lstSelectedBC = new System.Windows.Forms.ListBox();
			this.lstAvailableBC = new System.Windows.Forms.ListBox();
			this.lblAvailable = new System.Windows.Forms.Label();
			this.tabKCNSProfiles = new System.Windows.Forms.TabPage();
			this.chkImportKCNSProfiles = new System.Windows.Forms.CheckBox();
			this.grpKCNSTransferMode = new System.Windows.Forms.GroupBox();
			this.optKCNSReplace = new System.Windows.Forms.RadioButton();
			this.optKCNSSkip = new System.Windows.Forms.RadioButton();
			this.tabUserProfiles = new System.Windows.Forms.TabPage();
			this.chkImportUserProfiles = new System.Windows.Forms.CheckBox();
			this.tabImport.SuspendLayout();
			this.tabBatchClasses.SuspendLayout();
			this.grpBCTransferMode.SuspendLayout();
			this.tabKCNSProfiles.SuspendLayout();
			this.grpKCNSTransferMode.SuspendLayout();
			this.tabUserProfiles.SuspendLayout();
			this.SuspendLayout();
			// 
			// buttonCancel
			// 
            resources.ApplyResources(this.buttonCancel, "buttonCancel");
			this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.buttonCancel.Name = "buttonCancel";
			this.buttonCancel.UseVisualStyleBackColor = true;

			// 
			// buttonHelp
			// 
			resources.ApplyResources(this.buttonHelp, "buttonHelp");
			this.buttonHelp.Name = "buttonHelp";
			this.buttonHelp.UseVisualStyleBackColor = true;
			this.buttonHelp.Click += new System.EventHandler(this.buttonHelp_Click);
			// 
			// buttonImport
			// 
			resources.ApplyResources(this.buttonImport, "buttonImport");
			this.buttonImport.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.buttonImport.Name = "buttonImport";
			this.buttonImport.UseVisualStyleBackColor = true;
			this.buttonImport.Click += new System.EventHandler(this.buttonImport_Click);
			// 
			// tabImport
			// 
			this.tabImport.Controls.Add(this.tabBatchClasses);
			this.tabImport.Controls.Add(this.tabKCNSProfiles);
			this.tabImport.Controls.Add(this.tabUserProfiles);
			resources.ApplyResources(this.tabImport, "tabImport");
			this.tabImport.Name = "tabImport";
			this.tabImport.SelectedIndex = 0;
			// 
			// tabBatchClasses
			// 
			this.tabBatchClasses.Controls.Add(this.chkImportBCAssignment);
			this.tabBatchClasses.Controls.Add(this.grpBCTransferMode);
			this.tabBatchClasses.Controls.Add(this.buttonRemoveAll);
			this.tabBatchClasses.Controls.Add(this.buttonRemove);
			this.tabBatchClasses.Controls.Add(this.buttonAddAll);
			this.tabBatchClasses.Controls.Add(this.buttonAdd);
			this.tabBatchClasses.Controls.Add(this.lblSelected);
			this.tabBatchClasses.Controls.Add(this.lstSelectedBC);
			this.tabBatchClasses.Controls.Add(this.lstAvailableBC);
			this.tabBatchClasses.Controls.Add(this.lblAvailable);
			resources.ApplyResources(this.tabBatchClasses, "tabBatchClasses");
			this.tabBatchClasses.Name = "tabBatchClasses";
			this.tabBatchClasses.UseVisualStyleBackColor = true;
			// 
			// chkImportBCAssignment
			// 
			resources.ApplyResources(this.chkImportBCAssignment, "chkImportBCAssignment");
			this.chkImportBCAssignment.Name = "chkImportBCAssignment";
			this.chkImportBCAssignment.UseVisualStyleBackColor = false;
			// 
			// grpBCTransferMode
			// 
			this.grpBCTransferMode.Controls.Add(this.optBCReplace);
			this.grpBCTransferMode.Controls.Add(this.optBCRename);
			this.grpBCTransferMode.Controls.Add(this.optBCSkip);
			resources.ApplyResources(this.grpBCTransferMode, "grpBCTransferMode");
			this.grpBCTransferMode.Name = "grpBCTransferMode";
			this.grpBCTransferMode.TabStop = false;
			// 
			// optBCReplace
			// 
			resources.ApplyResources(this.optBCReplace, "optBCReplace");
			this.optBCReplace.Name = "optBCReplace";
			this.optBCReplace.UseVisualStyleBackColor = true;
			// 
			// optBCRename
			// 
			resources.ApplyResources(this.optBCRename, "optBCRename");
			this.optBCRename.Checked = true;
			this.optBCRename.Name = "optBCRename";
			this.optBCRename.TabStop = true;
			this.optBCRename.UseVisualStyleBackColor = true;
			// 
			// optBCSkip
			// 
			resources.ApplyResources(this.optBCSkip, "optBCSkip");
			this.optBCSkip.Name = "optBCSkip";
			this.optBCSkip.UseVisualStyleBackColor = true;
			// 
			// buttonRemoveAll
			// 
			resources.ApplyResources(this.buttonRemoveAll, "buttonRemoveAll");
			this.buttonRemoveAll.Name = "buttonRemoveAll";
			this.buttonRemoveAll.UseVisualStyleBackColor = true;
			this.buttonRemoveAll.Click += new System.EventHandler(this.buttonRemoveAll_Click);
			// 
			// buttonRemove
			// 
			resources.ApplyResources(this.buttonRemove, "buttonRemove");
			this.buttonRemove.Name = "buttonRemove";
			this.buttonRemove.UseVisualStyleBackColor = true;
			this.buttonRemove.Click += new System.EventHandler(this.buttonRemove_Click);
			// 
			// buttonAddAll
			// 
			resources.ApplyResources(this.buttonAddAll, "buttonAddAll");
			this.buttonAddAll.Name = "buttonAddAll";
			this.buttonAddAll.UseVisualStyleBackColor = true;
			this.buttonAddAll.Click += new System.EventHandler(this.buttonAddAll_Click);
			// 
			// buttonAdd
			// 
			resources.ApplyResources(this.buttonAdd, "buttonAdd");
			this.buttonAdd.Name = "buttonAdd";
			this.buttonAdd.UseVisualStyleBackColor = true;
			this.buttonAdd.Click += new System.EventHandler(this.buttonAdd_Click);
			// 
			// lblSelected
			// 
			resources.ApplyResources(this.lblSelected, "lblSelected");
			this.lblSelected.Name = "lblSelected";
			// 
			// lstSelectedBC
			// 
			this.lstSelectedBC.FormattingEnabled = true;
			resources.ApplyResources(this.lstSelectedBC, "lstSelectedBC");
			this.lstSelectedBC.Name = "lstSelectedBC";
			this.lstSelectedBC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
			this.lstSelectedBC.Sorted = true;
			this.lstSelectedBC.SelectedIndexChanged += new System.EventHandler(this.UpdateButtons);
			this.lstSelectedBC.DoubleClick += new System.EventHandler(this.buttonRemove_Click);
			// 
			// lstAvailableBC
			// 
			this.lstAvailableBC.FormattingEnabled = true;
			resources.ApplyResources(this.lstAvailableBC, "lstAvailableBC");
			this.lstAvailableBC.Name = "lstAvailableBC";
			this.lstAvailableBC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
			this.lstAvailableBC.Sorted = true;
			this.lstAvailableBC.SelectedIndexChanged += new System.EventHandler(this.UpdateButtons);
			this.lstAvailableBC.DoubleClick += new System.EventHandler(this.buttonAdd_Click);
			// 
			// lblAvailable
			// 
			resources.ApplyResources(this.lblAvailable, "lblAvailable");
			this.lblAvailable.Name = "lblAvailable";
			// 
			// tabKCNSProfiles
			// 
			this.tabKCNSProfiles.Controls.Add(this.chkImportKCNSProfiles);
			this.tabKCNSProfiles.Controls.Add(this.grpKCNSTransferMode);
			resources.ApplyResources(this.tabKCNSProfiles, "tabKCNSProfiles");
			this.tabKCNSProfiles.Name = "tabKCNSProfiles";
			this.tabKCNSProfiles.UseVisualStyleBackColor = true;
			// 
			// chkImportKCNSProfiles
			// 
			resources.ApplyResources(this.chkImportKCNSProfiles, "chkImportKCNSProfiles");
			this.chkImportKCNSProfiles.Name = "chkImportKCNSProfiles";
			this.chkImportKCNSProfiles.UseVisualStyleBackColor = false;
			this.chkImportKCNSProfiles.CheckedChanged += new System.EventHandler(this.UpdateButtons);
			// 
			// grpKCNSTransferMode
			// 
			this.grpKCNSTransferMode.Controls.Add(this.optKCNSReplace);
			this.grpKCNSTransferMode.Controls.Add(this.optKCNSSkip);
			resources.ApplyResources(this.grpKCNSTransferMode, "grpKCNSTransferMode");
			this.grpKCNSTransferMode.Name = "grpKCNSTransferMode";
			this.grpKCNSTransferMode.TabStop = false;
			// 
			// optKCNSReplace
			// 
			resources.ApplyResources(this.optKCNSReplace, "optKCNSReplace");
			this.optKCNSReplace.Name = "optKCNSReplace";
			this.optKCNSReplace.UseVisualStyleBackColor = true;
			// 
			// optKCNSSkip
			// 
			resources.ApplyResources(this.optKCNSSkip, "optKCNSSkip");
			this.optKCNSSkip.Checked = true;
			this.optKCNSSkip.Name = "optKCNSSkip";
			this.optKCNSSkip.TabStop = true;
			this.optKCNSSkip.UseVisualStyleBackColor = true;
			// 
			// tabUserProfiles
			// 
			this.tabUserProfiles.Controls.Add(this.chkImportUserProfiles);
			resources.ApplyResources(this.tabUserProfiles, "tabUserProfiles");
			this.tabUserProfiles.Name = "tabUserProfiles";
			this.tabUserProfiles.UseVisualStyleBackColor = true;
			// 
			// chkImportUserProfiles
			// 
			resources.ApplyResources(this.chkImportUserProfiles, "chkImportUserProfiles");
			this.chkImportUserProfiles.Name = "chkImportUserProfiles";
			this.chkImportUserProfiles.UseVisualStyleBackColor = false;
			this.chkImportUserProfiles.CheckedChanged += new System.EventHandler(this.UpdateButtons);
			// 
			// BatchImportForm
			// 
			this.AcceptButton = this.buttonImport;
			resources.ApplyResources(this, "$this");
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.CancelButton = this.buttonCancel;
			this.Controls.Add(this.tabImport);
			this.Controls.Add(this.buttonImport);
			this.Controls.Add(this.buttonHelp);
			this.Controls.Add(this.buttonCancel);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "BatchImportForm";
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.Shown += new System.EventHandler(this.BatchImportForm_Shown);
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.BatchImportForm_FormClosed);
			this.tabImport.ResumeLayout(false);
			this.tabBatchClasses.ResumeLayout(false);
			this.tabBatchClasses.PerformLayout();
			this.grpBCTransferMode.ResumeLayout(false);
			this.grpBCTransferMode.PerformLayout();
			this.tabKCNSProfiles.ResumeLayout(false);
			this.tabKCNSProfiles.PerformLayout();
			this.grpKCNSTransferMode.ResumeLayout(false);
			this.grpKCNSTransferMode.PerformLayout();
			this.tabUserProfiles.ResumeLayout(false);
			this.tabUserProfiles.PerformLayout();
			this.ResumeLayout(false);

		}
		#endregion
	}
}
