Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports Galtarix.AbsDB
Imports Galtarix.SepSheet
Imports Res = Galtarix.SepSheet.My.Resources.Resources

''' <summary>
''' Drives frmMain as the program runs it, on a copy of the part's sample capture data file: the
''' form loads (login, session, batch classes), the user's choices are made on its combo boxes,
''' and pages are printed through its PrintDocument to images. Message boxes and dialogs that the
''' code shows are recorded and closed by a DialogCloser.
''' </summary>
Public Class SepSheetTests
    Implements IDisposable

    Private ReadOnly m_dataFile As String = Path.Combine(Path.GetTempPath(), "SepSheetTests-" & Guid.NewGuid().ToString("N") & ".xml")
    Private m_form As frmMain

    Private Shared ReadOnly Property SampleFile() As String
        Get
            Dim dir As String = Path.GetDirectoryName(GetType(SepSheetTests).Assembly.Location)
            Return Path.GetFullPath(Path.Combine(dir, "..", "..", "..", "..", "001_GaltarixSepSheet", "sample", "CaptureData.xml"))
        End Get
    End Property

    ''' <summary>Writes the sample data (edited by fnEdit) to the test's own data file and loads frmMain on it.</summary>
    Private Function LoadForm(Optional ByVal fnEdit As Func(Of String, String) = Nothing) As frmMain
        Dim xml As String = File.ReadAllText(SampleFile)
        If fnEdit IsNot Nothing Then xml = fnEdit(xml)
        File.WriteAllText(m_dataFile, xml)
        Environment.SetEnvironmentVariable("GALTARIX_CAPTURE_DATA", m_dataFile)
        m_form = New frmMain()
        ' The printer resolution warning is its own test; here it is taken as shown.
        SetField("m_bPrinterDPIChecked", True)
        GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_form, New Object() {EventArgs.Empty})
        Return m_form
    End Function

    Private Sub SetField(ByVal name As String, ByVal value As Object)
        GetType(frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(m_form, value)
    End Sub

    Private Function CallPrivate(ByVal name As String, ParamArray args() As Object) As Object
        Return GetType(frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(m_form, args)
    End Function

    Private Shared Function Items(ByVal cbo As ComboBox) As String()
        Return cbo.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
    End Function

    ''' <summary>Prints the current sheet to page images; captions gets the barcode caption of each page.</summary>
    Private Function Print(Optional ByVal captions As List(Of String) = Nothing) As Bitmap()
        Dim doc As PrintDocument = m_form.printDocument
        Dim record As PrintPageEventHandler = Sub(s, e) If captions IsNot Nothing Then captions.Add(m_form.barcode.Caption)
        AddHandler doc.PrintPage, record
        Try
            Dim controller As New PreviewPrintController()
            doc.PrintController = controller
            doc.Print()
            Return controller.GetPreviewPageInfo().Select(Function(p) CType(p.Image, Bitmap)).ToArray()
        Finally
            RemoveHandler doc.PrintPage, record
        End Try
    End Function

    ''' <summary>
    ''' The first four dark bars met walking in from the page's top edge at its middle (or from
    ''' its right edge, for landscape): W for a wide one, N for a narrow one.
    ''' </summary>
    Private Shared Function Bars(ByVal page As Bitmap, ByVal fromRight As Boolean) As String
        Dim count As Integer = If(fromRight, page.Width \ 3, page.Height \ 6)
        Dim runs As New List(Of Integer)
        Dim run As Integer = 0
        For i As Integer = 0 To count - 1
            Dim c As Color = If(fromRight, page.GetPixel(page.Width - 1 - i, page.Height \ 2), page.GetPixel(page.Width \ 2, i))
            If c.A > 128 AndAlso c.GetBrightness() < 0.5F Then
                run += 1
            ElseIf run > 0 Then
                runs.Add(run)
                run = 0
                If runs.Count = 4 Then Exit For
            End If
        Next
        If runs.Count = 0 Then Return ""
        Dim narrow As Integer = runs.Min()
        Return String.Concat(runs.Select(Function(r) If(r > narrow * 1.8, "W", "N")))
    End Function

    ' A batch separator sheet, portrait and landscape, with the batch separator's patch code.
    <Fact> Public Sub BatchSeparatorSheetPrintsPatchTInEitherOrientation()
        LoadForm()
        m_form.cboSeparator.SelectedIndex = 0
        Assert.Equal("Accounts Payable", m_form.cboBatch.Text)
        Assert.Equal(Res.strPatchT, m_form.cboPatch.Text)
        Dim captions As New List(Of String)
        Dim pages As Bitmap() = Print(captions)
        Assert.Single(pages)
        Assert.Equal("NWNW", Bars(pages(0), False))
        Assert.Equal({"Accounts Payable"}, captions.ToArray())

        m_form.landscapeRadioButton.Checked = True
        pages = Print()
        Assert.Equal("NWNW", Bars(pages(0), True))
        Assert.Equal("", Bars(pages(0), False))
    End Sub

    ' A document separator sheet for one form type carries both orientations of the chosen patch.
    <Fact> Public Sub DocumentSeparatorSheetForOneFormType()
        LoadForm()
        m_form.cboSeparator.SelectedIndex = 1
        Assert.Equal("Accounts Payable", m_form.cboBatch.Text)
        Assert.Equal({Res.strPatch1, Res.strPatch2}, Items(m_form.cboPatch))
        Assert.Equal({Res.strNone, Res.strPrintAllForms, "Invoice Form A", "Invoice Form B"}, Items(m_form.cboForm))
        m_form.cboPatch.SelectedIndex = 1
        m_form.cboForm.SelectedIndex = 3
        Dim captions As New List(Of String)
        Dim pages As Bitmap() = Print(captions)
        Assert.Single(pages)
        Assert.Equal("WNNW", Bars(pages(0), False))
        Assert.Equal("WNNW", Bars(pages(0), True))
        Assert.Equal({"Invoice Form B"}, captions.ToArray())
    End Sub

    ' Print all forms gives one page for each form type, in the order of cboForm.
    <Fact> Public Sub PrintAllFormsGivesOnePagePerFormType()
        LoadForm()
        m_form.cboSeparator.SelectedIndex = 1
        m_form.cboForm.SelectedIndex = 1
        ' As cmdPrint_Click sets them once its print dialog is confirmed.
        SetField("m_printing", True)
        SetField("m_nPageTotal", m_form.cboForm.Items.Count - 2)
        SetField("m_nCurrentPage", 1)
        Dim captions As New List(Of String)
        Dim pages As Bitmap() = Print(captions)
        Assert.Equal(2, pages.Length)
        Assert.All(pages, Sub(p) Assert.Equal("WWNN", Bars(p, False)))
        Assert.Equal({"Invoice Form A", "Invoice Form B"}, captions.ToArray())
    End Sub

    ' The resolution warning is shown once, and only for a printer under 600 dpi.
    <Fact> Public Sub PrinterUnder600DpiIsWarnedOnce()
        LoadForm()
        SetField("m_bPrinterDPIChecked", False)
        Dim dpi As Integer = New PrintDocument().DefaultPageSettings.PrinterResolution.X
        Using closer As New DialogCloser()
            CallPrivate("printDocument_EndPrint", m_form.printDocument, New PrintEventArgs())
            CallPrivate("printDocument_EndPrint", m_form.printDocument, New PrintEventArgs())
            Dim expected As Integer = If(dpi < 600, 1, 0)
            Assert.Equal(expected, closer.Seen.Where(Function(s) s.Contains(String.Format(Res.strWarnPrinterDpi, dpi))).Count())
        End Using
    End Sub

    ' Help, about, printer setup and exit run their dialogs and close the program.
    <Fact> Public Sub HelpAboutPrinterSetupAndExit()
        LoadForm()
        Using closer As New DialogCloser()
            m_form.ShowHelp(0)
            m_form.mnuHelpAbout_Click(Nothing, EventArgs.Empty)
            m_form.mnuPrintSetup_Click(Nothing, EventArgs.Empty)
            Assert.Equal(3, closer.Seen.Count)
            Assert.Contains("SepHelp.chm", closer.Seen(0))
            Assert.StartsWith("AboutBoxForm", closer.Seen(1))
        End Using
        m_form.Show()
        CallPrivate("mnuFileExit_Click", Nothing, EventArgs.Empty)
        Assert.True(m_form.IsDisposed OrElse Not m_form.Visible)
    End Sub

    ' Batch separator sheets leave out classes with a required or default-less batch field and
    ' unpublished ones; document separator sheets list the classes whose separation reads a patch
    ' code, through either recognizer.
    <Fact> Public Sub BatchClassListsFollowTheSheetType()
        LoadForm()
        m_form.cboSeparator.SelectedIndex = 0
        Assert.Equal({"Accounts Payable", "Correspondence"}, Items(m_form.cboBatch))
        m_form.cboSeparator.SelectedIndex = 1
        Assert.Equal({"Accounts Payable", "Purchase Orders"}, Items(m_form.cboBatch))
    End Sub

    ' The chosen class is found by the id its combo item carries; a class without form
    ' identification by separator sheet offers no form types, and its sheet has no barcode.
    <Fact> Public Sub SeparatorSheetRecognizerClassWithoutFormTypes()
        LoadForm()
        m_form.cboSeparator.SelectedIndex = 1
        m_form.cboBatch.SelectedIndex = 1
        Assert.Equal({Res.strPatch3}, Items(m_form.cboPatch))
        Assert.Equal({Res.strNone}, Items(m_form.cboForm))
        m_form.barcode.Caption = ""
        Dim pages As Bitmap() = Print()
        Assert.Equal("WNWN", Bars(pages(0), False))
        Assert.Equal("", m_form.barcode.Caption)
    End Sub

    ' Without a batch separator patch code, choosing batch sheets tells so and leaves nothing to choose.
    <Fact> Public Sub NoBatchSeparatorPatchCodeIsTold()
        LoadForm(Function(x) x.Replace(" BatchSepPatchCode=""4""", ""))
        Using closer As New DialogCloser()
            m_form.cboSeparator.SelectedIndex = 0
            Assert.Single(closer.Seen)
            Assert.Contains(Res.strNoBatchSepPatch, closer.Seen(0))
        End Using
        Assert.Empty(m_form.cboBatch.Items)
        Assert.False(m_form.cboBatch.Enabled)
        Assert.Equal(0, g_oclsAbsSession.BatchSepCode())
    End Sub

    ' The session finds a class by name and refuses an id that is not that class's.
    <Fact> Public Sub SessionRefusesAnIdThatIsNotTheNamedClass()
        LoadForm()
        Assert.Equal(22, g_oclsAbsSession.GetBatchDef(22, "Correspondence").BatchDefID)
        Assert.Throws(Of ArgumentException)(Function() g_oclsAbsSession.GetBatchDef(20, "Correspondence"))
        Assert.Throws(Of ArgumentException)(Function() g_oclsAbsSession.GetBatchDef(25, "Claims"))
    End Sub

    ' Bars are rounded to whole printer dots: 0.08 inch is 24 dots at 300 dpi.
    <Fact> Public Sub InchesToPixelsCountsDots()
        LoadForm()
        Assert.Equal(24.0F, CSng(CallPrivate("InchesToPixels", 8.0F, 300.0F)))
        Assert.Equal(8.0F, CSng(CallPrivate("PixelsToInches", 24.0F, 300.0F)))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_form IsNot Nothing AndAlso Not m_form.IsDisposed Then m_form.Dispose()
        File.Delete(m_dataFile)
    End Sub
End Class

''' <summary>
''' Records and closes every modal dialog (message boxes included) that opens while it lives: its
''' type, title and texts.
''' </summary>
Friend Class DialogCloser
    Implements IDisposable

    Private WithEvents m_timer As New Timer() With {.Interval = 100}
    Public ReadOnly Seen As New List(Of String)

    Public Sub New()
        m_timer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If f.Modal Then
                Dim texts = f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance) _
                    .Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))
                Seen.Add(f.GetType().Name & "|" & f.Text & "|" & String.Join("|", texts.Concat(f.Controls.Cast(Of Control)().Select(Function(c) c.Text))))
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_timer.Dispose()
    End Sub
End Class
