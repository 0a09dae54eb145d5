<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            m_font8.Dispose()
            m_font10.Dispose()
            m_font12.Dispose()
            m_font14.Dispose()
            m_font16.Dispose()
            m_font16BoldItalic.Dispose()

            g_oclsAbsSession.Dispose()

            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public toolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cboForm As System.Windows.Forms.ComboBox
    Public WithEvents fraForm As System.Windows.Forms.GroupBox
    Public WithEvents cboBatch As System.Windows.Forms.ComboBox
    Public WithEvents fraBatch As System.Windows.Forms.GroupBox
    Public WithEvents fraPatch As System.Windows.Forms.GroupBox
    Public WithEvents cboSeparator As System.Windows.Forms.ComboBox
    Public WithEvents landscapeRadioButton As System.Windows.Forms.RadioButton
    Public WithEvents portraitRadioButton As System.Windows.Forms.RadioButton
    Public dlgCommonDialogPrint As System.Windows.Forms.PrintDialog
    Public WithEvents picMain As System.Windows.Forms.Panel
    Public WithEvents fraSeperator As System.Windows.Forms.GroupBox
    Public WithEvents mnuPrintSetup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSpace1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSpace2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents statusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents printDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents barcode As AxBarcodLib.AxBarcod
    Public WithEvents cboPatch As System.Windows.Forms.ComboBox
    Friend WithEvents printPreviewControl As System.Windows.Forms.PrintPreviewControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.fraForm = New System.Windows.Forms.GroupBox()
        Me.cboForm = New System.Windows.Forms.ComboBox()
        Me.fraBatch = New System.Windows.Forms.GroupBox()
        Me.cboBatch = New System.Windows.Forms.ComboBox()
        Me.fraPatch = New System.Windows.Forms.GroupBox()
        Me.cboPatch = New System.Windows.Forms.ComboBox()
        Me.cboSeparator = New System.Windows.Forms.ComboBox()
        Me.landscapeRadioButton = New System.Windows.Forms.RadioButton()
        Me.portraitRadioButton = New System.Windows.Forms.RadioButton()
        Me.dlgCommonDialogPrint = New System.Windows.Forms.PrintDialog()
        Me.picMain = New System.Windows.Forms.Panel()
        Me.printPreviewControl = New System.Windows.Forms.PrintPreviewControl()
        Me.printDocument = New System.Drawing.Printing.PrintDocument()
        Me.fraSeperator = New System.Windows.Forms.GroupBox()
        Me.mainMenu = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpace1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpace2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.statusStrip = New System.Windows.Forms.StatusStrip()
        Me.statusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.barcode = New AxBarcodLib.AxBarcod()
        Me.fraForm.SuspendLayout()
        Me.fraBatch.SuspendLayout()
        Me.fraPatch.SuspendLayout()
        Me.picMain.SuspendLayout()
        Me.mainMenu.SuspendLayout()
        Me.statusStrip.SuspendLayout()
        CType(Me.barcode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdPrint, "cmdPrint")
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'fraForm
        '
        Me.fraForm.Controls.Add(Me.cboForm)
        resources.ApplyResources(Me.fraForm, "fraForm")
        Me.fraForm.Name = "fraForm"
        Me.fraForm.TabStop = False
        '
        'cboForm
        '
        Me.cboForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboForm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboForm, "cboForm")
        Me.cboForm.Name = "cboForm"
        '
        'fraBatch
        '
        Me.fraBatch.Controls.Add(Me.cboBatch)
        resources.ApplyResources(Me.fraBatch, "fraBatch")
        Me.fraBatch.Name = "fraBatch"
        Me.fraBatch.TabStop = False
        '
        'cboBatch
        '
        Me.cboBatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboBatch, "cboBatch")
        Me.cboBatch.Name = "cboBatch"
        Me.cboBatch.Sorted = True
        '
        'fraPatch
        '
        Me.fraPatch.Controls.Add(Me.cboPatch)
        resources.ApplyResources(Me.fraPatch, "fraPatch")
        Me.fraPatch.Name = "fraPatch"
        Me.fraPatch.TabStop = False
        '
        'cboPatch
        '
        Me.cboPatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboPatch, "cboPatch")
        Me.cboPatch.Name = "cboPatch"
        '
        'cboSeparator
        '
        Me.cboSeparator.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSeparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeparator.Items.AddRange(New Object() {resources.GetString("cboSeparator.Items"), resources.GetString("cboSeparator.Items1")})
        resources.ApplyResources(Me.cboSeparator, "cboSeparator")
        Me.cboSeparator.Name = "cboSeparator"
        '
        'landscapeRadioButton
        '
        Me.landscapeRadioButton.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.landscapeRadioButton, "landscapeRadioButton")
        Me.landscapeRadioButton.Name = "landscapeRadioButton"
        Me.landscapeRadioButton.UseVisualStyleBackColor = False
        '
        'portraitRadioButton
        '
        Me.portraitRadioButton.Checked = True
        Me.portraitRadioButton.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.portraitRadioButton, "portraitRadioButton")
        Me.portraitRadioButton.Name = "portraitRadioButton"
        Me.portraitRadioButton.TabStop = True
        Me.portraitRadioButton.UseVisualStyleBackColor = False
        '
        'picMain
        '
        Me.picMain.BackColor = System.Drawing.Color.White
        Me.picMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picMain.Controls.Add(Me.printPreviewControl)
        Me.picMain.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picMain, "picMain")
        Me.picMain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picMain.Name = "picMain"
        '
        'printPreviewControl
        '
        resources.ApplyResources(Me.printPreviewControl, "printPreviewControl")
        Me.printPreviewControl.Document = Me.printDocument
        Me.printPreviewControl.Name = "printPreviewControl"
        Me.printPreviewControl.TabStop = False
        Me.printPreviewControl.Zoom = 0.47090909090909089R
        '
        'fraSeperator
        '
        resources.ApplyResources(Me.fraSeperator, "fraSeperator")
        Me.fraSeperator.Name = "fraSeperator"
        Me.fraSeperator.TabStop = False
        '
        'mainMenu
        '
        Me.mainMenu.BackColor = System.Drawing.SystemColors.Control
        Me.mainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuHelp})
        resources.ApplyResources(Me.mainMenu, "mainMenu")
        Me.mainMenu.Name = "mainMenu"
        Me.mainMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintSetup, Me.mnuPrint, Me.mnuSpace1, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        '
        'mnuPrintSetup
        '
        Me.mnuPrintSetup.Name = "mnuPrintSetup"
        resources.ApplyResources(Me.mnuPrintSetup, "mnuPrintSetup")
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        resources.ApplyResources(Me.mnuPrint, "mnuPrint")
        '
        'mnuSpace1
        '
        Me.mnuSpace1.Name = "mnuSpace1"
        resources.ApplyResources(Me.mnuSpace1, "mnuSpace1")
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        resources.ApplyResources(Me.mnuFileExit, "mnuFileExit")
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContents, Me.mnuSpace2, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Name = "mnuHelpContents"
        resources.ApplyResources(Me.mnuHelpContents, "mnuHelpContents")
        '
        'mnuSpace2
        '
        Me.mnuSpace2.Name = "mnuSpace2"
        resources.ApplyResources(Me.mnuSpace2, "mnuSpace2")
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        resources.ApplyResources(Me.mnuHelpAbout, "mnuHelpAbout")
        '
        'statusStrip
        '
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusLabel})
        resources.ApplyResources(Me.statusStrip, "statusStrip")
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.SizingGrip = False
        '
        'statusLabel
        '
        Me.statusLabel.Name = "statusLabel"
        resources.ApplyResources(Me.statusLabel, "statusLabel")
        '
        'barcode
        '
        resources.ApplyResources(Me.barcode, "barcode")
        Me.barcode.Name = "barcode"
        Me.barcode.OcxState = CType(resources.GetObject("barcode.OcxState"), System.Windows.Forms.AxHost.State)
        Me.barcode.TabStop = False
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.barcode)
        Me.Controls.Add(Me.statusStrip)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.fraForm)
        Me.Controls.Add(Me.fraBatch)
        Me.Controls.Add(Me.fraPatch)
        Me.Controls.Add(Me.cboSeparator)
        Me.Controls.Add(Me.landscapeRadioButton)
        Me.Controls.Add(Me.portraitRadioButton)
        Me.Controls.Add(Me.picMain)
        Me.Controls.Add(Me.fraSeperator)
        Me.Controls.Add(Me.mainMenu)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.fraForm.ResumeLayout(False)
        Me.fraBatch.ResumeLayout(False)
        Me.fraPatch.ResumeLayout(False)
        Me.picMain.ResumeLayout(False)
        Me.mainMenu.ResumeLayout(False)
        Me.mainMenu.PerformLayout()
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        CType(Me.barcode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
