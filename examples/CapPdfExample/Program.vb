Imports Galtarix.CapPdf
Imports Galtarix.ReleaseLib

''' <summary>
''' Plays the capture application's release setup of the PDF release step: loads the release setup from
''' the file given, shows the setup form, and when OK is pressed calls Apply (enabled) and writes the
''' setup back; when Apply fails it shows the error, focuses the control at fault and shows the form
''' again. Then prints the stored settings.
''' Usage: CapPdfExample setup.xml [seconds] [--defaults]  (with seconds: OK is pressed by itself after
''' that time, and a failed Apply ends the run after showing the focus once more; --defaults: the host
''' restores the step's defaults before the form is shown)
''' </summary>
Module Program
    Private m_nSeconds As Integer

    <STAThread()> _
    Function Main(ByVal args() As String) As Integer
        If args.Length < 1 Then
            Console.WriteLine("usage: CapPdfExample setup.xml [seconds] [--defaults]")
            Return 2
        End If
        If args.Length > 1 AndAlso IsNumeric(args(1)) Then m_nSeconds = CInt(args(1))
        Dim setupData As New ReleaseSetupData(args(0))
        Dim fSaved As Boolean
        Using frm As New frmAdobeAcrobatSetup(setupData)
            Dim fRetry As Boolean
            If Array.IndexOf(args, "--defaults") > 0 Then frm.RestoreDefaults()
            Do
                If m_nSeconds > 0 Then PressOkAfter(frm)
                If fRetry Then AddHandler frm.Shown, AddressOf FocusAtFault
                frm.ShowDialog()
                RemoveHandler frm.Shown, AddressOf FocusAtFault
                If fRetry AndAlso m_nSeconds > 0 Then Exit Do
                Try
                    frm.Apply(setupData, True)
                    fSaved = True
                Catch ex As Exception
                    Console.WriteLine("Apply failed: error {0}: {1}", Err.Number, ex.Message)
                    If m_nSeconds = 0 Then MessageBox.Show(ex.Message, "PDF Release Setup")
                    fRetry = True
                End Try
            Loop Until fSaved
        End Using
        If Not fSaved Then Return 1
        setupData.Apply()

        Dim stored As New ReleaseSetupData(args(0))
        Console.WriteLine("Stored settings:")
        For Each p As KeyValuePair(Of String, String) In stored.CustomProperties
            Console.WriteLine("  {0} = {1}", p.Key, p.Value)
        Next
        For Each l As Galtarix.ReleaseLib.Link In stored.Links
            Console.WriteLine("  link {0} <- {1} ({2})", l.Destination, l.Source, l.SourceType)
        Next
        Return 0
    End Function

    Private Sub FocusAtFault(ByVal sender As Object, ByVal e As EventArgs)
        Dim frm As frmAdobeAcrobatSetup = CType(sender, frmAdobeAcrobatSetup)
        frm.SetValidateFocus()
        Console.WriteLine("Focus: {0}", If(frm.ActiveControl Is Nothing, "(none)", frm.ActiveControl.Name))
    End Sub

    Private Sub PressOkAfter(ByVal frm As Form)
        Dim timer As New Timer()
        timer.Interval = m_nSeconds * 1000
        AddHandler timer.Tick, Sub()
                                   timer.Dispose()
                                   frm.DialogResult = DialogResult.OK
                               End Sub
        timer.Start()
    End Sub
End Module
