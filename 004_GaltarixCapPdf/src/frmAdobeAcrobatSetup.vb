' Configures PDF conversion settings in a Windows form. The constructor loads saved custom
' properties and links into a clsCAPPdfFront object, Refresh_Renamed copies that object's values
' into the controls, and Validate copies the control values back and has the object check them. A
' CaptureNotifier is initialized against the workgroup hub text to list that hub's dictionaries
' and workflows for two combo boxes, then uninitialized. A four-row grid bound to a List(Of Link)
' edits the title, subject, author and keywords sources. The host calls Validate or Apply, then
' uses ValidateError and SetValidateFocus after a failure; it can read Dirty, which the change
' handlers for check boxes, combo boxes, the number box and text boxes set.
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Imports Galtarix.ReleaseLib
Imports Galtarix.CapLib4.Interop
Imports Galtarix.Notifier.Interop
Imports Galtarix.PdfLib4.Interop

Public Class frmAdobeAcrobatSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True by the change handlers near the end of the class and never cleared here; the
    ''' host owns resetting it.
    ''' </summary>
    Private m_fDirty As Boolean
    ''' <summary>
    ''' Holds the settings being edited. It is loaded from the setup data in the constructor and
    ''' written back by SetupSave in Apply.
    ''' </summary>
    Private m_oPdfFront As New clsCAPPdfFront
    Private m_setupData As ReleaseSetupData
    ''' <summary>
    ''' The image format, output folder and output machine have no controls. They are carried from
    ''' the loaded settings through Validate unchanged, unless the host sets them through the public
    ''' properties.
    ''' </summary>
    Private m_ImageFormatType As CAP_IMAGE_FORMAT
    Private m_strPDFOutputFolder As String
    Private m_strPDFOutputMachine As String
    ''' <summary>
    ''' Last result of a notifier call. The code treats 1 as success.
    ''' </summary>
    Private Status As Integer
    Private WithEvents m_Notifier As CaptureNotifier
    ''' <summary>
    ''' Filled by a failed Validate and cleared by a successful one; SetValidateFocus and
    ''' ValidateError read them.
    ''' </summary>
    Private m_oValidateErrorControl As Control
    Private m_strValidateError As String
    ''' <summary>
    ''' Row of the grid's value column that docInfoDataGridView_Enter selects. It is set by the
    ''' Enter handlers of the language and dictionary boxes.
    ''' </summary>
    Private m_docInfoSelectedIndex As Integer
    ''' <summary>
    ''' Row indexes into the grid's List(Of Link). They must match the order in which the
    ''' constructor adds the title, subject, author and keywords labels.
    ''' </summary>
    Private Const PDF_TITLE_IDX As Short = 0
    Private Const PDF_SUBJECT_IDX As Short = 1
    Private Const PDF_AUTHOR_IDX As Short = 2
    Private Const PDF_KEYWORDS_IDX As Short = 3
    ''' <summary>
    ''' Fixed Destination names written onto each header link in Validate.
    ''' </summary>
    Private Const KEY_TITLE_HEADER_LINK As String = "PDF Title Header Link"
    Private Const KEY_SUBJECT_HEADER_LINK As String = "PDF Subject Header Link"
    Private Const KEY_AUTHOR_HEADER_LINK As String = "PDF Author Header Link"
    Private Const KEY_KEYWORDS_HEADER_LINK As String = "PDF Keywords Header Link"

    ''' <summary>
    ''' The order of steps matters. InternationalizeUI must fill the combo boxes before
    ''' Refresh_Renamed selects text in them, the notifier must exist before Refresh_Renamed calls
    ''' it, and the grid's DataSource must be the List(Of Link) before Refresh_Renamed casts it
    ''' back.
    ''' </summary>
    Public Sub New(ByRef setupData As ReleaseSetupData)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        m_oPdfFront.AdobeVersion = CStr(3)
        m_Notifier = New CaptureNotifier
        InternationalizeUI()

        ' Declare a IndexValue column.
        docInfoDataGridView.Columns.Insert(1, New DataGridViewIndexValueColumn())
        ' The inserted column sits at index 1, bound to each Link's Source.
        ' docInfoDataGridView_Enter and docInfoDataGridView_CellClick rely on this index.
        docInfoDataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        docInfoDataGridView.Columns(1).DataPropertyName = "Source"

        ' Declare the Label ListItems
        ' and populate the Docinfo description labels with internationalized strings
        Dim displayLabels As List(Of Link) = New List(Of Link)()
        displayLabels.Add(New Link(My.Resources.strTitle))
        displayLabels.Add(New Link(My.Resources.strSubject))
        displayLabels.Add(New Link(My.Resources.strAuthor))
        displayLabels.Add(New Link(My.Resources.strKeywords))

        ' Associate with the docinfo list links with the datagridview
        docInfoDataGridView.AutoGenerateColumns = False
        ' AutoGenerateColumns is turned off first, so binding uses only the declared columns and
        ' adds none for the other Link properties.
        docInfoDataGridView.DataSource = displayLabels
        Me.Enabled = True

        m_oPdfFront.AdobeVersion = CStr(3)
        ' No notifier is passed here. The hub is queried afterwards in Refresh_Renamed.
        m_oPdfFront.SetupLoad(setupData.CustomProperties, setupData.Links, Nothing)
        Refresh_Renamed()
        m_setupData = setupData
        ' m_setupData is assigned only after Refresh_Renamed, so nothing during the initial
        ' refresh can read it.
        docInfoDataGridView.SetupData = setupData
    End Sub

    ''' <summary>
    ''' Populate controls with internationalized strings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InternationalizeUI()
        ' Context objects
        cmbPageContent.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strFormattedTextAndGraphics, 1))
        ' Each item pairs display text with a number. FillComboText matches by display text only,
        ' and Validate stores cmbPageContent.Text and cmbLanguage.Text, so the stored settings
        ' hold the resource strings and these numbers are not read in this class.
        cmbPageContent.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strSearchableImageCompact, 3))
        cmbPageContent.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strSearchableImageExact, 2))
        cmbPageContent.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strImageOnly, 4))

        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strBrazilianPortuguese, 1))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strCatalan, 2))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strDanish, 3))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strEnglishUS, 5))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strEnglishUK, 6))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strDutch, 4))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strFrench, 7))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strGerman, 8))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strItalian, 9))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strSpanish, 10))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strSwedish, 11))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strFinnish, 12))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strNorwegian, 13))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strNynorsk, 14))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strPortuguese, 15))
        cmbLanguage.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(My.Resources.strSwissGerman, 16))

        ' Index 0 is the formatted-text-and-graphics entry. Index 3 is the fourth language added,
        ' the US English entry, not the item whose number is 3.
        cmbPageContent.SelectedIndex = 0
        cmbLanguage.SelectedIndex = 3
        ' The dictionary and workflow lists are still empty here; they are filled only from the
        ' hub in Refresh_Renamed or txtWorkgroupHub_TextChanged.
        cmbDictionary.SelectedIndex = -1
        cmbWorkflow.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Copies every value from m_oPdfFront into the controls. Because the controls' change handlers
    ''' set Dirty, a refresh that changes any control value also marks the form dirty. Both the
    ''' constructor and RestoreDefaults call it.
    ''' </summary>
    Private Sub Refresh_Renamed()
        Dim strlist As String = String.Empty
        ' An unknown stored text falls back to the first entry through FillComboText.
        FillComboText(cmbPageContent, m_oPdfFront.PageContent)
        FillComboText(cmbLanguage, m_oPdfFront.Languages)

        ' An empty stored language would have fallen back to index 0 in FillComboText; this moves
        ' it to index 3, the US English entry, matching InternationalizeUI.
        If Len(m_oPdfFront.Languages) = 0 Then
            cmbLanguage.SelectedIndex = 3
        End If

        confidenceThresholdUpDown.Value = m_oPdfFront.ConfidenceThreshold
        chkLowOcrConfidence.Checked = m_oPdfFront.LowOCRConfidence
        chkLowFontConfidence.Checked = m_oPdfFront.LowFontConfidence
        chkMixedAlphaNumeric.Checked = m_oPdfFront.MixedAlphaNumeric
        chkWordNotInDictionary.Checked = m_oPdfFront.WordNotInDictionary
        chkNumericOnly.Checked = m_oPdfFront.NumericOnly
        chkCreateThumbnails.Checked = m_oPdfFront.CreateThumbnails
        chkEmbedFonts.Checked = m_oPdfFront.EmbedFonts
        chkEnableLinks.Checked = m_oPdfFront.EnableLinks
        chkEnableStructure.Checked = m_oPdfFront.EnableStructure
        chkAutoPageRotation.Checked = m_oPdfFront.AutoPageRotate
        txtWorkgroupHub.Text = m_oPdfFront.WorkgroupHub
        txtWatchedFolder.Text = m_oPdfFront.WatchedFolder
        ' Setting txtWorkgroupHub.Text above can raise txtWorkgroupHub_TextChanged. Its hub query
        ' runs only when the text differs from m_oPdfFront.WorkgroupHub, which it never does here
        ' because the text was just copied from it.
        m_ImageFormatType = m_oPdfFront.InputImageType
        chkDeleteOnHung.Checked = m_oPdfFront.DeleteHungDoc
        chkWaitForStatus.Checked = m_oPdfFront.WaitForPDFStatus
        m_strPDFOutputFolder = m_oPdfFront.OutputFolder
        m_strPDFOutputMachine = m_oPdfFront.OutputMachine

        ' Use hub name for initial query of info like dictionaries and workflows.
        Status = m_Notifier.NotifierInitialize(m_oPdfFront.WorkgroupHub)
        ' Only status 1 continues. Any other result leaves the dictionary and workflow boxes as
        ' they were, without selection, after InternationalizeUI.
        Select Case Status
            Case 1
                Status = m_Notifier.EnumerateDictionaries(strlist)
                If Status = 1 Then
                    ' FillComboBox rebuilds the list and selects its first entry; the next line
                    ' then selects the stored dictionary if its exact text is present.
                    FillComboBox(cmbDictionary, strlist)
                    FillComboText(cmbDictionary, m_oPdfFront.Dictionary)
                End If

                Status = m_Notifier.EnumerateWorkflows(strlist)
                If Status = 1 Then
                    FillComboBox(cmbWorkflow, strlist)
                    FillComboText(cmbWorkflow, m_oPdfFront.Workflow)
                End If
        End Select

        ' DisplayLabels is an array of list of link that is used to set the corresponding data in the DocInfo datagridview
        Dim displayLabels As List(Of Link) = CType(docInfoDataGridView.DataSource, List(Of Link))

        displayLabels.Item(PDF_TITLE_IDX).Source = m_oPdfFront.TitleHeaderLink.Source
        displayLabels.Item(PDF_TITLE_IDX).SourceType = CType(m_oPdfFront.TitleHeaderLink.SourceType, ISOURCE_TYPE)

        displayLabels.Item(PDF_SUBJECT_IDX).Source = m_oPdfFront.SubjectHeaderLink.Source
        displayLabels.Item(PDF_SUBJECT_IDX).SourceType = CType(m_oPdfFront.SubjectHeaderLink.SourceType, ISOURCE_TYPE)

        displayLabels.Item(PDF_AUTHOR_IDX).Source = m_oPdfFront.AuthorHeaderLink.Source
        displayLabels.Item(PDF_AUTHOR_IDX).SourceType = CType(m_oPdfFront.AuthorHeaderLink.SourceType, ISOURCE_TYPE)

        displayLabels.Item(PDF_KEYWORDS_IDX).Source = m_oPdfFront.KeywordsHeaderLink.Source
        displayLabels.Item(PDF_KEYWORDS_IDX).SourceType = CType(m_oPdfFront.KeywordsHeaderLink.SourceType, ISOURCE_TYPE)

        Status = m_Notifier.NotifierUninitialize()
    End Sub

    ''' <summary>
    ''' FindStringExact returns -1 when no item matches. In that case the first item is chosen, and
    ''' a combo box with no items keeps -1.
    ''' </summary>
    Private Sub FillComboText(ByRef cmb As System.Windows.Forms.ComboBox, ByRef strdata As String)
        cmb.SelectedIndex = cmb.FindStringExact(strdata)

        If -1 = cmb.SelectedIndex And cmb.Items.Count > 0 Then
            cmb.SelectedIndex = 0
        End If
    End Sub

    Public Property PDFInputImageType() As CAP_IMAGE_FORMAT
        Get
            Return m_ImageFormatType
        End Get
        Set(ByVal value As CAP_IMAGE_FORMAT)
            m_ImageFormatType = value
        End Set
    End Property

    ''' <summary>
    ''' Fills cmb from a pipe-separated list returned by the notifier. An empty list becomes a
    ''' single hub-missing message, which is selected so the box is not blank.
    ''' </summary>
    Private Sub FillComboBox(ByRef cmb As System.Windows.Forms.ComboBox, ByVal strlist As String)
        Dim strEach As String
        Dim astr() As String

        cmb.Items.Clear()

        If Len(strlist) = 0 Then
            cmb.Items.Add(My.Resources.strWorkgroupHubMissing)
            cmb.SelectedIndex = 0
            Return
        End If
        ' Trims the whole string and the spaces around each pipe, and drops the last dot-suffix of
        ' every entry. For example " eng.dic | a.b.c" becomes "eng|a.b": only the final ".c" is
        ' removed from "a.b.c".
        strlist = Regex.Replace(strlist, "^\s*|\s*$|(?<=\|)\s*|\s*(?=\|)|\.[^\|\.]+$|\.[^\|\.]+(?=\|)", "")

        astr = Regex.Split(strlist, "\|")
        ' Adjacent pipes give an empty entry, which is added as a blank item.
        astr = Split(strlist, "|", , CompareMethod.Binary)
        For Each strEach In astr
            cmb.Items.Add(strEach)
        Next

        If cmb.Items.Count > 0 Then
            cmb.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' SelectedIndexChanged also handles this event and sets Dirty. Here the page content is stored
    ''' in m_oPdfFront at once, without waiting for Validate.
    ''' </summary>
    Private Sub cmbPageContent_SelectedIndexChanged(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles cmbPageContent.SelectedIndexChanged
        If Me.cmbPageContent.Text <> m_oPdfFront.PageContent Then
            m_oPdfFront.PageContent = cmbPageContent.Text
            Me.Enabled = True
        End If

        ' The image-only entry is known by its resource text, in any language. If "PDF Image Only"
        ' is not a workflow, the first workflow is selected instead.
        If Me.cmbPageContent.Text = My.Resources.strImageOnly Then
            FillComboText(cmbWorkflow, "PDF Image Only")
        End If
    End Sub

    Private Sub cmdBrowseHub_Click(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles cmdBrowseHub.Click
        Dim oBrowse As New clsCAPBrowse
        ' ComDisposer releases the COM browse object when the Using block ends, including when
        ' Browse throws.
        Using New ComDisposer(oBrowse)
            With oBrowse
                .Owner = cmdBrowseHub.Handle.ToInt32
                .EditBox = True
                .Title = My.Resources.Resources.strLocationOfAcrobatHub
                .Browse()

                ' An empty path leaves the current text unchanged. A new path raises
                ' txtWorkgroupHub_TextChanged, which queries the chosen hub.
                If Len(.Path) > 0 Then
                    txtWorkgroupHub.Text = .Path
                End If

                txtWorkgroupHub.Focus()

            End With
        End Using
    End Sub

    Private Sub cmdBrowseWatch_Click(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles cmdBrowseWatch.Click
        Dim oBrowse As New clsCAPBrowse
        ' Same pattern as cmdBrowseHub_Click, for the watched folder. Changing that text only sets
        ' Dirty; it triggers no query.
        Using New ComDisposer(oBrowse)

            With oBrowse
                .Owner = cmdBrowseWatch.Handle.ToInt32
                .EditBox = True
                .Title = My.Resources.Resources.strLocationOfAcrobatFolder
                .Browse()

                If Len(.Path) > 0 Then
                    txtWatchedFolder.Text = .Path
                End If

                txtWatchedFolder.Focus()

            End With
        End Using
    End Sub

    ''' <summary>
    ''' Runs on every text change, so each keystroke can query the hub. Control_TextChanged handles
    ''' the same event and sets Dirty.
    ''' </summary>
    Private Sub txtWorkgroupHub_TextChanged(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles txtWorkgroupHub.TextChanged
        Dim strlist As String = String.Empty

        Cursor = Windows.Forms.Cursors.WaitCursor
        Try
            ' The comparison with the stored hub skips the query when the text is unchanged, for
            ' instance when Refresh_Renamed sets it.
            If txtWorkgroupHub.Text <> m_oPdfFront.WorkgroupHub Then
                m_oPdfFront.WorkgroupHub = txtWorkgroupHub.Text
                ' Lets the form repaint, so the wait cursor shows before the blocking notifier
                ' calls.
                Application.DoEvents()

                Status = m_Notifier.NotifierInitialize(Trim(txtWorkgroupHub.Text))
                If Status <> 1 Then
                    Exit Sub
                End If

                Status = m_Notifier.EnumerateDictionaries(strlist)
                If Status = 1 Then
                    ' Unlike Refresh_Renamed, the stored dictionary and workflow are not
                    ' reselected; FillComboBox leaves each list on its first entry.
                    FillComboBox(cmbDictionary, strlist)
                End If

                ' strlist is reset so the workflow result does not start from the dictionary list.
                strlist = Nothing
                Status = m_Notifier.EnumerateWorkflows(strlist)
                If Status = 1 Then
                    FillComboBox(cmbWorkflow, strlist)
                End If
            End If

            Status = m_Notifier.NotifierUninitialize()
        Finally
            ' Finally restores the cursor on every exit path, including the early Exit Sub and
            ' exceptions.
            Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Property PDFDeleteHungDoc() As Boolean
        Get
            Return chkDeleteOnHung.Checked
        End Get
        Set(ByVal value As Boolean)
            chkDeleteOnHung.Checked = value
        End Set
    End Property

    Public Property PDFWaitForStatus() As Boolean
        Get
            Return chkWaitForStatus.Checked
        End Get
        Set(ByVal value As Boolean)
            chkWaitForStatus.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Must follow a failed Validate. After a success m_oValidateErrorControl is Nothing, so the
    ''' call throws.
    ''' </summary>
    Public Sub SetValidateFocus()
        If m_oValidateErrorControl IsNot Nothing Then
            m_oValidateErrorControl.Focus()
        Else
            Throw New InvalidOperationException("SetValidationFocus can't be called unless Validate() fails first")
        End If
    End Sub

    Public ReadOnly Property ValidateError() As String
        Get
            Return m_strValidateError
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 on success or the error number raised by the front object. An error from any
    ''' property assignment below also lands in errHandler, not only one from SetupValidate.
    ''' </summary>
    Public Function Validate() As Integer
        On Error GoTo errHandler

        m_oPdfFront.PageContent = cmbPageContent.Text
        m_oPdfFront.Languages = cmbLanguage.Text
        m_oPdfFront.Dictionary = cmbDictionary.Text
        m_oPdfFront.Workflow = cmbWorkflow.Text
        m_oPdfFront.ConfidenceThreshold = confidenceThresholdUpDown.Value
        m_oPdfFront.LowOCRConfidence = chkLowOcrConfidence.Checked
        m_oPdfFront.WordNotInDictionary = chkWordNotInDictionary.Checked
        m_oPdfFront.MixedAlphaNumeric = chkMixedAlphaNumeric.Checked
        m_oPdfFront.LowFontConfidence = chkLowFontConfidence.Checked
        m_oPdfFront.NumericOnly = chkNumericOnly.Checked
        m_oPdfFront.CreateThumbnails = chkCreateThumbnails.Checked
        m_oPdfFront.EmbedFonts = chkEmbedFonts.Checked
        m_oPdfFront.EnableLinks = chkEnableLinks.Checked
        m_oPdfFront.EnableStructure = chkEnableStructure.Checked
        m_oPdfFront.AutoPageRotate = chkAutoPageRotation.Checked
        m_oPdfFront.WorkgroupHub = txtWorkgroupHub.Text
        m_oPdfFront.WatchedFolder = txtWatchedFolder.Text
        m_oPdfFront.OutputFolder = m_strPDFOutputFolder
        m_oPdfFront.OutputMachine = m_strPDFOutputMachine
        m_oPdfFront.WaitForPDFStatus = chkWaitForStatus.Checked
        m_oPdfFront.DeleteHungDoc = chkDeleteOnHung.Checked
        m_oPdfFront.InputImageType = m_ImageFormatType

        ' read row entries from the docinfo datagridview
        Dim displayLabels As List(Of Link) = CType(docInfoDataGridView.DataSource, List(Of Link))

        ' set the fields that are associated with the datagridview docinfo.
        ' symbolic constant used to access index of the docinfo array
        m_oPdfFront.AuthorHeaderLink.SourceType = CType(displayLabels.Item(PDF_AUTHOR_IDX).SourceType, md_ISOURCE_TYPE)
        m_oPdfFront.AuthorHeaderLink.Source = displayLabels.Item(PDF_AUTHOR_IDX).Source
        m_oPdfFront.AuthorHeaderLink.Destination = KEY_AUTHOR_HEADER_LINK

        m_oPdfFront.TitleHeaderLink.SourceType = CType(displayLabels.Item(PDF_TITLE_IDX).SourceType, md_ISOURCE_TYPE)
        m_oPdfFront.TitleHeaderLink.Source = displayLabels.Item(PDF_TITLE_IDX).Source
        m_oPdfFront.TitleHeaderLink.Destination = KEY_TITLE_HEADER_LINK

        m_oPdfFront.SubjectHeaderLink.SourceType = CType(displayLabels.Item(PDF_SUBJECT_IDX).SourceType, md_ISOURCE_TYPE)
        m_oPdfFront.SubjectHeaderLink.Source = displayLabels.Item(PDF_SUBJECT_IDX).Source
        m_oPdfFront.SubjectHeaderLink.Destination = KEY_SUBJECT_HEADER_LINK

        m_oPdfFront.KeywordsHeaderLink.SourceType = CType(displayLabels.Item(PDF_KEYWORDS_IDX).SourceType, md_ISOURCE_TYPE)
        m_oPdfFront.KeywordsHeaderLink.Source = displayLabels.Item(PDF_KEYWORDS_IDX).Source
        m_oPdfFront.KeywordsHeaderLink.Destination = KEY_KEYWORDS_HEADER_LINK

        m_oPdfFront.SetupValidate()
        ' Success clears the previous failure state, so SetValidateFocus throws until the next
        ' failure.
        m_oValidateErrorControl = Nothing
        m_strValidateError = String.Empty
        Return 0
errHandler:
        m_strValidateError = Err.Description

        ' Maps each known error number to the control that SetValidateFocus should focus. Four
        ' numbers map to the grid, and some map to a control already used by another number.
        Select Case Err.Number
            Case -2147220979 ' cmbPageContent
                m_oValidateErrorControl = cmbPageContent
            Case -2147220991 ' cmbLanguage
                m_oValidateErrorControl = cmbLanguage
            Case -2147220978 ' cmbDictionary
                m_oValidateErrorControl = cmbDictionary
            Case -2147220989 ' confidenceThresholdUpDown
                m_oValidateErrorControl = confidenceThresholdUpDown
            Case -2147220988 ' docInfoDataGridView
                m_oValidateErrorControl = docInfoDataGridView
            Case -2147220987 ' docInfoDataGridView
                m_oValidateErrorControl = docInfoDataGridView
            Case -2147220986 ' docInfoDataGridView
                m_oValidateErrorControl = docInfoDataGridView
            Case -2147220985 ' docInfoDataGridView
                m_oValidateErrorControl = docInfoDataGridView
            Case -2147220977 ' chkLowOcrConfidence
                m_oValidateErrorControl = chkLowOcrConfidence
            Case -2147220983 ' chkWordNotInDictionary
                m_oValidateErrorControl = chkWordNotInDictionary
            Case -2147220975 ' chkMixedAlphaNumeric
                m_oValidateErrorControl = chkMixedAlphaNumeric
            Case -2147220976 ' chkLowFontConfidence
                m_oValidateErrorControl = chkLowFontConfidence
            Case -2147220974 ' chkNumericOnly
                m_oValidateErrorControl = chkNumericOnly
            Case -2147220973 ' chkCreateThumbnails
                m_oValidateErrorControl = chkCreateThumbnails
            Case -2147220972 ' chkEmbedFonts
                m_oValidateErrorControl = chkEmbedFonts
            Case -2147220971 ' chkEnableLinks
                m_oValidateErrorControl = chkEnableLinks
            Case -2147220970 ' chkEnableStructure
                m_oValidateErrorControl = chkEnableStructure
            Case -2147220969 ' chkAutoPageRotation
                m_oValidateErrorControl = chkAutoPageRotation
            Case -2147220968 ' txtWorkgroupHub
                m_oValidateErrorControl = txtWorkgroupHub
            Case -2147220967 ' txtWatchedFolder
                m_oValidateErrorControl = txtWatchedFolder
            Case -2147220964 ' cmbWorkflow
                m_oValidateErrorControl = cmbWorkflow
            Case -2147220966
                m_oValidateErrorControl = cmbPageContent
            Case -2147220963
                m_oValidateErrorControl = cmbWorkflow
            Case -2147220962
                m_oValidateErrorControl = cmbPageContent
            Case Else
                m_oValidateErrorControl = Nothing
                ' An unlisted number throws instead of returning, so callers only ever receive
                ' numbers from this table.
                Throw New InvalidOperationException("Unexpected error from clsCAPPdfFront")
        End Select

        Return Err.Number
    End Function

    ''' <summary>
    ''' When enabled, an invalid setup raises the validation error to the caller and nothing is
    ''' saved. When disabled, Validate is skipped, so control edits are not copied to m_oPdfFront
    ''' and SetupSave writes the values it already holds.
    ''' </summary>
    Public Sub Apply(ByRef rd As Galtarix.ReleaseLib.ReleaseSetupData, ByVal enabled As Boolean)
        Dim errNum As Integer
        If enabled Then
            errNum = Validate()
            If errNum <> 0 Then
                Err.Raise(errNum, "PDFSetup.Apply", ValidateError)
            End If
        End If

        m_oPdfFront.Enabled = enabled
        m_oPdfFront.SetupSave(rd.CustomProperties, rd.Links)
    End Sub

    ''' <summary>
    ''' The reset values reach the controls only through Refresh_Renamed, which also re-queries the
    ''' hub.
    ''' </summary>
    Public Sub RestoreDefaults()
        m_oPdfFront.RestoreDefaults()
        Refresh_Renamed()
    End Sub

    Public Property PDFOutputFolder() As String
        Get
            Return m_strPDFOutputFolder
        End Get
        Set(ByVal value As String)
            m_strPDFOutputFolder = value
        End Set
    End Property

    Public Property Dirty() As Boolean
        Get
            Return m_fDirty
        End Get
        Set(ByVal value As Boolean)
            m_fDirty = value
        End Set
    End Property

    Private Sub chkWaitForStatus_CheckStateChanged(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles chkWaitForStatus.CheckStateChanged
        ' The delete-hung-document option is usable only while waiting for status is checked.
        chkDeleteOnHung.Enabled = chkWaitForStatus.Checked
        Dirty = True
    End Sub

    Private Sub chkDeleteOnHung_CheckStateChanged(ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles chkDeleteOnHung.CheckStateChanged
        Dirty = True
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles cmdHelp.Click
        ShowHelp()
    End Sub

    ''' <summary>
    ''' The base call runs first so other handlers can handle the request. Marking it handled keeps
    ''' the request from passing on to a parent control.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        MyBase.OnHelpRequested(hevent)

        If Not hevent.Handled Then
            ShowHelp()
            hevent.Handled = True
        End If
    End Sub

    Private Sub ShowHelp()
        Help.Show(156179)
    End Sub

    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles chkWaitForStatus.CheckedChanged, chkDeleteOnHung.CheckedChanged, chkCreateThumbnails.CheckedChanged, chkEmbedFonts.CheckedChanged, chkEnableLinks.CheckedChanged, chkEnableStructure.CheckedChanged, chkAutoPageRotation.CheckedChanged, chkWordNotInDictionary.CheckedChanged, chkNumericOnly.CheckedChanged, chkMixedAlphaNumeric.CheckedChanged, chkLowOcrConfidence.CheckedChanged, chkLowFontConfidence.CheckedChanged
        Dirty = True
    End Sub

    Private Sub SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles cmbPageContent.SelectedIndexChanged, cmbWorkflow.SelectedIndexChanged, cmbLanguage.SelectedIndexChanged, cmbDictionary.SelectedIndexChanged
        Dirty = True
    End Sub

    Private Sub confidenceThresholdUpDown_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles confidenceThresholdUpDown.ValueChanged
        Dirty = True
    End Sub

    Private Sub Control_TextChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtWorkgroupHub.TextChanged, txtWatchedFolder.TextChanged
        Dirty = True
    End Sub

    ''' <summary>
    ''' Runs on both show and hide. It puts focus in the hub box and removes the grid's initial
    ''' highlight.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)

        txtWorkgroupHub.Focus()
        docInfoDataGridView.ClearSelection()
    End Sub

    Private Sub cmbLanguage_Enter(ByVal sender As Object, ByVal e As EventArgs) _
    Handles cmbLanguage.Enter
        ' Leaving the language box and entering the grid starts on row 0, the title row.
        m_docInfoSelectedIndex = 0
    End Sub

    Private Sub cmbDictionary_Enter(ByVal sender As Object, ByVal e As EventArgs) _
    Handles cmbDictionary.Enter
        ' Entering the grid from the dictionary box starts on the last row, the keywords row when
        ' there are four.
        m_docInfoSelectedIndex = docInfoDataGridView.RowCount - 1
    End Sub

    ' When docInfoDataGridView receives focus, select a cell in the source column
    ' so that there are keyboard navigation cues.
    Private Sub docInfoDataGridView_Enter(ByVal sender As Object, ByVal e As EventArgs) _
    Handles docInfoDataGridView.Enter
        ' Column 1 is the value column inserted in the constructor. m_docInfoSelectedIndex is 0
        ' unless cmbDictionary_Enter has set it.
        docInfoDataGridView.CurrentCell = docInfoDataGridView.Item(1, m_docInfoSelectedIndex)
        docInfoDataGridView.CurrentCell.Selected = True
    End Sub

    Private Sub docInfoDataGridView_Leave(ByVal sender As Object, ByVal e As EventArgs) _
    Handles docInfoDataGridView.Leave
        docInfoDataGridView.ClearSelection()
    End Sub

    Private Sub docInfoDataGridView_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
    Handles docInfoDataGridView.CellClick
        ' Column 0 holds the labels. Clicking one sends a Tab keystroke, so focus moves on as if
        ' the user had pressed Tab.
        If e.ColumnIndex = 0 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

End Class
