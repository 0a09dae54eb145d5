Imports Galtarix.CapPdf
Imports Galtarix.ReleaseLib

''' <summary>The PDF release setup form as the capture application's release setup uses it.</summary>
Public Class SetupFormTests
    Implements IDisposable

    Private ReadOnly m_strDir As String = Path.Combine(Path.GetTempPath(), "CapPdfTests_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_strHub As String
    Private ReadOnly m_strSetup As String

    Public Sub New()
        m_strHub = MakeHub("Hub", "Legal.dic", "Medical.dic")
        File.Create(Path.Combine(m_strHub, "Workflows", "PDF Image Only.wfl")).Close()
        File.Create(Path.Combine(m_strHub, "Workflows", "Searchable Image.wfl")).Close()
        m_strSetup = Path.Combine(m_strDir, "Setup.xml")
        File.WriteAllText(m_strSetup, _
            "<ReleaseSetupData><IndexFields><Field Name='Invoice Number'/><Field Name='Vendor'/></IndexFields>" & _
            "<BatchFields><Field Name='Department'/></BatchFields><CustomProperties>" & _
            "<Property Name='PDF Page Content' Value='Searchable Image (Exact)'/><Property Name='PDF Language' Value='German'/>" & _
            "<Property Name='PDF Dictionary' Value='Medical'/><Property Name='PDF Workflow' Value='Searchable Image'/>" & _
            "<Property Name='PDF Confidence Threshold' Value='80'/><Property Name='PDF Create Thumbnails' Value='True'/>" & _
            "<Property Name='PDF Workgroup Hub' Value='" & m_strHub & "'/><Property Name='PDF Watched Folder' Value='/srv/in'/>" & _
            "</CustomProperties><Links><Link Source='Department' SourceType='BatchField' Destination='PDF Subject Header Link'/>" & _
            "</Links></ReleaseSetupData>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frm As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            frm.Dispose()
        Next
        Directory.Delete(m_strDir, True)
    End Sub

    ''' <summary>A hub folder with those dictionaries and an empty Workflows folder.</summary>
    Private Function MakeHub(ByVal strName As String, ByVal ParamArray astrDictionaries() As String) As String
        Dim strHub As String = Path.Combine(m_strDir, strName)
        Directory.CreateDirectory(Path.Combine(strHub, "Dictionaries"))
        Directory.CreateDirectory(Path.Combine(strHub, "Workflows"))
        For Each strFile As String In astrDictionaries
            File.Create(Path.Combine(strHub, "Dictionaries", strFile)).Close()
        Next
        Return strHub
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal frm As Form, ByVal strName As String) As T
        Return CType(frm.Controls.Find(strName, True)(0), T)
    End Function

    Private Shared Function Shown(ByVal frm As Form) As Form
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>A key pressed in that control as the window system sends it: WM_KEYDOWN, and WM_CHAR for a letter.</summary>
    Private Shared Sub Press(ByVal ctl As Control, ByVal key As Keys)
        For Each nMsg As Integer In If(key >= Keys.A AndAlso key <= Keys.Z, {&H100, &H102}, {&H100})
            Dim m As Message = Message.Create(ctl.Handle, nMsg, New IntPtr(key), IntPtr.Zero)
            ctl.WindowTarget.OnMessage(m)
        Next
    End Sub

    Private Function NewForm() As frmAdobeAcrobatSetup
        Dim setupData As New ReleaseSetupData(m_strSetup)
        Return New frmAdobeAcrobatSetup(setupData)
    End Function

    <Fact> Public Sub LoadShowsTheStoredSettings()
        Using frm As frmAdobeAcrobatSetup = NewForm()
            Assert.Equal("Searchable Image (Exact)", Ctl(Of ComboBox)(frm, "cmbPageContent").Text)
            Assert.Equal("German", Ctl(Of ComboBox)(frm, "cmbLanguage").Text)
            Assert.Equal("Medical", Ctl(Of ComboBox)(frm, "cmbDictionary").Text)
            Assert.Equal("Searchable Image", Ctl(Of ComboBox)(frm, "cmbWorkflow").Text)
            Assert.Equal(80D, Ctl(Of NumericUpDown)(frm, "confidenceThresholdUpDown").Value)
            Assert.True(Ctl(Of CheckBox)(frm, "chkCreateThumbnails").Checked)
            Assert.Equal("/srv/in", Ctl(Of TextBox)(frm, "txtWatchedFolder").Text)
            Dim grid As DataGridView = Ctl(Of DataGridView)(frm, "docInfoDataGridView")
            Assert.Equal("Subject", grid.Rows(1).Cells(0).FormattedValue)
            Assert.Equal("{Department}", grid.Rows(1).Cells(1).FormattedValue)
        End Using
    End Sub

    <Fact> Public Sub AnotherHubFillsItsDictionaries()
        Using frm As frmAdobeAcrobatSetup = NewForm()
            Ctl(Of TextBox)(frm, "txtWorkgroupHub").Text = MakeHub("Other", "Finance.dic")
            Dim cmb As ComboBox = Ctl(Of ComboBox)(frm, "cmbDictionary")
            Assert.Equal(New Object() {"Finance"}, cmb.Items.Cast(Of Object)().ToArray())
            ' A hub without workflows leaves the placeholder, selected.
            Assert.Equal(1, Ctl(Of ComboBox)(frm, "cmbWorkflow").Items.Count)
            Assert.Equal(0, Ctl(Of ComboBox)(frm, "cmbWorkflow").SelectedIndex)
        End Using
    End Sub

    <Fact> Public Sub BrowseChoosesTheHub()
        Dim strHub As String = MakeHub("Browsed", "Tax.dic")
        Dim strOld As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = strHub
        Try
            Using frm As frmAdobeAcrobatSetup = NewForm()
                Shown(frm)
                Dim timer As New Timer()
                timer.Interval = 500
                AddHandler timer.Tick, Sub()
                                           Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot frm AndAlso f.AcceptButton IsNot Nothing)
                                           If dlg Is Nothing Then Return
                                           timer.Stop()
                                           dlg.AcceptButton.PerformClick()
                                       End Sub
                timer.Start()
                Ctl(Of Button)(frm, "cmdBrowseHub").PerformClick()
                timer.Dispose()
                Assert.Equal(strHub, Ctl(Of TextBox)(frm, "txtWorkgroupHub").Text)
                Assert.Equal("Tax", Ctl(Of ComboBox)(frm, "cmbDictionary").Text)
            End Using
        Finally
            Environment.CurrentDirectory = strOld
        End Try
    End Sub

    <Fact> Public Sub EmptyWatchedFolderFailsAndFocusesIt()
        Using frm As frmAdobeAcrobatSetup = NewForm()
            Shown(frm)
            Ctl(Of TextBox)(frm, "txtWatchedFolder").Text = ""
            Assert.Equal(-2147220967, frm.Validate())
            Assert.False(String.IsNullOrEmpty(frm.ValidateError))
            frm.SetValidateFocus()
            Assert.True(Ctl(Of TextBox)(frm, "txtWatchedFolder").Focused)
        End Using
    End Sub

    <Fact> Public Sub MissingHubFailsAndFocusesIt()
        Using frm As frmAdobeAcrobatSetup = NewForm()
            Shown(frm)
            Ctl(Of TextBox)(frm, "txtWorkgroupHub").Text = Path.Combine(m_strDir, "NoHub")
            Assert.Equal(-2147220968, frm.Validate())
            frm.SetValidateFocus()
            Assert.True(Ctl(Of TextBox)(frm, "txtWorkgroupHub").Focused)
        End Using
    End Sub

    <Fact> Public Sub ValidSettingsPassAndLeaveNoFocus()
        Using frm As frmAdobeAcrobatSetup = NewForm()
            Assert.Equal(0, frm.Validate())
            Assert.Throws(Of InvalidOperationException)(Sub() frm.SetValidateFocus())
        End Using
    End Sub

    <Fact> Public Sub ImageOnlyChoosesItsWorkflow()
        Using frm As frmAdobeAcrobatSetup = NewForm()
            Ctl(Of ComboBox)(frm, "cmbPageContent").Text = "Image Only"
            Assert.Equal("PDF Image Only", Ctl(Of ComboBox)(frm, "cmbWorkflow").Text)
            Assert.Equal(0, frm.Validate())
        End Using
    End Sub

    <Fact> Public Sub SaveWritesTheEditsAndASecondLoadShowsThem()
        Using frm As frmAdobeAcrobatSetup = NewForm()
            Shown(frm)
            Ctl(Of ComboBox)(frm, "cmbLanguage").Text = "French"
            Ctl(Of NumericUpDown)(frm, "confidenceThresholdUpDown").Value = 60
            Ctl(Of CheckBox)(frm, "chkNumericOnly").Checked = True
            ' Choose Subject's source as the user does: the grid is entered at the Title row and edits there; one
            ' Down moves to Subject, whose list takes the focus (a click on its arrow gives it) and a letter.
            Dim grid As DataGridView = Ctl(Of DataGridView)(frm, "docInfoDataGridView")
            grid.Focus()
            Press(grid, Keys.Down)
            grid.EditingControl.Focus()
            Press(grid.EditingControl, Keys.V)
            Assert.True(grid.EndEdit())
            Dim setupData As New ReleaseSetupData(m_strSetup)
            frm.Apply(setupData, True)
            setupData.Apply()
        End Using
        Dim stored As New ReleaseSetupData(m_strSetup)
        Assert.Equal("French", stored.CustomProperties("PDF Language"))
        Assert.Null(stored.Links.Find("PDF Title Header Link"))
        Dim oLink As Galtarix.ReleaseLib.Link = stored.Links.Find("PDF Subject Header Link")
        Assert.Equal("Vendor", oLink.Source)
        Assert.Equal(LinkSourceType.IndexField, oLink.SourceType)
        Using frm As frmAdobeAcrobatSetup = NewForm()
            Assert.Equal("French", Ctl(Of ComboBox)(frm, "cmbLanguage").Text)
            Assert.Equal(60D, Ctl(Of NumericUpDown)(frm, "confidenceThresholdUpDown").Value)
            Assert.True(Ctl(Of CheckBox)(frm, "chkNumericOnly").Checked)
            Assert.Equal("Vendor", Ctl(Of DataGridView)(frm, "docInfoDataGridView").Rows(1).Cells(1).FormattedValue)
        End Using
    End Sub

    <Fact> Public Sub ApplyRaisesTheValidateErrorAndSavesNothing()
        Using frm As frmAdobeAcrobatSetup = NewForm()
            Ctl(Of TextBox)(frm, "txtWatchedFolder").Text = ""
            Dim setupData As New ReleaseSetupData(m_strSetup)
            Dim nError As Integer
            Try
                frm.Apply(setupData, True)
            Catch ex As Exception
                nError = Err.Number
            End Try
            Assert.Equal(-2147220967, nError)
            Assert.Equal("/srv/in", setupData.CustomProperties("PDF Watched Folder"))
            Assert.Null(setupData.CustomProperties("PDF Enabled"))
        End Using
    End Sub

    <Fact> Public Sub DisabledApplySavesWithoutValidating()
        Using frm As frmAdobeAcrobatSetup = NewForm()
            Ctl(Of TextBox)(frm, "txtWorkgroupHub").Text = Path.Combine(m_strDir, "NoHub")
            Dim setupData As New ReleaseSetupData(m_strSetup)
            frm.Apply(setupData, False)
            Assert.Equal("False", setupData.CustomProperties("PDF Enabled"))
            Assert.Equal(Path.Combine(m_strDir, "NoHub"), setupData.CustomProperties("PDF Workgroup Hub"))
        End Using
    End Sub

    <Fact> Public Sub RestoreDefaultsShowsTheDefaults()
        Using frm As frmAdobeAcrobatSetup = NewForm()
            frm.RestoreDefaults()
            Assert.Equal("Formatted Text and Graphics", Ctl(Of ComboBox)(frm, "cmbPageContent").Text)
            Assert.Equal("English (US)", Ctl(Of ComboBox)(frm, "cmbLanguage").Text)
            Assert.Equal(95D, Ctl(Of NumericUpDown)(frm, "confidenceThresholdUpDown").Value)
            Assert.False(Ctl(Of CheckBox)(frm, "chkCreateThumbnails").Checked)
            Assert.Equal("", Ctl(Of TextBox)(frm, "txtWorkgroupHub").Text)
            Assert.Equal("", Ctl(Of DataGridView)(frm, "docInfoDataGridView").Rows(1).Cells(1).FormattedValue)
        End Using
    End Sub

    ''' <summary>F1 reaches the form as a help request (Mono raises none for F1 itself).</summary>
    Private Class F1Form
        Inherits frmAdobeAcrobatSetup
        Public Sub New(ByVal setupData As ReleaseSetupData)
            MyBase.New(setupData)
        End Sub
        Public Function PressF1() As Boolean
            Dim e As New HelpEventArgs(Drawing.Point.Empty)
            OnHelpRequested(e)
            Return e.Handled
        End Function
    End Class

    <Fact> Public Sub HelpStartsTheViewerOnTheTopic()
        Environment.SetEnvironmentVariable("GALTARIX_SERVER_PATH", Path.Combine(m_strDir, "Server"))
        ' The help viewer that Mono starts writes down what it was started on.
        Dim strViewer As String = Path.Combine(m_strDir, "viewer.sh")
        Dim strLog As String = Path.Combine(m_strDir, "viewer.log")
        File.WriteAllText(strViewer, "#!/bin/sh" & vbLf & "echo ""$@"" > '" & strLog & "'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & strViewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", strViewer)
        Using frm As New F1Form(New ReleaseSetupData(m_strSetup))
            Assert.True(frm.PressF1())
        End Using
        For i As Integer = 1 To 50
            If File.Exists(strLog) AndAlso File.ReadAllText(strLog).Length > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(Path.Combine(m_strDir, "Server", "Help", "Capture.chm") & "::/156179", File.ReadAllText(strLog).Trim())
    End Sub
End Class
