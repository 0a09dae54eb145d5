''' <summary>
''' The program's start: the log, the processor with its messages on the console, the command line,
''' then the files.
''' </summary>
Public Module modStart

    ''' <summary>The pause between two scans of the polling folder, in milliseconds.</summary>
    Public Const ScanPause As Integer = 5000

    Public Sub Main()
        Using oProcessor As clsXMLFileProcessor = Begin(New LogTraceListener("LogTraceListener"))
            Try
                oProcessor.PreProcessCommandLine()
                Run(oProcessor)
            Catch ex As NoHardwareKeyException
                Console.WriteLine(ex.Message)
                Environment.ExitCode = 1
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Makes the log write to the listener (in place of an earlier LogTraceListener) and makes the
    ''' processor, its messages shown on the console.
    ''' </summary>
    Public Function Begin(ByVal oListener As TraceListener) As clsXMLFileProcessor
        For Each oOld As TraceListener In My.Application.Log.TraceSource.Listeners.OfType(Of LogTraceListener)().ToList()
            My.Application.Log.TraceSource.Listeners.Remove(oOld)
            oOld.Dispose()
        Next
        My.Application.Log.TraceSource.Listeners.Add(oListener)
        Dim oProcessor As New clsXMLFileProcessor
        AddHandler oProcessor.DisplayMessage, Sub(strMsg As String, ByRef bCancel As Boolean) Console.WriteLine(strMsg)
        AddHandler oProcessor.DisplayFinalMessage, Sub(strMsg As String) Console.WriteLine(strMsg)
        Return oProcessor
    End Function

    ''' <summary>
    ''' Processes the files as the command line says: once, or while polling again and again, with a
    ''' pause after a scan that asks for none, until a final message. A command line that made no
    ''' login processes nothing.
    ''' </summary>
    Public Sub Run(ByVal oProcessor As clsXMLFileProcessor)
        If Not oProcessor.LoginMade Then Exit Sub
        Dim bFinal As Boolean = False
        Dim oFinal As clsXMLFileProcessor.DisplayFinalMessageEventHandler = Sub(strMsg As String) bFinal = True
        AddHandler oProcessor.DisplayFinalMessage, oFinal
        Try
            Do While Not bFinal
                If Not oProcessor.DoProcessFiles() Then
                    If Not oProcessor.Polling Or bFinal Then Exit Do
                    Threading.Thread.Sleep(ScanPause)
                End If
            Loop
        Finally
            RemoveHandler oProcessor.DisplayFinalMessage, oFinal
        End Try
    End Sub

End Module
