Imports ACXMLAIS

''' <summary>
''' Runs the server's jobs behind the licence check, as the README tells: a copy of the sample (capture
''' data and XML input) in a folder of its own, the processor made as Sub Main makes it (modStart.Begin)
''' with the given command line, PreProcessCommandLine refused at the hardware key, then Sub Main's
''' loop (modStart.Run) or single scans (DoProcessFiles).
''' </summary>
Friend NotInheritable Class Job
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "acxmlais-" & Guid.NewGuid().ToString("N"))
    Public Processor As clsXMLFileProcessor
    Public ReadOnly Messages As New List(Of String)

    Public Sub New(Optional ByVal strScanProcessInterval As String = "0")
        Dim strSample As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample")
        For Each strFile As String In Directory.GetFiles(strSample, "*", SearchOption.AllDirectories)
            Dim strTarget As String = Path.Combine(Folder, strFile.Substring(strSample.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(strTarget))
            File.Copy(strFile, strTarget)
        Next
        Environment.SetEnvironmentVariable("GALTARIX_CAPTURE_DATA", P("CaptureData.xml"))
        File.WriteAllText(P("CaptureData.xml"), File.ReadAllText(P("CaptureData.xml")).Replace("<ScanProcessInterval>0<", "<ScanProcessInterval>" & strScanProcessInterval & "<"))
    End Sub

    ''' <summary>A path in the job's folder; $ in a command line stands for the folder.</summary>
    Public Function P(ByVal strName As String) As String
        Return Path.Combine(Folder, strName)
    End Function

    ''' <summary>
    ''' Makes the processor and lets the licence check refuse it (a command line that makes no login passes
    ''' it); the log goes to log.txt unless the command line says.
    ''' </summary>
    Public Function Start(ByVal strCommand As String, Optional ByVal bLogin As Boolean = True) As clsXMLFileProcessor
        strCommand = strCommand.Replace("$", Folder)
        If Not strCommand.Contains("/l") Then strCommand &= " /l:" & P("log.txt")
        Processor = modStart.Begin(New Log(strCommand))
        AddHandler Processor.DisplayMessage, Sub(s As String, ByRef c As Boolean) Messages.Add(s)
        AddHandler Processor.DisplayFinalMessage, Sub(s As String) Messages.Add(s)
        Processor.Command = strCommand
        If bLogin Then
            Assert.Throws(Of NoHardwareKeyException)(Sub() Processor.PreProcessCommandLine())
        Else
            Processor.PreProcessCommandLine()
        End If
        Return Processor
    End Function

    ''' <summary>Sub Main's part after the licence check.</summary>
    Public Sub Run(ByVal strCommand As String)
        modStart.Run(Start(strCommand))
    End Sub

    Public Function Xml(ByVal strName As String) As XmlDocument
        Dim oDocument As New XmlDocument
        oDocument.Load(P(strName))
        Return oDocument
    End Function

    ''' <summary>The named batch in the capture data, Nothing when it is not there.</summary>
    Public Function Batch(ByVal strName As String) As XmlElement
        Return CType(Xml("CaptureData.xml").SelectSingleNode("//Batches/Batch[@Name='" & strName & "']"), XmlElement)
    End Function

    Public Function LogText() As String
        Return If(File.Exists(P("log.txt")), File.ReadAllText(P("log.txt")), "")
    End Function

    ''' <summary>Writes an import file with one batch of the sample's class; the parts go inside the Batch element.</summary>
    Public Sub Write(ByVal strName As String, ByVal strBatchAttributes As String, ByVal strInside As String, Optional ByVal strSessionAttributes As String = "UserID=""admin"" Password=""secret""")
        Directory.CreateDirectory(Path.GetDirectoryName(P(strName)))
        File.WriteAllText(P(strName), "<ImportSession " & strSessionAttributes & "><Batches><Batch BatchClassName=""Invoices"" " & strBatchAttributes & ">" &
            "<BatchFields><BatchField Name=""Region"" Value=""South""/></BatchFields>" & strInside & "</Batch></Batches></ImportSession>")
    End Sub

    ''' <summary>A blank TIFF of that many 8x8 pages.</summary>
    Public Shared Function Tiff(ByVal nPages As Integer) As Byte()
        Dim oStream As New MemoryStream
        Dim w As New BinaryWriter(oStream)
        w.Write(New Byte() {73, 73, 42, 0})
        w.Write(8)
        For nPage As Integer = 1 To nPages
            Dim nStart As Integer = CInt(oStream.Position)
            Dim nData As Integer = nStart + 2 + 12 * 8 + 4
            w.Write(CShort(8))
            Dim nEntries(,) As Integer = {{256, 3, 8}, {257, 3, 8}, {258, 3, 1}, {259, 3, 1}, {262, 3, 0}, {273, 4, nData}, {278, 3, 8}, {279, 4, 8}}
            For i As Integer = 0 To 7
                w.Write(CShort(nEntries(i, 0))) : w.Write(CShort(nEntries(i, 1))) : w.Write(1) : w.Write(nEntries(i, 2))
            Next
            w.Write(If(nPage < nPages, nData + 8, 0))
            w.Write(New Byte(7) {})
        Next
        Return oStream.ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Processor IsNot Nothing Then Processor.Dispose()
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>The program's LogTraceListener, given the command line of the job.</summary>
    Private Class Log
        Inherits LogTraceListener

        Public Sub New(ByVal strCommand As String)
            ParseCommandLine(strCommand)
        End Sub
    End Class
End Class
