#Region "Imports"
Imports Galtarix.AbsDB
Imports Galtarix.AscentCapture.UserInterface
Imports System.Drawing
Imports Microsoft.VisualBasic.Compatibility.VB6
#End Region

Friend Class frmMain
#Region "Declarations and Selection"
	''' <summary>
	''' Distinguishes a real print job from preview rendering.
	''' </summary>
	Private m_printing As Boolean = False
    Private m_bPrinterDPIChecked As Boolean = False
    Private m_nCurrentPage As Integer = 0
    Private m_nPageTotal As Integer = 0

    ' Reuse fonts for better performance
    Private m_font8 As New Font(My.Resources.strFontName, 8)
    Private m_font10 As New Font(My.Resources.strFontName, 10)
    Private m_font12 As New Font(My.Resources.strFontName, 12)
    Private m_font14 As New Font(My.Resources.strFontName, 14)
    Private m_font16 As New Font(My.Resources.strFontName, 16)
    Private m_font16BoldItalic As New Font(My.Resources.strFontName, 16, FontStyle.Bold Or FontStyle.Italic)

    ' Paging Constants
    Private Enum Orientation
        Portrait
        Landscape
    End Enum

    ''' <summary>
    ''' Matches PrintRight and PrintCenter, so either can be passed.
    ''' </summary>
    Private Delegate Sub PrintDelegate(ByVal text As String, ByVal font As Font, ByRef y As Single)

    Private Class Printer
        Private m_graphics As Graphics
        Private m_position As Single
        ''' <summary>
        ''' Added below every line so successive calls stack without overlapping.
        ''' </summary>
        Private Const m_textPadding As Single = 4.1666665F

        Public Sub New(ByVal graphics As Graphics, ByVal position As Single)
            m_graphics = graphics
            m_position = position
        End Sub

        ''' <summary>
        ''' m_position is the right edge, so the text ends there. y is ByRef so the caller's cursor
        ''' moves down. For example, a height of 20 at y = 100 leaves y at about 124.17.
        ''' </summary>
        Public Sub PrintRight(ByVal text As String, ByVal font As Font, ByRef y As Single)
            Dim size As SizeF = m_graphics.MeasureString(text, font)
            m_graphics.DrawString(text, font, Brushes.Black, m_position - size.Width, y)
            y += size.Height + m_textPadding
        End Sub

        ''' <summary>
        ''' m_position is the center. For example, a 200-wide text at position 425 starts at 325.
        ''' </summary>
        Public Sub PrintCenter(ByVal text As String, ByVal font As Font, ByRef y As Single)
            Dim size As SizeF = m_graphics.MeasureString(text, font)
            m_graphics.DrawString(text, font, Brushes.Black, m_position - size.Width / 2, y)
            y += size.Height + m_textPadding
        End Sub
    End Class

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        barcode.PrinterScaleMode = 1 'Twips value
    End Sub

    ' Function Prototypes
    Private Sub cboBatch_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBatch.SelectedIndexChanged
        ' Setting SelectedIndex to -1 in TurnSepTypesOff or LoadBatchCombo raises this event.
        ' Exiting here avoids loading forms with no batch.
        If cboBatch.SelectedIndex = -1 Then
            Exit Sub
        End If
        cboBatch.Enabled = False
        'make sure the batch gets disabled
        fraBatch.Enabled = False
        LoadDocClasses(GetItemData(cboBatch, cboBatch.SelectedIndex), cboBatch.Text)
        cmdPrint.Enabled = True
        mnuPrint.Enabled = True

        ' Enable the Batch Classes
        cboBatch.Enabled = True
        'Force focus since .enabled=True will call .SetFocus
        fraBatch.Enabled = True
        cboBatch.Focus()
        Me.Refresh()
        ' Batch separators take their patch list from the session-wide code, not the class.
        ' LoadDocClasses skips PatchChoices for type 1.
        If g_lSeparatorType = absBatchSeparator Then
            PatchChoices(g_oclsAbsSession.BatchSepCode())
        End If

    End Sub

    Private Function IsBatchSeparatorSheet() As Boolean
        ' cboSeparatorType.ListIndex = 0 -> Batch Separator Sheet is selected
        Return (cboSeparator.SelectedIndex = 0)
    End Function

    Private Function IsDocumentSeparatorSheet() As Boolean
        ' cboSeparatorType.ListIndex = 1 -> Document Separator Sheet is selected
        Return (cboSeparator.SelectedIndex = 1)
    End Function

    Private Sub cboForm_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboForm.SelectedIndexChanged
        printPreviewControl.InvalidatePreview()
    End Sub

    Private Sub cboSeparator_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboSeparator.SelectedIndexChanged
        ' SelectedIndex 0 gives type 1 (absBatchSeparator) and 1 gives type 2 (document).
        g_lSeparatorType = cboSeparator.SelectedIndex + 1
		If g_lSeparatorType = absBatchSeparator Then
			' Zero means no batch separator patch code exists. Everything but cboSeparator is
			' cleared and disabled.
			If g_oclsAbsSession.BatchSepCode() = 0 Then
				' No batch separator patch code defined
				TurnSepTypesOff()
				EnableControls(False)
                MsgBox(My.Resources.strNoBatchSepPatch, vbInformation, Text)
				Exit Sub
			End If
		Else
			' Orientation applies only to batch sheets, because document sheets print both
			' orientations.
			portraitRadioButton.Enabled = False
			landscapeRadioButton.Enabled = False
		End If
		'Deactivate Batch and Documents to provide batch level first
		ClearPatches()
		'Clear and disable patches until Batch is chosen
		TurnSepTypesOff()
		'Fill Classes Combo
		LoadBatchCombo()
		'if nothing loaded into cboBatch tell user to publish a batch if not a batch separator run
		If cboBatch.Items.Count = 0 Then
			If g_lSeparatorType = absBatchSeparator Then
                MsgBox(My.Resources.strNoBatchSepPatch, vbInformation, Text)
            Else
                MsgBox(My.Resources.strThereAreNoBatchClassesDefined, vbInformation, Text)
            End If
        Else
            'Enable everything so user can select batch class
            fraBatch.Enabled = True
			cboBatch.Enabled = True
			If True Then
				'Force focus here since setting .enabled=true will call .SetFocus
				cboBatch.Focus()
				If cboBatch.Items.Count <> 0 Then
					'select first batch class in combo if batch classes loaded
					cboBatch.SelectedIndex = 0
				End If
			End If
            ' This relies on cboBatch.SelectedIndex = 0 above, which moves from -1 to 0 and so
            ' raises cboBatch_SelectedIndexChanged. That handler fills cboPatch through
            ' PatchChoices. A Text of strNone means the batch separator code has no known patch
            ' bits.
            If g_lSeparatorType = absBatchSeparator Then
                If cboPatch.Text <> My.Resources.strNone Then
                    portraitRadioButton.Enabled = True
                    landscapeRadioButton.Enabled = True
                    fraBatch.Enabled = True
                    cboBatch.Enabled = True
                Else
                    portraitRadioButton.Enabled = False
                    landscapeRadioButton.Enabled = False
                    fraBatch.Enabled = False
                    cboBatch.Enabled = False
                End If
                ' This runs after the handler, so it overrides PatchChoices enabling cboPatch when
                ' several bits are set. The batch separator patch cannot be chosen.
                cboPatch.Enabled = False
            End If
            printPreviewControl.InvalidatePreview()
        End If


    End Sub

    ''' <summary>
    ''' This also empties the three combos, so re-enabling them requires reloading their contents.
    ''' </summary>
    Private Sub EnableControls(ByRef bEnable As Boolean)
        cboBatch.Enabled = bEnable
        cboBatch.Items.Clear()
        cboPatch.Enabled = bEnable
        cboPatch.Items.Clear()
        cboForm.Enabled = bEnable
        cboForm.Items.Clear()
        fraBatch.Enabled = bEnable
        fraPatch.Enabled = bEnable
        fraForm.Enabled = bEnable
    End Sub

    Private Sub cboSeparator_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboSeparator.Enter
        If False And Me.cboBatch.Enabled Then
            cboBatch.Focus()
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        ' Login must come before the session is created, and the session before LoadBatchCombo
        ' reads published classes.
        DBLogin()
        g_oclsAbsSession = New clsAbsSession(g_oAbsLogin)

        'Fill Classes Combo
        LoadBatchCombo()
        'Initialize the UI Controls
        AppInitialize()
        If False And (cboBatch.Items.Count > 0) Then
            cboBatch.SelectedIndex = 0
        End If
    End Sub

    Public Sub mnuHelpAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpAbout.Click
        'About Ascent Capture, SepSheet resource IDs to use: 156417, 156416
        Using dlgAboutBox As New AboutBoxForm(156416)
            dlgAboutBox.ShowDialog()
        End Using
    End Sub

    Public Sub mnuHelpContents_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpContents.Click
        ShowHelp(0)
    End Sub

    Public Sub mnuPrintSetup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintSetup.Click
        ' The dialog writes into printDocument's settings. The preview is redrawn only on OK.
        Using pdPrintDialog As New PrintDialog() With { .Document = printDocument }
            If DialogResult.OK = pdPrintDialog.ShowDialog() Then
                printPreviewControl.InvalidatePreview()
            End If
        End Using
    End Sub

    Public Sub AppInitialize()
        'Set up UI Controls
        statusLabel.Text = My.Resources.strForHelpPressF1

        'Action: On standup, disable all options, enable only batch sep option
        cmdPrint.Enabled = True
        mnuPrint.Enabled = True
        TurnSepTypesOff()
        fraPatch.Enabled = False
        cboPatch.Enabled = False
        If False Then
            'In the future it will be possible to print the Document and Sub-Doc Seps
            cboSeparator.Visible = False
            fraSeperator.Visible = False
            'Force Batch Separators to be only type of seperators for this version
            cboSeparator.SelectedIndex = 2 '=Batch Sep
        End If
    End Sub

    ' Make sure there are no options chosen from last change of selections
    Private Sub TurnSepTypesOff()
        fraBatch.Enabled = False
        fraForm.Enabled = False
        fraPatch.Enabled = False
        ' The SelectedIndexChanged this raises exits early on -1.
        cboBatch.SelectedIndex = -1
        cboBatch.Enabled = False
        cboForm.SelectedIndex = -1
        cboForm.Enabled = False
        cboPatch.Items.Clear()
        ClearPatches()
    End Sub

    Private Sub ClearPatches()
        cboPatch.SelectedIndex = -1
        cboPatch.Enabled = False
        fraPatch.Enabled = False
        cmdPrint.Enabled = False
        mnuPrint.Enabled = False
    End Sub

    Private Sub DBLogin()
        g_oAbsLogin.Login("", "")
        g_oAbsLogin.SetAppInfo(Text, String.Format("{0}.{1}.{2}", _
                                   My.Application.Info.Version.Major, _
                                   My.Application.Info.Version.Minor, _
                                   My.Application.Info.Version.Revision))
    End Sub

    ''' <summary>
    ''' Only batch separator runs are filtered. A class is rejected if any user field is required,
    ''' if a field with Type 2 to 8 has no default macro, or if it has any index field. Document
    ''' runs always pass.
    ''' </summary>
    Private Function CheckValidBatch(ByRef oBatchDef As AbsBatchDef) As Boolean

        Dim oUserFldDef As AbsUserFldDef
        Dim oUserFldDefColl As AbsUserFldDefColl
        Dim oIdxFldColl As AbsIndexFieldColl

        If g_lSeparatorType = absBatchSeparator Then
            oUserFldDefColl = oBatchDef.GetUserFldDefColl(2, 1)
            For Each oUserFldDef In oUserFldDefColl
                If oUserFldDef.Required Then
                    Return False
                End If
                If (oUserFldDef.FieldDef.Type >= 2 And oUserFldDef.FieldDef.Type <= 8) And Len(oUserFldDef.DefaultValMacro) = 0 Then
                    Return False
                End If
            Next

            oIdxFldColl = oBatchDef.GetIndexFieldColl(3, 1)
            If oIdxFldColl.Count > 0 Then
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub GetBatchClass()
        ' Load Batch Classes into combo box cboBatch.
        ' Tell if patch codes are defined at that level.
        ' Enable Print Menu or button when class is selected

        Dim PatchTypes As Short
        Dim strName As String
        Dim oBatchDef As AbsBatchDef
        Dim oPublishedBatchDefs As AbsPublishedBatchDefs

        oPublishedBatchDefs = g_oclsAbsSession.GetPublishedBatchDefs()

        cboBatch.Items.Clear()

        For Each strName In oPublishedBatchDefs
            oBatchDef = oPublishedBatchDefs.GetPublishedBatchDef(strName)
            ' Document separators list only classes with a patch code recognizer. VB Or does not
            ' short-circuit, so GetPatchCodeTypes runs even for batch separators.
            If (g_lSeparatorType = absBatchSeparator Or GetPatchCodeTypes(oBatchDef, PatchTypes)) Then
                If CheckValidBatch(oBatchDef) Then
                    ' cboBatch is Sorted, so items appear by display text, not in enumeration
                    ' order.
                    cboBatch.Items.Add(New BatchClassComboBoxItem(oBatchDef.Name, oBatchDef.BatchDefID, oBatchDef.LastPublished.ToString))
                End If
            End If
        Next

    End Sub

    ' Fill Batch list with current Batch Classes
    Private Sub LoadBatchCombo()
        Static prior_selected_index As Integer

        prior_selected_index = cboBatch.SelectedIndex
        cboBatch.Items.Clear()

        GetBatchClass()
        ' Set list index to the item last selected if possible
        If (cboBatch.Items.Count - 1) >= prior_selected_index Then
            cboBatch.SelectedIndex = prior_selected_index
        ElseIf cboBatch.Items.Count > 1 Then
            cboBatch.SelectedIndex = 1
        End If

    End Sub

    Private Sub LoadDocClasses(ByRef BatchDefID As Integer, ByVal BatchDefName As String)
        Dim oBatchDef As AbsBatchDef
        Dim PatchTypes As Short

        If BatchDefID = -1 Then
            Exit Sub
        End If

        oBatchDef = g_oclsAbsSession.GetBatchDef(BatchDefID, BatchDefName)
        '  compile the list for the Forms drop down
        cboForm.Items.Clear()
        ' Document separators take their patches from the class's recognizer settings.
        If g_lSeparatorType <> absBatchSeparator Then
            If GetPatchCodeTypes(oBatchDef, PatchTypes) Then
                PatchChoices(PatchTypes)
            End If
        End If

        ' Add Document and Subdocument forms names
        If oBatchDef.AutoDocSep_IDOpt.AutoFormIDOpt.Method = 2 Then
            Dim oDocumentDefs As AbsDocumentDefColl
            oDocumentDefs = oBatchDef.GetDocumentDefColl(2, 1)

            For Each oDocumentDef As AbsDocumentDef In oDocumentDefs
                Dim oFormDefs As AbsFormDefColl
                oFormDefs = oDocumentDef.GetFormDefColl(2, 1)
                For Each oFormDef As AbsFormDef In oFormDefs
                    cboForm.Items. _
                        Add(New FormClassComboBoxItem(oDocumentDef.Name, oFormDef.Name))
                Next
            Next

            ' The inserts run in this order, so strNone ends up at index 0, strPrintAllForms at
            ' index 1 and the real forms from index 2 on. PrintPage and cmdPrint_Click rely on
            ' index 1 meaning "print all forms". When Method is not 2, index 1 does not exist.
            cboForm.Items.Insert(0, New FormClassComboBoxItem(My.Resources.strPrintAllForms))
        End If

        cboForm.Items.Insert(0, New FormClassComboBoxItem(My.Resources.strNone))
        If g_lSeparatorType = absBatchSeparator Then
            fraForm.Enabled = False
            cboForm.Enabled = False
        Else
            ' More than one item means at least one form besides strNone.
            If cboForm.Items.Count > 1 Then
                fraForm.Enabled = True
                cboForm.Enabled = True
            End If
        End If
        ' Raises cboForm_SelectedIndexChanged, which refreshes the preview.
        cboForm.SelectedIndex = 0
        cmdPrint.Enabled = True
        mnuPrint.Enabled = True
        cmdPrint.Focus()
    End Sub

    ' This function is to get the Patch types defined for the batch/class
    Private Function GetPatchCodeTypes(ByRef BatchDef As AbsBatchDef, ByRef PatchTypes As Short) As Boolean
        Dim oSepSheetRecogOpt, oStdRecogOpt As AbsRecogOpt
        Dim oStdPatchCodeOpt, oSepSheetPatchCodeOpt As AbsPatchCodeOpt
        Dim oAutoDocSepOpt As AbsAutoDocSepOpt
        Dim oAutoDocSep_IDOpt As AbsAutoDocSep_IDOpt
        Dim bPatchTypeIsDefined As Boolean

        oAutoDocSep_IDOpt = BatchDef.AutoDocSep_IDOpt
        oAutoDocSepOpt = oAutoDocSep_IDOpt.AutoDocSepOpt
        oStdRecogOpt = oAutoDocSepOpt.StdRecogOpt
        ' If this is a foerign recognizer
        If oStdRecogOpt.Type = 6 Then
            ' Get patch code types
            oStdPatchCodeOpt = oStdRecogOpt.PatchCodeOpt
            PatchTypes = oStdPatchCodeOpt.PatchType
            bPatchTypeIsDefined = True
        Else
            ' this is Galtarix recognizer
            oSepSheetRecogOpt = oAutoDocSepOpt.SepSheetRecogOpt
            If oSepSheetRecogOpt.Type = 6 Then
                ' Get patch code types
                oSepSheetPatchCodeOpt = oSepSheetRecogOpt.PatchCodeOpt
                PatchTypes = oSepSheetPatchCodeOpt.PatchType
                bPatchTypeIsDefined = True
            End If
        End If
        ' When False, PatchTypes is left as the caller passed it.
        GetPatchCodeTypes = bPatchTypeIsDefined
    End Function

    'PatchChoices
    '    Modified from ASx.
    '    This function displays the different Patch choices. It first clears the 'cboPatch'
    'Patch list and then starts displaying the patch types.
    '    From the function 'GetPatchCodeTypes' we can get the bits that are set for different patch
    'codes. Finally, patch list is loaded and patch selection is enabled.

    Private Sub PatchChoices(ByRef PatchTypes As Short)

        ' Item order follows the order of these checks, not the bit values. For example,
        ' PatchTypes = 5 lists strPatchT, then strPatch3. Bits not tested here are ignored.
        cboPatch.Items.Clear()

        If (PatchTypes And KIPATCHT) Then
            cboPatch.Items.Add(My.Resources.strPatchT)
        End If

        If (PatchTypes And KIPATCH1) Then
            cboPatch.Items.Add(My.Resources.strPatch1)
        End If

        If (PatchTypes And KIPATCH2) Then
            cboPatch.Items.Add(My.Resources.strPatch2)
        End If

        If (PatchTypes And KIPATCH3) Then
            cboPatch.Items.Add(My.Resources.strPatch3)
        End If

        If (PatchTypes And KIPATCH4) Then
            cboPatch.Items.Add(My.Resources.strPatch4)
        End If

        If (PatchTypes And KIPATCH6) Then
            cboPatch.Items.Add(My.Resources.strPatch6)
        End If

        ' With no known bits, strNone is added as a placeholder and printing is disabled. The
        ' message shown depends on the separator type.
        If cboPatch.Items.Count = 0 Then
            cmdPrint.Enabled = False
            mnuPrint.Enabled = False
            cboPatch.Items.Add(My.Resources.strNone)
            cboPatch.SelectedIndex = 0
            If g_lSeparatorType = absBatchSeparator Then
                MsgBox(My.Resources.strNoBatchSepPatch, vbInformation, Me.Text)
            Else
                MsgBox(My.Resources.strNoPatchCodesDefined, vbInformation, Me.Text)
            End If
        Else
            ' A single patch is still selected, but its combo stays disabled because there is
            ' nothing to choose.
            If cboPatch.Items.Count > 1 Then
                fraPatch.Enabled = True
                cboPatch.Enabled = True
            End If
            cboPatch.SelectedIndex = 0
        End If

    End Sub

    'picMain_GotFocus
    '    Modified from ASx.
    '    This function looks for focus when the cursor is inside the formview setup picture
    'and sets focus to Print button.

    Private Sub picMain_GotFocus()
        If cmdPrint.Enabled Then cmdPrint.Focus()
    End Sub

    ' Make a call to SepHelp.Help and find the selected window (if specified) or display the
    ' contents page (if no context id is provided).
    Public Sub ShowHelp(ByRef lContextID As Integer)
        ' The COM object is released in Finally even if ShowHelp throws. The help file is expected
        ' beside the executable.
        Dim Helper As KHelpFinder.KChmHlp = New KHelpFinder.KChmHlpClass()
        Try
            Dim fi As System.IO.FileInfo = New System.IO.FileInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
            Helper.ShowHelp(System.IO.Path.Combine(fi.DirectoryName, "SepHelp.chm"), lContextID)
        Finally
            If System.Runtime.InteropServices.Marshal.IsComObject(Helper) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(Helper)
        End Try
    End Sub

    Private Sub SetBarcodeCaption(ByVal caption As String)
        barcode.Caption = caption
    End Sub

#End Region

#Region "SepSheet.Net"

    Private Sub printDocument_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles printDocument.EndPrint

        ' EndPrint also fires after each preview render, so this flag limits the resolution
        ' warning to once per run.
        If Not m_bPrinterDPIChecked Then
            ' Only check once
            m_bPrinterDPIChecked = True

            ' A fresh PrintDocument reads the system default printer, independent of the settings
            ' chosen for printDocument.
            Dim defaultPrinterDocument As New Drawing.Printing.PrintDocument

            Using defaultPrinterDocument
                Try
                    Dim dpi As Integer = defaultPrinterDocument.DefaultPageSettings.PrinterResolution.X

                    If dpi < 600 Then
                        MsgBox(String.Format(My.Resources.strWarnPrinterDpi, dpi), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Text)
                    End If
                Catch oInvalidPrinterException As System.Drawing.Printing.InvalidPrinterException
                    MsgBox(oInvalidPrinterException.Message, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, Text)
                End Try
            End Using
        End If
    End Sub

    Private Sub printDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printDocument.PrintPage
        Dim allValid As Boolean = True

        ' If a required selection is missing, a blank-page notice is drawn instead of a sheet.
        ' Document sheets also need a form.
        If cboSeparator.SelectedIndex = -1 Then
            allValid = False
        ElseIf IsBatchSeparatorSheet() Then
            If cboBatch.SelectedIndex = -1 Then
                allValid = False
            End If
        ElseIf IsDocumentSeparatorSheet() Then
            If cboBatch.SelectedIndex = -1 Or _
               cboForm.SelectedIndex = -1 Then
                allValid = False
            End If
        End If

        If Not allValid Then
            ' Hundredths of an inch match the units of PageBounds, so centering is simple. For
            ' example, an 850-wide page and a 500-wide message give x = 175.
            e.Graphics.PageUnit = GraphicsUnit.Inch
            e.Graphics.PageScale = 1 / 100

            Dim displayFont As New Font(My.Resources.strFontName, 48, FontStyle.Bold)
            Try
                Dim sizeMessage As SizeF
                Dim x As Single
                Dim y As Single

                sizeMessage = e.Graphics.MeasureString(My.Resources.strPreviewPageIsBlank, displayFont)
                x = (e.PageBounds.Width - sizeMessage.Width) / 2
                y = e.PageBounds.Height / 4

                e.Graphics.DrawString(My.Resources.strPreviewPageIsBlank, displayFont, Brushes.Black, x, y)

                y += sizeMessage.Height * 2

                ' The first font is disposed before the variable is reassigned. Finally then
                ' disposes whichever font is current, including the first one if measuring fails
                ' before the swap.
                displayFont.Dispose()
                displayFont = New Font(My.Resources.strFontName, 32)

                sizeMessage = e.Graphics.MeasureString(My.Resources.strSpecifySeparatorSheetType, displayFont)
                x = (e.PageBounds.Width - sizeMessage.Width) / 2

                e.Graphics.DrawString(My.Resources.strSpecifySeparatorSheetType, displayFont, Brushes.Black, x, y)
            Finally
                displayFont.Dispose()
            End Try
        Else
            If IsBatchSeparatorSheet() Then
                If portraitRadioButton.Checked Then
                    PrintPatchCode(e, Orientation.Portrait)
                Else
                    PrintPatchCode(e, Orientation.Landscape)
                End If
            ElseIf IsDocumentSeparatorSheet() Then
                ' A document sheet draws both orientations on the same page.
                PrintPatchCode(e, Orientation.Landscape)
                PrintPatchCode(e, Orientation.Portrait)
            End If
        End If

        ' Paging applies only to real printing, so the preview always shows one page. With
        ' m_nPageTotal = 3 and m_nCurrentPage starting at 1, pages 1 and 2 set HasMorePages and
        ' page 3 ends the job, giving exactly m_nPageTotal pages.
        If m_printing Then
            ' Separator sheet
            If cboForm.SelectedIndex = 1 Then
                ' Print all forms of the document class
                If m_nCurrentPage < m_nPageTotal Then
                    e.HasMorePages = True
                    m_nCurrentPage += 1
                Else
                    e.HasMorePages = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The result is in hundredths of an inch. For example, 1440 twips give 100.
    ''' </summary>
    Private Function TwipsToInches(ByVal twips As Single) As Single
        Return twips * 100 / 1440
    End Function

    ''' <summary>
    ''' The inverse: 100 gives 1440 twips.
    ''' </summary>
    Private Function InchesToTwips(ByVal inches As Single) As Single
        Return inches * 1440 / 100
    End Function

    Private Function InchesToPixels(ByVal inches As Single, ByVal dpi As Single) As Single
        Return inches * dpi / 100
    End Function

    Private Function PixelsToInches(ByVal pixels As Single, ByVal dpi As Single) As Single
        Return pixels * 100 / dpi
    End Function

    Private Function TruncateCaption(ByVal strCaption As String) As String
        ' Captions are capped at 22 characters; shorter ones are returned unchanged.
        Return strCaption.Substring(0, Math.Min(strCaption.Length, 22))
    End Function

    Private Sub landscapeRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles landscapeRadioButton.CheckedChanged
        printPreviewControl.InvalidatePreview()
    End Sub

    Private Sub portraitRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles portraitRadioButton.CheckedChanged
        printPreviewControl.InvalidatePreview()
    End Sub

    Private Sub cboPatch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPatch.SelectedIndexChanged
        printPreviewControl.InvalidatePreview()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click, cmdPrint.Click
        Using pdPrintDialog As New PrintDialog() With {.Document = printDocument}
            If DialogResult.OK = pdPrintDialog.ShowDialog() Then
                ' Set before Print so PrintPage pages through the forms. Finally resets it and
                ' redraws the preview even if Print throws.
                m_printing = True
                ' Only for document separator sheet
                If cboForm.SelectedIndex = 1 Then
                    ' Leave out strNone and strPrintAllForms. For example, 3 forms give Count = 5,
                    ' so m_nPageTotal = 3.
                    m_nPageTotal = cboForm.Items.Count - 2
                    m_nCurrentPage = 1
                End If

                Try
                    ' Mono's preview leaves its own controller on the document: print to the printer.
                    printDocument.PrintController = New Drawing.Printing.StandardPrintController()
                    printDocument.Print()
                Finally
                    m_printing = False
                    printPreviewControl.InvalidatePreview()
                End Try
            End If
        End Using
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Close()
    End Sub

#End Region

End Class
