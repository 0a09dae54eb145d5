namespace Galtarix.AdminDialogs
{
    partial class BatchExportForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }

            if (m_oKdbObj != null)
            {
                if (System.Runtime.InteropServices.Marshal.IsComObject(m_oKdbObj)) System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oKdbObj);
                m_oKdbObj = null;
            }

            if (m_oBatchClasses != null)
            {
                if (System.Runtime.InteropServices.Marshal.IsComObject(m_oBatchClasses)) System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oBatchClasses);
                m_oBatchClasses = null;
            }

            if (m_oAdminSession != null)
            {
                if (System.Runtime.InteropServices.Marshal.IsComObject(m_oAdminSession)) System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oAdminSession);
                m_oAdminSession = null;
            }

            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(BatchExportForm));
            this.buttonCancel = new System.Windows.Forms.Button();
            this.buttonHelp = new System.Windows.Forms.Button();
            this.buttonExport = new System.Windows.Forms.Button();
            this.tabExport = new System.Windows.Forms.TabControl();
            this.tabBatchClasses = new System.Windows.Forms.TabPage();
            this.buttonRemoveAll = new System.Windows.Forms.Button();
            this.buttonRemove = new System.Windows.Forms.Button();
            this.buttonAddAll = new System.Windows.Forms.Button();
            this.buttonAdd = new System.Windows.Forms.Button();
            this.lblSelected = new System.Windows.Forms.Label();
            this.lstSelectedBC = new System.Windows.Forms.ListBox();
            this.lstAvailableBC = new System.Windows.Forms.ListBox();
            this.lblAvailable = new System.Windows.Forms.Label();
            this.tabKCNSProfiles = new System.Windows.Forms.TabPage();
            this.chkExportKCNSProfiles = new System.Windows.Forms.CheckBox();
            this.tabUserProfiles = new System.Windows.Forms.TabPage();
            this.chkExportUserProfiles = new System.Windows.Forms.CheckBox();
            this.txtSaveAs = new System.Windows.Forms.TextBox();
            this.lblSaveAs = new System.Windows.Forms.Label();
            this.btnSaveAs = new System.Windows.Forms.Button();
            this.saveFileDialog = new System.Windows.Forms.SaveFileDialog();
            this.tabExport.SuspendLayout();
            this.tabBatchClasses.SuspendLayout();
            this.tabKCNSProfiles.SuspendLayout();
            this.tabUserProfiles.SuspendLayout();
            this.SuspendLayout();
            // 
            // ButtonCancel
            // 
            this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.buttonCancel, "buttonCancel");
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.UseVisualStyleBackColor = true;
            // 
            // ButtonHelp
            // 
            resources.ApplyResources(this.buttonHelp, "buttonHelp");
            this.buttonHelp.Name = "buttonHelp";
            this.buttonHelp.UseVisualStyleBackColor = true;
            this.buttonHelp.Click += new System.EventHandler(this.buttonHelp_Click);
            // 
            // ButtonExport
            // 
            this.buttonExport.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.buttonExport, "buttonExport");
            this.buttonExport.Name = "buttonExport";
            this.buttonExport.UseVisualStyleBackColor = true;
            this.buttonExport.Click += new System.EventHandler(this.buttonExport_Click);
            // 
            // TabExport
            // 
            this.tabExport.Controls.Add(this.tabBatchClasses);
            this.tabExport.Controls.Add(this.tabKCNSProfiles);
            this.tabExport.Controls.Add(this.tabUserProfiles);
            resources.ApplyResources(this.tabExport, "tabExport");
            this.tabExport.Name = "tabExport";
            this.tabExport.SelectedIndex = 0;
            // 
            // TabBatchClasses
            // 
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
            // ButtonRemoveAll
            // 
            resources.ApplyResources(this.buttonRemoveAll, "buttonRemoveAll");
            this.buttonRemoveAll.Name = "buttonRemoveAll";
            this.buttonRemoveAll.UseVisualStyleBackColor = true;
            this.buttonRemoveAll.Click += new System.EventHandler(this.buttonRemoveAll_Click);
            // 
            // ButtonRemove
            // 
            resources.ApplyResources(this.buttonRemove, "buttonRemove");
            this.buttonRemove.Name = "buttonRemove";
            this.buttonRemove.UseVisualStyleBackColor = true;
            this.buttonRemove.Click += new System.EventHandler(this.buttonRemove_Click);
            // 
            // ButtonAddAll
            // 
            resources.ApplyResources(this.buttonAddAll, "buttonAddAll");
            this.buttonAddAll.Name = "buttonAddAll";
            this.buttonAddAll.UseVisualStyleBackColor = true;
            this.buttonAddAll.Click += new System.EventHandler(this.buttonAddAll_Click);
            // 
            // ButtonAdd
            // 
            resources.ApplyResources(this.buttonAdd, "buttonAdd");
            this.buttonAdd.Name = "buttonAdd";
            this.buttonAdd.UseVisualStyleBackColor = true;
            this.buttonAdd.Click += new System.EventHandler(this.buttonAdd_Click);
            // 
            // LblSelected
            // 
            resources.ApplyResources(this.lblSelected, "lblSelected");
            this.lblSelected.Name = "lblSelected";
            // 
            // LstSelectedBC
            // 
            this.lstSelectedBC.FormattingEnabled = true;
            resources.ApplyResources(this.lstSelectedBC, "lstSelectedBC");
            this.lstSelectedBC.Name = "lstSelectedBC";
            this.lstSelectedBC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
            this.lstSelectedBC.Sorted = true;
            this.lstSelectedBC.SelectedIndexChanged += new System.EventHandler(this.UpdateButtons);
            this.lstSelectedBC.DoubleClick += new System.EventHandler(this.buttonRemove_Click);
            // 
            // LstAvailableBC
            // 
            this.lstAvailableBC.FormattingEnabled = true;
            resources.ApplyResources(this.lstAvailableBC, "lstAvailableBC");
            this.lstAvailableBC.Name = "lstAvailableBC";
            this.lstAvailableBC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
            this.lstAvailableBC.Sorted = true;
            this.lstAvailableBC.SelectedIndexChanged += new System.EventHandler(this.UpdateButtons);
            this.lstAvailableBC.DoubleClick += new System.EventHandler(this.buttonAdd_Click);
            // 
            // LblAvailable
            // 
            resources.ApplyResources(this.lblAvailable, "lblAvailable");
            this.lblAvailable.Name = "lblAvailable";
            // 
            // TabKCNSProfiles
            // 
            this.tabKCNSProfiles.Controls.Add(this.chkExportKCNSProfiles);
            resources.ApplyResources(this.tabKCNSProfiles, "tabKCNSProfiles");
            this.tabKCNSProfiles.Name = "tabKCNSProfiles";
            this.tabKCNSProfiles.UseVisualStyleBackColor = true;
            // 
            // ChkExportKCNSProfiles
            // 
            resources.ApplyResources(this.chkExportKCNSProfiles, "chkExportKCNSProfiles");
            this.chkExportKCNSProfiles.Checked = true;
            this.chkExportKCNSProfiles.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkExportKCNSProfiles.Name = "chkExportKCNSProfiles";
            this.chkExportKCNSProfiles.UseVisualStyleBackColor = false;
            this.chkExportKCNSProfiles.CheckedChanged += new System.EventHandler(this.UpdateButtons);
            // 
            // TabUserProfiles
            // 
            this.tabUserProfiles.Controls.Add(this.chkExportUserProfiles);
            resources.ApplyResources(this.tabUserProfiles, "tabUserProfiles");
            this.tabUserProfiles.Name = "tabUserProfiles";
            this.tabUserProfiles.UseVisualStyleBackColor = true;
            // 
            // ChkExportUserProfiles
            // 
            resources.ApplyResources(this.chkExportUserProfiles, "chkExportUserProfiles");
            this.chkExportUserProfiles.Checked = true;
            this.chkExportUserProfiles.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkExportUserProfiles.Name = "chkExportUserProfiles";
            this.chkExportUserProfiles.UseVisualStyleBackColor = true;
            this.chkExportUserProfiles.CheckedChanged += new System.EventHandler(this.UpdateButtons);
            // 
            // txtSaveAs
            // 
            resources.ApplyResources(this.txtSaveAs, "txtSaveAs");
            this.txtSaveAs.Name = "txtSaveAs";
            this.txtSaveAs.ReadOnly = true;
            // 
            // lblSaveAs
            // 
            resources.ApplyResources(this.lblSaveAs, "lblSaveAs");
            this.lblSaveAs.Name = "lblSaveAs";
            // 
            // btnSaveAs
            // 
            resources.ApplyResources(this.btnSaveAs, "btnSaveAs");
            this.btnSaveAs.Name = "btnSaveAs";
            this.btnSaveAs.UseVisualStyleBackColor = true;
            this.btnSaveAs.Click += new System.EventHandler(this.btnSaveAs_Click);
            // 
            // BatchExportForm
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.buttonCancel;
            this.Controls.Add(this.btnSaveAs);
            this.Controls.Add(this.tabExport);
            this.Controls.Add(this.lblSaveAs);
            this.Controls.Add(this.buttonExport);
            this.Controls.Add(this.txtSaveAs);
            this.Controls.Add(this.buttonHelp);
            this.Controls.Add(this.buttonCancel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "BatchExportForm";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.BatchExportForm_FormClosed);
            this.tabExport.ResumeLayout(false);
            this.tabBatchClasses.ResumeLayout(false);
            this.tabBatchClasses.PerformLayout();
            this.tabKCNSProfiles.ResumeLayout(false);
            this.tabKCNSProfiles.PerformLayout();
            this.tabUserProfiles.ResumeLayout(false);
            this.tabUserProfiles.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.Button buttonCancel;
        private System.Windows.Forms.Button buttonHelp;
        private System.Windows.Forms.Button buttonExport;
        private System.Windows.Forms.TabControl tabExport;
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
        private System.Windows.Forms.CheckBox chkExportKCNSProfiles;
        private System.Windows.Forms.CheckBox chkExportUserProfiles;
        private System.Windows.Forms.Button btnSaveAs;
        private System.Windows.Forms.Label lblSaveAs;
        private System.Windows.Forms.TextBox txtSaveAs;
        private System.Windows.Forms.SaveFileDialog saveFileDialog;
    }
}
