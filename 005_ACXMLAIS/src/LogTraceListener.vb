' Writes trace output to an append-only Unicode log file, which is opened lazily by the TextWriter
' property on first use. The constructor that takes a name reads the process command line. A
' logmonthly option picks a per-month file in the given folder; failing that, an l option names
' the file; failing both, the default path stays. Each line written through WriteLine is prefixed
' with the time. The first such line from an instance is preceded by a blank line and the date.
' Dispose closes the writer only if one was created.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Represents a trace listener that writes trace messages to a log file.
''' </summary>
''' <remarks></remarks>
Public Class LogTraceListener
    Inherits TraceListener

    ''' <summary>
    ''' Used when neither command-line option matches, and always by the parameterless constructor.
    ''' </summary>
    Private m_strFileName As String = "C:\ACXMLAIL.TXT"
    Private m_oTextWriter As System.IO.TextWriter
    ''' <summary>
    ''' Set once the date header has been written, so the header appears once per instance.
    ''' </summary>
    Private m_bIsWritten As Boolean = False

    ''' <summary>
    ''' Initializes the LogTraceListener with the default log file name.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes the LogTraceListener with the specified name and reads the log file name from the command line.
    ''' </summary>
    ''' <param name="strName">The name of the listener.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strName As String)
        MyBase.New(strName)
        ' Only this constructor reads the command line; the parameterless one keeps the default
        ' file name.
        ParseCommandLine(Command())
    End Sub

    ''' <summary>
    ''' Routing through WriteLine gives trace events the date header and timestamp.
    ''' </summary>
    Public Overrides Sub TraceEvent(ByVal oEventCache As TraceEventCache, ByVal strSource As String, ByVal oEventType As TraceEventType, ByVal nID As Integer, ByVal strMessage As String)
        WriteLine(strMessage)
    End Sub

    Public Overrides Sub Write(ByVal strMessage As String)
        ' Unlike WriteLine, this adds neither timestamp nor date header.
        TextWriter.Write(strMessage)
    End Sub

    Public Overrides Sub WriteLine(ByVal strMessage As String)
        WriteDateStamp()
        Dim strFormatted As String = FormatMessage(strMessage)
        TextWriter.WriteLine(strFormatted)
    End Sub

    Protected Overrides Sub Dispose(ByVal bIsDisposing As Boolean)
        If bIsDisposing Then
            If m_oTextWriter IsNot Nothing Then
                m_oTextWriter.Dispose()
            End If
        End If
        MyBase.Dispose(bIsDisposing)
    End Sub

    ''' <summary>
    ''' Gets or sets the writer of the log file, creating it on first use.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Property TextWriter() As System.IO.TextWriter
        Get
            ' Any first write can throw OpenLogFileException, because the file is only opened
            ' here.
            If m_oTextWriter Is Nothing Then
                CreateTextWriter()
            End If
            Return m_oTextWriter
        End Get
        Set(ByVal value As System.IO.TextWriter)
            m_oTextWriter = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the name of the log file.
    ''' </summary>
    ''' <remarks></remarks>
    Protected ReadOnly Property FileName() As String
        Get
            Return m_strFileName
        End Get
    End Property

    Protected Sub CreateTextWriter()
        Dim strError As String = String.Empty
        Try
            Dim oFileInfo As New FileInfo(FileName)
            If Not Directory.Exists(oFileInfo.DirectoryName) Then
                Directory.CreateDirectory(oFileInfo.DirectoryName)
            End If
            ' Append keeps entries from earlier runs, and ReadWrite sharing lets other processes
            ' open the file meanwhile.
            Dim oFileStream As New FileStream(FileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite, 4096, FileOptions.None)
            Dim oStreamWriter As New StreamWriter(oFileStream, Encoding.Unicode)
            ' Each write reaches the file immediately instead of waiting for Dispose.
            oStreamWriter.AutoFlush = True
            m_oTextWriter = oStreamWriter
        Catch oIOException As IOException
            strError = String.Format(My.Resources.str9016, FileName)
        Catch oSystemException As SystemException
            strError = String.Format(My.Resources.str9016, FileName)
        End Try
        ' Either caught failure becomes an OpenLogFileException carrying the formatted file name,
        ' without the original exception as inner exception.
        If Not strError.Equals(String.Empty) Then
            Throw New OpenLogFileException(strError)
        End If
    End Sub

    Protected Sub WriteDateStamp()
        If Not m_bIsWritten Then
            TextWriter.WriteLine()
            Dim strDate As String = DateTime.Today.ToShortDateString()
            TextWriter.WriteLine(strDate)
            m_bIsWritten = True
        End If
    End Sub

    Protected Function FormatMessage(ByVal strMessage As String) As String
        Dim strText As String
        Dim strTime As String
        ' Tab-separated messages keep only fields 1 and 3; for example
        ' "DefaultSource\tError\t0\tFailed" becomes "Error Failed". Fewer than four fields throws
        ' IndexOutOfRangeException.
        If strMessage.StartsWith("DefaultSource") Then
            Dim arrParts() As String = strMessage.Split(vbTab.Chars(0))
            strText = String.Format("{0} {1}", arrParts(1), arrParts(3))
        Else
            strText = strMessage
        End If
        strTime = DateTime.Now.ToLongTimeString()
        ' Yields "time<tab>text", with the time in the current culture's long format.
        Return String.Format("{0}" & vbTab & "{1}", strTime, strText)
    End Function

    Protected Sub ParseCommandLine(ByVal strCommandLine As String)
        Dim bLogMonthly As Boolean = ParseLogMonthly(strCommandLine)
        ' logmonthly wins; the l option is consulted only when logmonthly is absent.
        If Not bLogMonthly Then
            ParseLogFileName(strCommandLine)
        End If
    End Sub

    Protected Function ParseLogMonthly(ByVal strCommandLine As String) As Boolean
        Dim bFound As Boolean = False
        Dim strPath As String = ParseCommandLineOption(strCommandLine, "logmonthly")
        If strPath IsNot Nothing Then
            ' The yyMM format gives four digits, so the file is named like XML_2403.txt inside the
            ' given folder.
            Dim strMonth As String = DateTime.Today.ToString("yyMM")
            m_strFileName = IO.Path.Combine(strPath, String.Format("XML_{0}.txt", strMonth))
            bFound = True
        End If
        Return bFound
    End Function

    Protected Function ParseLogFileName(ByVal strCommandLine As String) As Boolean
        Dim bFound As Boolean = False
        Dim strFileName As String = ParseCommandLineOption(strCommandLine, "l")
        If strFileName IsNot Nothing Then
            m_strFileName = strFileName
            bFound = True
        End If
        Return bFound
    End Function

    Protected Function ParseCommandLineOption(ByVal strCommandLine As String, ByVal strOption As String) As String
        Dim oRegex As Regex
        Dim oMatch As Match
        Dim strPattern As String
        Dim strParameter As String = Nothing
        ' Matches / or - followed by the option and an optional colon, then either a quoted value
        ' that may contain spaces or a run of non-space characters, ignoring case. "-l C:\x"
        ' yields an empty value, because the space stops the run.
        strPattern = String.Format("[/-]{0}:?(""(?<parameter>.*?)""|(?<parameter>[^ ]*))", strOption)
        oRegex = New Regex(strPattern, RegexOptions.IgnoreCase)
        oMatch = oRegex.Match(strCommandLine)
        Dim oGroup As Group
        If oMatch.Success Then
            oGroup = oMatch.Groups("parameter")
            strParameter = oGroup.Value
            ' An option with no value falls back to this fixed path. For logmonthly it serves as
            ' the folder; for l it becomes the file name itself.
            If strParameter = String.Empty Then
                strParameter = "C:\ACXMLAIL"
            End If
        End If
        Return strParameter
    End Function

End Class
