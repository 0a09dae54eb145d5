<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdobeAcrobatSetup
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
            If Not m_Notifier Is Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(m_Notifier) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(m_Notifier)
            If Not m_oPdfFront Is Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(m_oPdfFront) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(m_oPdfFront)
        End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents chkDeleteOnHung As System.Windows.Forms.CheckBox
    Public WithEvents chkWaitForStatus As System.Windows.Forms.CheckBox
    Public WithEvents frmAdvancedPDFSettings As System.Windows.Forms.GroupBox
'NOTE: The following procedure is required by the Windows Form Designer
'It can be modified using the Windows Form Designer.
'Do not modify it using the code editor.
<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdobeAcrobatSetup))
        Dim fraOutputFormatType As System.Windows.Forms.GroupBox
        Dim fraAdvanced As System.Windows.Forms.GroupBox
        Dim fraWorkflows As System.Windows.Forms.GroupBox
        Dim fraWatchedFolder As System.Windows.Forms.GroupBox
        Dim fraLocationOfWorkgroupHub As System.Windows.Forms.GroupBox
        Dim fraLanguage As System.Windows.Forms.GroupBox
        Dim fraSuspectRegions As System.Windows.Forms.GroupBox
        Dim fraPDFSettings As System.Windows.Forms.GroupBox
        Dim fraPDFHeaderlinks As System.Windows.Forms.GroupBox
        Dim fraDictionaries As System.Windows.Forms.GroupBox
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.cmbPageContent = New System.Windows.Forms.ComboBox
        Me.chkCreateThumbnails = New System.Windows.Forms.CheckBox
        Me.chkEmbedFonts = New System.Windows.Forms.CheckBox
        Me.chkEnableLinks = New System.Windows.Forms.CheckBox
        Me.chkEnableStructure = New System.Windows.Forms.CheckBox
        Me.chkAutoPageRotation = New System.Windows.Forms.CheckBox
        Me.cmbWorkflow = New System.Windows.Forms.ComboBox
        Me.cmdBrowseWatch = New System.Windows.Forms.Button
        Me.txtWatchedFolder = New System.Windows.Forms.TextBox
        Me.txtWorkgroupHub = New System.Windows.Forms.TextBox
        Me.cmdBrowseHub = New System.Windows.Forms.Button
        Me.cmbLanguage = New System.Windows.Forms.ComboBox
        Me.confidenceThresholdUpDown = New System.Windows.Forms.NumericUpDown
        Me.chkNumericOnly = New System.Windows.Forms.CheckBox
        Me.chkLowOcrConfidence = New System.Windows.Forms.CheckBox
        Me.chkWordNotInDictionary = New System.Windows.Forms.CheckBox
        Me.chkMixedAlphaNumeric = New System.Windows.Forms.CheckBox
        Me.chkLowFontConfidence = New System.Windows.Forms.CheckBox
        Me.lblConfidenceThresholdUnit = New System.Windows.Forms.Label
        Me.cmbDictionary = New System.Windows.Forms.ComboBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.frmAdvancedPDFSettings = New System.Windows.Forms.GroupBox
        Me.chkDeleteOnHung = New System.Windows.Forms.CheckBox
        Me.chkWaitForStatus = New System.Windows.Forms.CheckBox
        Me.docInfoDataGridView = New Galtarix.CapPdf.IndexValueDataGridView
        Me.Destination = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SourceType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        fraOutputFormatType = New System.Windows.Forms.GroupBox
        fraAdvanced = New System.Windows.Forms.GroupBox
        fraWorkflows = New System.Windows.Forms.GroupBox
        fraWatchedFolder = New System.Windows.Forms.GroupBox
        fraLocationOfWorkgroupHub = New System.Windows.Forms.GroupBox
        fraLanguage = New System.Windows.Forms.GroupBox
        fraSuspectRegions = New System.Windows.Forms.GroupBox
        fraPDFSettings = New System.Windows.Forms.GroupBox
        fraPDFHeaderlinks = New System.Windows.Forms.GroupBox
        fraDictionaries = New System.Windows.Forms.GroupBox
        fraOutputFormatType.SuspendLayout()
        fraAdvanced.SuspendLayout()
        fraWorkflows.SuspendLayout()
        fraWatchedFolder.SuspendLayout()
        fraLocationOfWorkgroupHub.SuspendLayout()
        fraLanguage.SuspendLayout()
        fraSuspectRegions.SuspendLayout()
        CType(Me.confidenceThresholdUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        fraPDFSettings.SuspendLayout()
        fraPDFHeaderlinks.SuspendLayout()
        fraDictionaries.SuspendLayout()
        Me.frmAdvancedPDFSettings.SuspendLayout()
        CType(Me.docInfoDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraOutputFormatType
        '
        fraOutputFormatType.Controls.Add(Me.cmbPageContent)
        resources.ApplyResources(fraOutputFormatType, "fraOutputFormatType")
        fraOutputFormatType.Name = "fraOutputFormatType"
        fraOutputFormatType.TabStop = False
        '
        'cmbPageContent
        '
        Me.cmbPageContent.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPageContent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbPageContent, "cmbPageContent")
        Me.cmbPageContent.Name = "cmbPageContent"
        '
        'fraAdvanced
        '
        fraAdvanced.Controls.Add(Me.chkCreateThumbnails)
        fraAdvanced.Controls.Add(Me.chkEmbedFonts)
        fraAdvanced.Controls.Add(Me.chkEnableLinks)
        fraAdvanced.Controls.Add(Me.chkEnableStructure)
        fraAdvanced.Controls.Add(Me.chkAutoPageRotation)
        resources.ApplyResources(fraAdvanced, "fraAdvanced")
        fraAdvanced.Name = "fraAdvanced"
        fraAdvanced.TabStop = False
        fraAdvanced.Tag = "Image Only"
        '
        'chkCreateThumbnails
        '
        resources.ApplyResources(Me.chkCreateThumbnails, "chkCreateThumbnails")
        Me.chkCreateThumbnails.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCreateThumbnails.Name = "chkCreateThumbnails"
        Me.chkCreateThumbnails.Tag = "Image Only"
        Me.chkCreateThumbnails.UseVisualStyleBackColor = True
        '
        'chkEmbedFonts
        '
        resources.ApplyResources(Me.chkEmbedFonts, "chkEmbedFonts")
        Me.chkEmbedFonts.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEmbedFonts.Name = "chkEmbedFonts"
        Me.chkEmbedFonts.Tag = "Image Only"
        Me.chkEmbedFonts.UseVisualStyleBackColor = True
        '
        'chkEnableLinks
        '
        resources.ApplyResources(Me.chkEnableLinks, "chkEnableLinks")
        Me.chkEnableLinks.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEnableLinks.Name = "chkEnableLinks"
        Me.chkEnableLinks.Tag = "Image Only"
        Me.chkEnableLinks.UseVisualStyleBackColor = True
        '
        'chkEnableStructure
        '
        resources.ApplyResources(Me.chkEnableStructure, "chkEnableStructure")
        Me.chkEnableStructure.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEnableStructure.Name = "chkEnableStructure"
        Me.chkEnableStructure.Tag = "Image Only"
        Me.chkEnableStructure.UseVisualStyleBackColor = True
        '
        'chkAutoPageRotation
        '
        resources.ApplyResources(Me.chkAutoPageRotation, "chkAutoPageRotation")
        Me.chkAutoPageRotation.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoPageRotation.Name = "chkAutoPageRotation"
        Me.chkAutoPageRotation.Tag = "Image Only"
        Me.chkAutoPageRotation.UseVisualStyleBackColor = True
        '
        'fraWorkflows
        '
        fraWorkflows.Controls.Add(Me.cmbWorkflow)
        resources.ApplyResources(fraWorkflows, "fraWorkflows")
        fraWorkflows.Name = "fraWorkflows"
        fraWorkflows.TabStop = False
        '
        'cmbWorkflow
        '
        Me.cmbWorkflow.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbWorkflow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbWorkflow, "cmbWorkflow")
        Me.cmbWorkflow.Name = "cmbWorkflow"
        Me.cmbWorkflow.Sorted = True
        '
        'fraWatchedFolder
        '
        fraWatchedFolder.Controls.Add(Me.cmdBrowseWatch)
        fraWatchedFolder.Controls.Add(Me.txtWatchedFolder)
        resources.ApplyResources(fraWatchedFolder, "fraWatchedFolder")
        fraWatchedFolder.Name = "fraWatchedFolder"
        fraWatchedFolder.TabStop = False
        '
        'cmdBrowseWatch
        '
        Me.cmdBrowseWatch.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowseWatch.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdBrowseWatch, "cmdBrowseWatch")
        Me.cmdBrowseWatch.Name = "cmdBrowseWatch"
        Me.cmdBrowseWatch.UseVisualStyleBackColor = True
        '
        'txtWatchedFolder
        '
        Me.txtWatchedFolder.AcceptsReturn = True
        Me.txtWatchedFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWatchedFolder.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtWatchedFolder, "txtWatchedFolder")
        Me.txtWatchedFolder.Name = "txtWatchedFolder"
        Me.txtWatchedFolder.ReadOnly = True
        '
        'fraLocationOfWorkgroupHub
        '
        fraLocationOfWorkgroupHub.Controls.Add(Me.txtWorkgroupHub)
        fraLocationOfWorkgroupHub.Controls.Add(Me.cmdBrowseHub)
        resources.ApplyResources(fraLocationOfWorkgroupHub, "fraLocationOfWorkgroupHub")
        fraLocationOfWorkgroupHub.Name = "fraLocationOfWorkgroupHub"
        fraLocationOfWorkgroupHub.TabStop = False
        '
        'txtWorkgroupHub
        '
        Me.txtWorkgroupHub.AcceptsReturn = True
        Me.txtWorkgroupHub.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWorkgroupHub.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtWorkgroupHub, "txtWorkgroupHub")
        Me.txtWorkgroupHub.Name = "txtWorkgroupHub"
        Me.txtWorkgroupHub.ReadOnly = True
        '
        'cmdBrowseHub
        '
        Me.cmdBrowseHub.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowseHub.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdBrowseHub, "cmdBrowseHub")
        Me.cmdBrowseHub.Name = "cmdBrowseHub"
        Me.cmdBrowseHub.UseVisualStyleBackColor = True
        '
        'fraLanguage
        '
        fraLanguage.Controls.Add(Me.cmbLanguage)
        resources.ApplyResources(fraLanguage, "fraLanguage")
        fraLanguage.Name = "fraLanguage"
        fraLanguage.TabStop = False
        fraLanguage.Tag = "Image Only"
        '
        'cmbLanguage
        '
        Me.cmbLanguage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbLanguage, "cmbLanguage")
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Tag = "Image Only"
        '
        'fraSuspectRegions
        '
        fraSuspectRegions.Controls.Add(Me.confidenceThresholdUpDown)
        fraSuspectRegions.Controls.Add(Me.chkNumericOnly)
        fraSuspectRegions.Controls.Add(Me.chkLowOcrConfidence)
        fraSuspectRegions.Controls.Add(Me.chkWordNotInDictionary)
        fraSuspectRegions.Controls.Add(Me.chkMixedAlphaNumeric)
        fraSuspectRegions.Controls.Add(Me.chkLowFontConfidence)
        fraSuspectRegions.Controls.Add(Me.lblConfidenceThresholdUnit)
        resources.ApplyResources(fraSuspectRegions, "fraSuspectRegions")
        fraSuspectRegions.Name = "fraSuspectRegions"
        fraSuspectRegions.TabStop = False
        fraSuspectRegions.Tag = "Image Only"
        '
        'confidenceThresholdUpDown
        '
        resources.ApplyResources(Me.confidenceThresholdUpDown, "confidenceThresholdUpDown")
        Me.confidenceThresholdUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.confidenceThresholdUpDown.Name = "confidenceThresholdUpDown"
        Me.confidenceThresholdUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkNumericOnly
        '
        resources.ApplyResources(Me.chkNumericOnly, "chkNumericOnly")
        Me.chkNumericOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNumericOnly.Name = "chkNumericOnly"
        Me.chkNumericOnly.Tag = "Image Only"
        Me.chkNumericOnly.UseVisualStyleBackColor = True
        '
        'chkLowOcrConfidence
        '
        resources.ApplyResources(Me.chkLowOcrConfidence, "chkLowOcrConfidence")
        Me.chkLowOcrConfidence.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLowOcrConfidence.Name = "chkLowOcrConfidence"
        Me.chkLowOcrConfidence.Tag = "Image Only"
        Me.chkLowOcrConfidence.UseVisualStyleBackColor = True
        '
        'chkWordNotInDictionary
        '
        resources.ApplyResources(Me.chkWordNotInDictionary, "chkWordNotInDictionary")
        Me.chkWordNotInDictionary.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWordNotInDictionary.Name = "chkWordNotInDictionary"
        Me.chkWordNotInDictionary.Tag = "Image Only"
        Me.chkWordNotInDictionary.UseVisualStyleBackColor = True
        '
        'chkMixedAlphaNumeric
        '
        resources.ApplyResources(Me.chkMixedAlphaNumeric, "chkMixedAlphaNumeric")
        Me.chkMixedAlphaNumeric.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMixedAlphaNumeric.Name = "chkMixedAlphaNumeric"
        Me.chkMixedAlphaNumeric.Tag = "Image Only"
        Me.chkMixedAlphaNumeric.UseVisualStyleBackColor = True
        '
        'chkLowFontConfidence
        '
        resources.ApplyResources(Me.chkLowFontConfidence, "chkLowFontConfidence")
        Me.chkLowFontConfidence.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLowFontConfidence.Name = "chkLowFontConfidence"
        Me.chkLowFontConfidence.Tag = "Image Only"
        Me.chkLowFontConfidence.UseVisualStyleBackColor = True
        '
        'lblConfidenceThresholdUnit
        '
        resources.ApplyResources(Me.lblConfidenceThresholdUnit, "lblConfidenceThresholdUnit")
        Me.lblConfidenceThresholdUnit.BackColor = System.Drawing.SystemColors.Control
        Me.lblConfidenceThresholdUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConfidenceThresholdUnit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblConfidenceThresholdUnit.Name = "lblConfidenceThresholdUnit"
        '
        'fraPDFSettings
        '
        fraPDFSettings.Controls.Add(fraSuspectRegions)
        fraPDFSettings.Controls.Add(fraPDFHeaderlinks)
        fraPDFSettings.Controls.Add(fraDictionaries)
        fraPDFSettings.Controls.Add(fraLanguage)
        fraPDFSettings.Controls.Add(fraOutputFormatType)
        fraPDFSettings.Controls.Add(fraAdvanced)
        fraPDFSettings.Controls.Add(fraLocationOfWorkgroupHub)
        fraPDFSettings.Controls.Add(fraWatchedFolder)
        fraPDFSettings.Controls.Add(fraWorkflows)
        resources.ApplyResources(fraPDFSettings, "fraPDFSettings")
        fraPDFSettings.Name = "fraPDFSettings"
        fraPDFSettings.TabStop = False
        '
        'fraPDFHeaderlinks
        '
        fraPDFHeaderlinks.Controls.Add(Me.docInfoDataGridView)
        resources.ApplyResources(fraPDFHeaderlinks, "fraPDFHeaderlinks")
        fraPDFHeaderlinks.Name = "fraPDFHeaderlinks"
        fraPDFHeaderlinks.TabStop = False
        fraPDFHeaderlinks.Tag = "Image Only"
        '
        'fraDictionaries
        '
        fraDictionaries.Controls.Add(Me.cmbDictionary)
        resources.ApplyResources(fraDictionaries, "fraDictionaries")
        fraDictionaries.Name = "fraDictionaries"
        fraDictionaries.TabStop = False
        fraDictionaries.Tag = "Image Only"
        '
        'cmbDictionary
        '
        Me.cmbDictionary.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDictionary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbDictionary, "cmbDictionary")
        Me.cmbDictionary.Name = "cmbDictionary"
        Me.cmbDictionary.Tag = "Image Only"
        '
        'cmdOK
        '
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.cmdOK, "cmdOK")
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdHelp, "cmdHelp")
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'frmAdvancedPDFSettings
        '
        Me.frmAdvancedPDFSettings.Controls.Add(Me.chkDeleteOnHung)
        Me.frmAdvancedPDFSettings.Controls.Add(Me.chkWaitForStatus)
        resources.ApplyResources(Me.frmAdvancedPDFSettings, "frmAdvancedPDFSettings")
        Me.frmAdvancedPDFSettings.Name = "frmAdvancedPDFSettings"
        Me.frmAdvancedPDFSettings.TabStop = False
        '
        'chkDeleteOnHung
        '
        resources.ApplyResources(Me.chkDeleteOnHung, "chkDeleteOnHung")
        Me.chkDeleteOnHung.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDeleteOnHung.Name = "chkDeleteOnHung"
        Me.chkDeleteOnHung.UseVisualStyleBackColor = True
        '
        'chkWaitForStatus
        '
        resources.ApplyResources(Me.chkWaitForStatus, "chkWaitForStatus")
        Me.chkWaitForStatus.Checked = True
        Me.chkWaitForStatus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWaitForStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWaitForStatus.Name = "chkWaitForStatus"
        Me.chkWaitForStatus.UseVisualStyleBackColor = True
        '
        'docInfoDataGridView
        '
        Me.docInfoDataGridView.AllowUserToAddRows = False
        Me.docInfoDataGridView.AllowUserToDeleteRows = False
        Me.docInfoDataGridView.AllowUserToResizeColumns = False
        Me.docInfoDataGridView.AllowUserToResizeRows = False
        Me.docInfoDataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.docInfoDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.docInfoDataGridView.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        Me.docInfoDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.docInfoDataGridView.ColumnHeadersVisible = False
        Me.docInfoDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Destination, Me.SourceType})
        Me.docInfoDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        resources.ApplyResources(Me.docInfoDataGridView, "docInfoDataGridView")
        Me.docInfoDataGridView.MultiSelect = False
        Me.docInfoDataGridView.Name = "docInfoDataGridView"
        Me.docInfoDataGridView.RowHeadersVisible = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.docInfoDataGridView.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.docInfoDataGridView.RowTemplate.Height = 18
        Me.docInfoDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.docInfoDataGridView.SetupData = Nothing
        '
        'Destination
        '
        Me.Destination.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.Destination.DataPropertyName = "Destination"
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Destination.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.Destination, "Destination")
        Me.Destination.Name = "Destination"
        Me.Destination.ReadOnly = True
        '
        'SourceType
        '
        Me.SourceType.DataPropertyName = "SourceType"
        resources.ApplyResources(Me.SourceType, "SourceType")
        Me.SourceType.Name = "SourceType"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "Destination"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "SourceType"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'frmAdobeAcrobatSetup
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(fraPDFSettings)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.frmAdvancedPDFSettings)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdobeAcrobatSetup"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        fraOutputFormatType.ResumeLayout(False)
        fraAdvanced.ResumeLayout(False)
        fraAdvanced.PerformLayout()
        fraWorkflows.ResumeLayout(False)
        fraWatchedFolder.ResumeLayout(False)
        fraWatchedFolder.PerformLayout()
        fraLocationOfWorkgroupHub.ResumeLayout(False)
        fraLocationOfWorkgroupHub.PerformLayout()
        fraLanguage.ResumeLayout(False)
        fraSuspectRegions.ResumeLayout(False)
        fraSuspectRegions.PerformLayout()
        CType(Me.confidenceThresholdUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        fraPDFSettings.ResumeLayout(False)
        fraPDFHeaderlinks.ResumeLayout(False)
        fraDictionaries.ResumeLayout(False)
        Me.frmAdvancedPDFSettings.ResumeLayout(False)
        Me.frmAdvancedPDFSettings.PerformLayout()
        CType(Me.docInfoDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkCreateThumbnails As System.Windows.Forms.CheckBox
    Friend WithEvents chkEmbedFonts As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPageContent As System.Windows.Forms.ComboBox
    Friend WithEvents chkEnableLinks As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableStructure As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoPageRotation As System.Windows.Forms.CheckBox
    Friend WithEvents txtWorkgroupHub As System.Windows.Forms.TextBox
    Friend WithEvents cmbWorkflow As System.Windows.Forms.ComboBox
    Friend WithEvents cmdBrowseWatch As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseHub As System.Windows.Forms.Button
    Friend WithEvents txtWatchedFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents confidenceThresholdUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkLowOcrConfidence As System.Windows.Forms.CheckBox
    Friend WithEvents chkNumericOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chkWordNotInDictionary As System.Windows.Forms.CheckBox
    Friend WithEvents chkMixedAlphaNumeric As System.Windows.Forms.CheckBox
    Friend WithEvents chkLowFontConfidence As System.Windows.Forms.CheckBox
    Friend WithEvents lblConfidenceThresholdUnit As System.Windows.Forms.Label
    Friend WithEvents docInfoDataGridView As Galtarix.CapPdf.IndexValueDataGridView
    Friend WithEvents cmbDictionary As System.Windows.Forms.ComboBox
    Friend WithEvents Destination As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SourceType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region
End Class
