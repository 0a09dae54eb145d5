' Reads import XML files, logs in to an import session for each one, hands every batch it
' describes to the batch, folder, document, page, table and index-field handlers, and then writes
' the resulting error information back into the same XML file. PreProcessCommandLine must run
' first, because it sets the option fields and creates the login object that DoProcessFiles and
' FileProcess rely on. DoProcessFiles picks the file to process: either the one named on the
' command line or each file found by polling a directory or a control directory. FileProcess holds
' each file open through a native handle for the whole run, copies its bytes through a temp file
' to load and save it, and afterwards moves or deletes the file and its control file. Errors are
' funnelled through ErrorProcess, which sets the per-file error flag and records the message; a
' timer only sets a flag that makes the next pass release and recreate the login object.
Option Strict On
Option Explicit On

Imports Microsoft.Win32.SafeHandles
Imports Galtarix.AscentCaptureModule
Imports System.Runtime.InteropServices
Imports Galtarix.ACConfiguration
Imports Galtarix.ACXmlUtl
Imports System.Timers

Partial Public Class clsXMLFileProcessor
    Implements IDisposable

    ''' <summary>
    ''' Starts as .\AutoImp.xml, is replaced by the /i value, and in polling mode is overwritten
    ''' with each polled file name in turn before FileProcess runs.
    ''' </summary>
    Private m_strXMLFileName As String                  'XML File Name
    ''' <summary>
    ''' Set by /i and cleared after the first DoProcessFiles pass, so an explicitly named file is
    ''' processed exactly once even when polling is also on.
    ''' </summary>
    Private m_bExplicitFileName As Boolean              'Explicit XML file name given
    ''' <summary>
    ''' Defaults to AIERRPG.TIF in the application's directory.
    ''' </summary>
    Private m_strErrorPageFileName As String            'Name of the error page to insert when missing source image.
    ''' <summary>
    ''' Defaults from /u and /p, used by SetFileOverrides only when the XML file supplies no user ID
    ''' or password of its own; checked once by DoProcessFiles when either is non-empty.
    ''' </summary>
    Private m_strDefUserID As String                    'default user ID
    Private m_strDefPassword As String                  'default password
    ''' <summary>
    ''' Cleared by /n; SetFileOverrides uses it only when the XML file does not set its own
    ''' delete-on-error value.
    ''' </summary>
    Private m_bDefDeleteBatchOnError As Boolean = True
    ''' <summary>
    ''' Cleared by /noboost and copied onto every login object that InitLogin creates.
    ''' </summary>
    Private m_bActivateSecurityBoost As Boolean = True

    ''' <summary>
    ''' Per-file credentials chosen by SetFileOverrides before each login in FileProcess.
    ''' </summary>
    Private m_strUserID As String                       'current user ID
    Private m_strPassword As String                     'Current password
    ''' <summary>
    ''' When True, element errors are raised and abort the current work (ElementErrorProcess,
    ''' PagesProcess, ExpectedBatchTotalsProcess); when False they are recorded and processing
    ''' continues with the next element.
    ''' </summary>
    Private m_bDeleteBatchOnError As Boolean            'true to delete batch if error

    ''' <summary>
    ''' True when /gui, /poll or /polldir is present; without any of them DoProcessFiles processes
    ''' only m_strXMLFileName.
    ''' </summary>
    Private m_bPoll As Boolean                          'flag for polling
    ''' <summary>
    ''' Overridden by a non-empty /polldir value; created on demand by GetPollingFiles.
    ''' </summary>
    Private m_strPollDir As String = "C:\ACXMLAID"      'Direcory to poll
    ''' <summary>
    ''' Set by /controldir; polling then lists the control directory and maps each control file to
    ''' an XML file of the same base name in the poll directory.
    ''' </summary>
    Private m_bControlDir As Boolean              'Is control directory selected for polling or input file
    Private m_strControlDir As String               'Location of the control directory
    ''' <summary>
    ''' /delsuccess takes precedence over /movesuccess: after a successful file, the XML and the
    ''' cached source files are deleted and nothing is moved.
    ''' </summary>
    Private m_bDelSuccess As Boolean                    'flag to delete successful file
    Private m_bMoveSuccess As Boolean                      'move files that were successfully processed
    Private m_strMoveSuccessDir As String          'Directory to move successful files to

    ''' <summary>
    ''' Set by /moveerror; a file that raised any error is moved to m_strMoveErrorDir, which
    ''' DoProcessFiles creates if missing.
    ''' </summary>
    Private m_bMoveError As Boolean                     'flag to move error file
    Private m_strMoveErrorDir As String            'Directory to move error file

    ''' <summary>
    ''' Set on the first DoProcessFiles call so the default credentials are tried only once per
    ''' object.
    ''' </summary>
    Private m_bCheckedUserPassword As Boolean           'False if user and password need are needed to be checked
    ''' <summary>
    ''' Created empty by GetTempFileName in the constructor and reused for every file by
    ''' ReadFromFile and WriteToFile.
    ''' </summary>
    Private m_strTempFile As String                     'Name of temporary file between physical location and a byte buffer.Otherwise can not read a file opened for writing but not closed.

    ''' <summary>
    ''' Progress events from the cache are forwarded by the handlers below; its list of processed
    ''' files is deleted along with the XML under /delsuccess.
    ''' </summary>
    Private WithEvents m_oFileCache As clsFileCache
    Private m_strLastError As String                     'Last error string
    Private m_lDocumentCounter As Integer                'Document counter
    ''' <summary>
    ''' Passed ByRef to every event, so any handler can set it; also set by FireDisplayFinalMessage
    ''' and by read or login failures, and reset at the start of each file.
    ''' </summary>
    Private m_bCancel As Boolean                         'Cancel flag
    ''' <summary>
    ''' Reset at the top of DoProcessFiles and combined into its polling return value.
    ''' </summary>
    Private m_bClosedABatch As Boolean
    ''' <summary>
    ''' Set by ErrorProcess and ErrorThrow; after the file is processed it sends the XML to the
    ''' error directory instead of the success handling.
    ''' </summary>
    Private m_bFileError As Boolean                      'Flag to indicate error within a file
    ''' <summary>
    ''' Ensures the polling-started entry is logged only once per object; later passes log only at
    ''' verbose level.
    ''' </summary>
    Private m_bLogStartPolling As Boolean                'Used to avoid too many logs when polling
    ''' <summary>
    ''' The success move or delete happens only when this is True and no file error occurred.
    ''' </summary>
    Private m_bBatchProcessed As Boolean                 'Flacto indicate that at least one batch was processed

    ''' <summary>
    ''' TableRowProcess sets this to True before handing each row field to IndexFieldProcess.
    ''' </summary>
    Private m_bIgnoreLegacyFormat As Boolean             'TableRowProcess indicates how IndexFieldProcess should process the format of the xml. But TableRowProcess
    'can call IndexFieldProcess. IndexFieldsProcess will need to know that it is not called by TableRowProcess
    'to process legacy format properly

    'AC session objects
    Private m_oImportLogin As ImportLogin
    Private m_oDefaultFormType As FormType
    Private m_oDefaultFolderClass As FolderClass

    Private m_oPage As Page
    Private m_oApp As Application
    Private m_oBatch As Batch 'AddRef'd & must be release when done with it
    Private m_oDocument As Document 'AddRef'd & must be release when done with it

    'XML object model
    Private m_oImportSessionElement As clsImportSessionElement
    Private m_oBatchElement As clsBatchElement

    ''' <summary>
    ''' Win32 values for the kernel32 file calls declared below.
    ''' </summary>
    Private Const INVALID_HANDLE_VALUE As Short = -1
    Private Const FILE_FLAG_SEQUENTIAL_SCAN As Integer = &H8000000
    Private Const GENERIC_READ As Integer = &H80000000
    Private Const GENERIC_WRITE As Integer = &H40000000
    Private Const FILE_SHARE_READ As Short = &H1
    Private Const FILE_SHARE_WRITE As Short = &H2
    Private Const FILE_ATTRIBUTE_READONLY As Short = &H1
    Private Const FILE_BEGIN As Short = 0
    Private Const CREATE_ALWAYS As Short = 2
    Private Const OPEN_EXISTING As Short = 3
    Private Const OPEN_ALWAYS As Short = 4

    ''' <summary>
    ''' Login is tried at most 6 times with a 300 ms sleep after each failure, so the retries add up
    ''' to about 1.8 s of waiting before RetryLogin rethrows.
    ''' </summary>
    Private Const NUM_RETRIES_LOGIN As Short = 6
    Private Const DELAY_LOGIN_TIME As Short = 300

    ''' <summary>
    ''' The handles come back as SafeFileHandle, so Dispose closes them; SetLastError lets
    ''' Err.LastDllError supply the Win32 message when a call fails.
    ''' </summary>
    <DllImport("kernel32", EntryPoint:="CreateFile", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function CreateFile(lpFileName As String, dwDesiredAccess As Integer, dwShareMode As Integer, lpSecurityAttributes As Integer, dwCreationDisposition As Integer, dwFlagsAndAttributes As Integer, hTemplateFile As Integer) As SafeFileHandle
    End Function
    <DllImport("kernel32", EntryPoint:="WriteFile", SetLastError:=True)>
    Private Shared Function WriteFile(hFile As SafeFileHandle, lpBuffer As Byte(), nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, lpOverlapped As Integer) As Boolean
    End Function
    <DllImport("kernel32", EntryPoint:="SetFilePointer", SetLastError:=True)>
    Private Shared Function SetFilePointer(hFile As SafeFileHandle, lDistanceToMove As Integer, lpDistanceToMoveHigh As IntPtr, dwMoveMethod As Integer) As Long
    End Function
    <DllImport("kernel32", EntryPoint:="GetFileAttributes", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function GetFileAttributes(lpFileName As String) As Integer
    End Function
    ''' <summary>
    ''' SizeParamIndex 2 tells the marshaller to size the buffer from nNumberOfBytesToRead.
    ''' </summary>
    <DllImport("kernel32", EntryPoint:="ReadFile", SetLastError:=True)>
    Private Shared Function ReadFile(hFile As SafeFileHandle, <MarshalAs(UnmanagedType.LPArray, ArraySubType:=UnmanagedType.I1, SizeParamIndex:=2)> lpBuffer As Byte(), nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, lpOverlapped As Integer) As Boolean
    End Function
    <DllImport("kernel32", EntryPoint:="SetEndOfFile", SetLastError:=True)>
    Private Shared Function SetEndOfFile(hFile As SafeFileHandle) As Boolean
    End Function

    ''' <summary>
    ''' Sets defaults that PreProcessCommandLine may override, creates the temp file used to copy
    ''' XML bytes, and arms the restart timer from configuration.
    ''' </summary>
    Public Sub New()
        m_strXMLFileName = ".\AutoImp.xml"
        m_strDefUserID = ""
        m_strDefPassword = ""
        m_strControlDir = "C:\ACXMLAIC"
        m_strMoveSuccessDir = "C:\ACXMLAI\SUCCESS"
        m_strMoveErrorDir = "C:\ACXMLAI\ERRORS"
        m_bLogStartPolling = True
        m_strErrorPageFileName = IO.Path.Combine(My.Application.Info.DirectoryPath, "AIERRPG.TIF")    'default error page in assembly directory
        m_oFileCache = New clsFileCache
        m_strTempFile = IO.Path.GetTempFileName
        ReadACConfigScanProcessInterval()
    End Sub

    ''' <summary>
    ''' Reads ScanProcessInterval (in minutes) from the configuration XML and enables the restart
    ''' timer only for values from 10 to 180; for example, 30 gives 30 * 60000 = 1,800,000 ms.
    ''' </summary>
    Private Sub ReadACConfigScanProcessInterval()
        Dim oACConfig As New ACConfig
        Dim oConfig As DataElement
        Dim oElement As DataElement
        Dim strXmlString As String
        Dim intervalStr As String


        oACConfig.Initialize(String.Empty, String.Empty)

        strXmlString = oACConfig.Read()
        oConfig = New DataElement()
        oConfig.XmlString = strXmlString

        oElement = oConfig.FindChildElementByName("ScanProcessInterval")

        intervalStr = String.Empty
        If Not oElement.IsNull Then
            intervalStr = oElement.GetText(String.Empty)
        End If

        ' The timer is turned off first, so a missing, non-numeric (TryParse leaves 0) or
        ' out-of-range value leaves it disabled.
        oTimer.Enabled = False
        Integer.TryParse(intervalStr, lRestartScanProcessInterval)
        If lRestartScanProcessInterval >= 10 And lRestartScanProcessInterval <= 180 Then
            oTimer.Interval = lRestartScanProcessInterval * 60000

            oTimer.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Creates a fresh login object, gives it the license instance ID and the security-boost
    ''' setting; LicInstanceID must already be set, since its value is passed here.
    ''' </summary>
    Private Sub InitLogin(Optional bWithDelay As Boolean = True)
        If bWithDelay Then
            Try
                Dim oACConfig As New ACConfig
                oACConfig.Initialize(String.Empty, String.Empty)
                Dim xmlString As String = oACConfig.Read()
            Catch ex As Exception
            End Try
        End If

        m_oImportLogin = New ImportLogin

        Try
            m_oImportLogin.SetLicInstanceID(Me.LicInstanceID)
        Catch ex As COMException
            ' This COM error code is turned into NoHardwareKeyException; any other COM error
            ' propagates unchanged.
            If ex.ErrorCode = CType(&H800A0019, Integer) Then
                Throw New NoHardwareKeyException(ex.Message, ex)
            Else
                Throw
            End If

        End Try

        m_oImportLogin.EnableSecurityBoost = m_bActivateSecurityBoost
    End Sub
    ''' <summary>
    ''' The ByRef bCancel argument of these events lets a handler stop the current processing by
    ''' setting it to True.
    ''' </summary>
    Public Event DisplayMessage(ByVal strMsg As String, ByRef bCancel As Boolean)
    Public Event DisplayFinalMessage(ByVal strMsg As String)
    Public Event CachingFile(ByVal lCurrent As Integer, ByVal lMax As Integer, ByRef bCancel As Boolean)
    Public Event ProcessingFile(ByVal lCurrent As Integer, ByVal lMax As Integer, ByRef bCancel As Boolean)
    Public Event ProcessingBatch(ByVal strBatchName As String, ByVal strBatchClassName As String, ByRef bCancel As Boolean)

    ''' <summary>
    ''' Each Fire method passes m_bCancel by reference, so a cancel set by the handler is seen by
    ''' the processing loops that check it.
    ''' </summary>
    Friend Sub FireDisplayMessage(ByVal strMsg As String)
        RaiseEvent DisplayMessage(strMsg, m_bCancel)
    End Sub
    ''' <summary>
    ''' Setting cancel after the final message stops the running loops and makes FileProcess skip
    ''' the move, delete and control-file steps.
    ''' </summary>
    Friend Sub FireDisplayFinalMessage(ByVal strMsg As String)
        RaiseEvent DisplayFinalMessage(strMsg)
        m_bCancel = True
    End Sub
    Friend Sub FireCachingFile(ByVal lCurrent As Integer, ByVal lMax As Integer)
        RaiseEvent CachingFile(lCurrent, lMax, m_bCancel)
    End Sub
    Friend Sub FireProcessingFile(ByVal lCurrent As Integer, ByVal lMax As Integer)
        RaiseEvent ProcessingFile(lCurrent, lMax, m_bCancel)
    End Sub
    Friend Sub FireProcessingBatch(ByVal strBatchName As String, ByVal strBatchClassName As String)
        RaiseEvent ProcessingBatch(strBatchName, strBatchClassName, m_bCancel)
    End Sub
    ''' <summary>
    ''' Copies the shared cancel flag back into the cache's own ByRef argument so a cancel from the
    ''' UI also stops caching.
    ''' </summary>
    Private Sub m_oFileCache_CachingFiles(ByVal lCurrent As Integer, ByVal lMax As Integer, ByRef bCancel As Boolean) Handles m_oFileCache.CachingFiles
        FireCachingFile(lCurrent, lMax)
        If (m_bCancel) Then
            bCancel = True
        End If
    End Sub
    Private Sub m_oFileCache_ProcessingFiles(ByVal lCurrent As Integer, ByVal lMax As Integer) Handles m_oFileCache.ProcessingFiles
        FireProcessingFile(lCurrent, lMax)
    End Sub

    Private m_lLicInstanceID As Integer

    Public Property LicInstanceID As Integer
        Get
            Return m_lLicInstanceID
        End Get
        Set(value As Integer)
            m_lLicInstanceID = value
        End Set
    End Property


    ''' <summary>
    ''' Parses switches that start with / or - (case-insensitive); quoted values may contain spaces,
    ''' unquoted ones end at the first space. For example, -polldir:"C:\In Files" turns polling on
    ''' and sets m_strPollDir to C:\In Files.
    ''' </summary>
    Public Sub PreProcessCommandLine()
        m_bActivateSecurityBoost = Not Text.RegularExpressions.Regex.IsMatch(Command, "[/-]noboost\b", Text.RegularExpressions.RegexOptions.IgnoreCase)
        m_bDefDeleteBatchOnError = Not Text.RegularExpressions.Regex.IsMatch(Command, "[/-]n\b", Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' /gui or /poll alone turns polling on with the default or /polldir directory.
        m_bPoll = Text.RegularExpressions.Regex.IsMatch(Command, "[/-](gui\b|poll\b|polldir\b)", Text.RegularExpressions.RegexOptions.IgnoreCase)

        Dim mStart As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Command, "[/-]polldir:(""(?<dir>.*?)""|(?<dir>[^ ]*))", Text.RegularExpressions.RegexOptions.IgnoreCase)
        If mStart.Success And Not String.IsNullOrEmpty(mStart.Groups.Item("dir").Value) Then
            m_strPollDir = mStart.Groups.Item("dir").Value
        End If

        'get the file name if given
        mStart = Text.RegularExpressions.Regex.Match(Command, "[/-]i:?(""(?<file>.*?)""|(?<file>[^ ]*))", Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' A bare /i still marks the file as explicit but keeps the default or previous file name.
        If mStart.Success Then
            m_bExplicitFileName = True 'file name given on command line
            If Not String.IsNullOrEmpty(mStart.Groups.Item("file").Value) Then
                m_strXMLFileName = mStart.Groups.Item("file").Value
            End If
        End If


        'default user ID
        mStart = Text.RegularExpressions.Regex.Match(Command, "[/-]u:(""(?<user>.*?)""|(?<user>[^ ]*))", Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' /u and /p need a colon; an empty value such as /u: sets an empty default.
        If mStart.Success Then
            m_strDefUserID = mStart.Groups.Item("user").Value
        End If

        'default user password
        mStart = Text.RegularExpressions.Regex.Match(Command, "[/-]p:(""(?<password>.*?)""|(?<password>[^ ]*))", Text.RegularExpressions.RegexOptions.IgnoreCase)
        If mStart.Success Then
            m_strDefPassword = mStart.Groups.Item("password").Value
        End If

        'get the control path name if given
        mStart = Text.RegularExpressions.Regex.Match(Command, "[/-]controldir:?(""(?<dir>.*?)""|(?<dir>[^ ]*))", Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' A bare /controldir turns control-directory mode on with the default directory.
        If mStart.Success Then
            m_bControlDir = True
            If Not String.IsNullOrEmpty(mStart.Groups.Item("dir").Value) Then
                m_strControlDir = mStart.Groups.Item("dir").Value
            End If
        End If

        'flag to delete successful file
        m_bDelSuccess = Text.RegularExpressions.Regex.IsMatch(Command, "[/-]delsuccess\b", Text.RegularExpressions.RegexOptions.IgnoreCase)

        mStart = Text.RegularExpressions.Regex.Match(Command, "[/-]movesuccess:?(""(?<dir>.*?)""|(?<dir>[^ ]*))", Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' As with /controldir, the colon and value are optional; a bare switch uses the default
        ' directory.
        If mStart.Success Then
            m_bMoveSuccess = True
            If Not String.IsNullOrEmpty(mStart.Groups.Item("dir").Value) Then
                m_strMoveSuccessDir = mStart.Groups.Item("dir").Value
            End If
        End If

        'location to move errors
        mStart = Text.RegularExpressions.Regex.Match(Command, "[/-]moveerror:?(""(?<dir>.*?)""|(?<dir>[^ ]*))", Text.RegularExpressions.RegexOptions.IgnoreCase)
        If mStart.Success Then
            m_bMoveError = True
            If Not String.IsNullOrEmpty(mStart.Groups.Item("dir").Value) Then
                m_strMoveErrorDir = mStart.Groups.Item("dir").Value
            End If
        End If

        'ignore other options which actualy ru autimp.exe
        If Not (Text.RegularExpressions.Regex.IsMatch(Command, "[/-]install\b", Text.RegularExpressions.RegexOptions.IgnoreCase) Or _
        Text.RegularExpressions.Regex.IsMatch(Command, "[/-]uninstall\b", Text.RegularExpressions.RegexOptions.IgnoreCase) Or _
        Text.RegularExpressions.Regex.IsMatch(Command, "[/-]modify\b", Text.RegularExpressions.RegexOptions.IgnoreCase) Or _
        Text.RegularExpressions.Regex.IsMatch(Command, "[/-]stop\b", Text.RegularExpressions.RegexOptions.IgnoreCase)) Then
            ' Only reached when none of the service switches above is present; otherwise
            ' m_oImportLogin stays Nothing.
            InitLogin()
        End If

    End Sub
    ''' <summary>
    ''' Runs when the timer has fired since the last check: releases the application and login
    ''' objects, builds a new login without the delay, and clears the flag.
    ''' </summary>
    Private Sub CheckForRestartScanProcessCondition()
        Try
            If Me.bNeedsRestartScanProcess Then
                Utility.FinalReleaseComObject(m_oApp)
                Utility.FinalReleaseComObject(m_oImportLogin)
                InitLogin(False)
                bNeedsRestartScanProcess = False
            End If
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Returns m_bPoll after a single explicit or non-polling run, False on setup or login-check
    ''' failures, and in polling mode the value computed after the last polled file (False when no
    ''' files were found).
    ''' </summary>
    Public Function DoProcessFiles() As Boolean
        m_bClosedABatch = False

        CheckForRestartScanProcessCondition()


        Try

            ' login once to check the username and password
            If Not m_bCheckedUserPassword Then
                m_bCheckedUserPassword = True
                ' The application object returned by this trial login is released immediately;
                ' only whether login succeeds matters here.
                If m_strDefUserID <> "" Or m_strDefPassword <> "" Then
                    Try
                        Dim nRetry As Integer = 0

                        ' Each failure sleeps and lets RetryLogin rebuild the login object if
                        ' needed; on the sixth failure RetryLogin rethrows into the handler below.
                        Do
                            Try
                                nRetry += 1
                                Utility.FinalReleaseComObject(m_oImportLogin.Login(m_strDefUserID, m_strDefPassword))
                                Exit Do
                            Catch ex As COMException
                                Threading.Thread.Sleep(DELAY_LOGIN_TIME)
                                RetryLogin(ex, nRetry)
                            End Try
                        Loop

                    Catch oComException As COMException
                        ' Only the low 16 bits of the HRESULT are compared; codes 2121 and 2122
                        ' end the pass with a final message, and any other code propagates.
                        Dim lErrorCode As Long = oComException.ErrorCode And &HFFFF
                        If lErrorCode = 2121 Then
                            Dim strErrMsg As String = String.Format(String.Format(My.Resources.strNoUser, m_strDefUserID))
                            ProcessErrorWithMessage(strErrMsg, DorvolinAIErr.DorvolinAIErrNoUser)
                            Return False
                        ElseIf lErrorCode = 2122 Then
                            Dim strErrMsg As String = String.Format(My.Resources.strUserNotPrivileged, m_strDefUserID, oComException.Message)
                            ProcessErrorWithMessage(strErrMsg, DorvolinAIErr.DorvolinAIErrNotPrivileged)
                            Return False
                        Else
                            Throw
                        End If
                    End Try

                End If
            End If

            ' The target directories are created before any file is handled, so a later move
            ' cannot fail for a missing directory; a creation failure ends the pass with False.
            If m_bMoveSuccess And IO.Directory.Exists(m_strMoveSuccessDir) = False Then
                If Not ProcessCreateDirectory(DorvolinAIErr.DorvolinAIErrCreateSuccessDir, m_strMoveSuccessDir) Then
                    Return False
                End If
            End If

            If m_bMoveError And IO.Directory.Exists(m_strMoveErrorDir) = False Then
                If Not ProcessCreateDirectory(DorvolinAIErr.DorvolinAIErrCreateErrorDir, m_strMoveErrorDir) Then
                    Return False
                End If
            End If

            ' m_bExplicitFileName is cleared first, so the next call in polling mode goes to the
            ' polling branch.
            If (m_bExplicitFileName Or Not m_bPoll) Then
                m_bExplicitFileName = False
                Try
                    FileProcess()
                Catch oFileOpenException As FileOpenException
                    ErrorProcess(DorvolinAIErr.DorvolinAIErrXMLFile, oFileOpenException.Message)
                    Return False
                End Try
                Return m_bPoll
            Else 'Polling
                Dim strPollingDir As String = m_strPollDir
                ' The control directory is the one shown in the log entries when it is in use.
                If m_bControlDir Then
                    strPollingDir = m_strControlDir
                End If
                If m_bLogStartPolling Then
                    My.Application.Log.WriteEntry(String.Format(My.Resources.strPollingStarted, strPollingDir))
                    m_bLogStartPolling = False
                End If
                My.Application.Log.WriteEntry(String.Format(My.Resources.strPolling, strPollingDir), TraceEventType.Verbose)
                Dim oFileNames As List(Of String)

                ' A listing failure ends the pass with a final message, which also sets the cancel
                ' flag.
                Try
                    oFileNames = GetPollingFiles()
                Catch oIOException As IO.IOException
                    FireDisplayFinalMessage(oIOException.Message)
                    Return False
                Catch oException As SystemException
                    FireDisplayFinalMessage(oException.Message)
                    Return False
                End Try
                For Each strFileName As String In oFileNames
                    m_strXMLFileName = strFileName
                    Try
                        FileProcess()
                    Catch oFileOpenException As FileOpenException
                        ErrorProcess(DorvolinAIErr.DorvolinAIErrXMLFile, oFileOpenException.Message)
                    End Try
                    ' Because m_bClosedABatch is reset only at the top of this method, the result
                    ' is True once any file in this pass closed a batch and one of control-dir,
                    ' move-success or delete-success is on.
                    DoProcessFiles = (m_bClosedABatch And (m_bControlDir Or m_bMoveSuccess Or m_bDelSuccess))
                    If m_bCancel Then Exit For
                Next strFileName


            End If 'Polling
        Catch OpenLogFileException As OpenLogFileException
            ' Log-file failures anywhere in the pass are recorded, shown as the final message, and
            ' end the pass with False.
            ErrorProcess(DorvolinAIErr.DorvolinAIErrLogFile, OpenLogFileException.Message)
            FireDisplayFinalMessage(OpenLogFileException.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Creates a directory and on failure reports it both to the error log and as the final
    ''' message; the message resource key is "str" followed by lErrorCode plus g_lErrorBase.
    ''' </summary>
    Private Function ProcessCreateDirectory(ByVal lErrorCode As DorvolinAIErr, ByVal strParameter As String) As Boolean

        Try
            IO.Directory.CreateDirectory(strParameter)
        Catch ex As Exception
            Dim strError As String
            Dim strErrMsg As String
            strError = String.Format(My.Resources.ResourceManager.GetString("str" & (lErrorCode + g_lErrorBase)), strParameter)
            strErrMsg = My.Resources.ResourceManager.GetString("strErrorCodeFormat")
            strErrMsg = String.Format(strErrMsg, CLng(lErrorCode), strError)

            ErrorProcess(lErrorCode, strErrMsg)

            FireDisplayFinalMessage(strError)

            Return False
        End Try
        Return True


    End Function
    ''' <summary>
    ''' Creates the poll directory (and control directory when used) if missing, rethrowing after
    ''' logging any creation error, then lists the files to process.
    ''' </summary>
    Private Function GetPollingFiles() As List(Of String)

        Dim oFileNames As New List(Of String), str As String


        If Not IO.Directory.Exists(m_strPollDir) Then
            Try
                IO.Directory.CreateDirectory(m_strPollDir)
            Catch ex As IO.IOException
                ErrorProcess(DorvolinAIErr.DorvolinAIErrCreatePollingDir, ex.Message)
                Throw
            Catch ex As SystemException
                ErrorProcess(DorvolinAIErr.DorvolinAIErrCreatePollingDir, ex.Message)
                Throw
            End Try
        End If
        If m_bControlDir Then
            If Not IO.Directory.Exists(m_strControlDir) Then
                Try
                    IO.Directory.CreateDirectory(m_strControlDir)
                Catch ex As IO.IOException
                    ErrorProcess(DorvolinAIErr.DorvolinAIErrCreateControlDir, ex.Message)
                    Throw
                Catch ex As SystemException
                    ErrorProcess(DorvolinAIErr.DorvolinAIErrCreateControlDir, ex.Message)
                    Throw
                End Try
            End If
            ' Each control file of any extension is mapped to an XML name; for example,
            ' C:\ACXMLAIC\job1.ctl becomes C:\ACXMLAID\job1.xml, which need not exist since
            ' FileProcess checks that.
            For Each str In IO.Directory.GetFiles(m_strControlDir)
                str = IO.Path.Combine(m_strPollDir, IO.Path.GetFileNameWithoutExtension(str) & ".xml")
                oFileNames.Add(str)
            Next str
        Else
            For Each str In IO.Directory.GetFiles(m_strPollDir, "*.xml")
                str = IO.Path.Combine(m_strPollDir, IO.Path.GetFileName(str))
                oFileNames.Add(str)
            Next str
        End If

        Return oFileNames

    End Function
    ''' <summary>
    ''' Handles one XML file: resets the per-file flags and cache, opens and loads the file, logs
    ''' in, processes its batches, writes error information back, closes the handle, then moves or
    ''' deletes the file unless cancelled; the session is logged out at the end in every case that
    ''' reaches it.
    ''' </summary>
    Private Sub FileProcess()
        m_bCancel = False
        m_bFileError = False
        m_bBatchProcessed = False
        m_oFileCache.ClearCache(True)
        If System.IO.File.Exists(m_strXMLFileName) Then
            ' The handle shares read access only, so no other process can write or delete the XML
            ' while it is being processed.
            Dim hFileHandle As SafeFileHandle = XMLFileOpen()
            Try
                m_oImportSessionElement = New clsImportSessionElement
                Try
                    ReadFromFile(hFileHandle)
                Catch XMLEx As System.Xml.XmlException
                    ' A malformed XML file sets cancel, so the file is neither moved nor deleted
                    ' and its control file stays in place.
                    m_bCancel = True
                    Dim strError As String = String.Format(My.Resources.strXMLFormatError, m_strXMLFileName) & XMLEx.Message
                    ErrorProcess(DorvolinAIErr.DorvolinAIErrXmlFormat, strError)
                    FireDisplayMessage(strError)
                End Try
                ' Processing continues only when the session element was loaded from the file.
                If Not m_oImportSessionElement.DataElement.IsNull Then
                    'Set file options 
                    SetFileOverrides()
                    My.Application.Log.WriteEntry(String.Format(My.Resources.strXmlOpened, m_strXMLFileName))

                    m_oImportSessionElement.ResetErrorInfo()
                    ' The restart check runs right before login so a login object scheduled for
                    ' replacement is not used for this file.
                    Try
                        CheckForRestartScanProcessCondition()
                        Dim nRetry As Integer = 0
                        Do

                            Try
                                nRetry += 1
                                m_oApp = m_oImportLogin.Login(m_strUserID, m_strPassword)
                                Exit Do
                            Catch ex As COMException
                                Threading.Thread.Sleep(DELAY_LOGIN_TIME)
                                RetryLogin(ex, nRetry)
                            End Try
                        Loop

                    Catch LogonException As COMException
                        My.Application.Log.WriteEntry(String.Format("COMException {0}", LogonException.ErrorCode))
                        m_bCancel = True
                        ErrorProcess(DorvolinAIErr.DorvolinAIErrUserNotPriv, LogonException.Message)
                    End Try

                    BatchesProcess(m_oImportSessionElement.Batches)
                    ' Writes the updated session, including the error information recorded during
                    ' processing, back into the original file through the still-open handle.
                    WriteToFile(hFileHandle)    'save error information
                End If

            Finally
                If (Not hFileHandle Is Nothing) Then hFileHandle.Dispose()
            End Try

            My.Application.Log.WriteEntry(String.Format(My.Resources.strXmlClosed, m_strXMLFileName))
            ' The application object is released once per file, after the file handle has been
            ' closed.
            Utility.FinalReleaseComObject(m_oApp)

            m_oImportSessionElement = Nothing
            ' A cancelled file stays where it is along with its control file, so a later poll will
            ' list it again.
            If (m_bCancel) Then Exit Sub
            'Now we are ready to move files
            Dim strBaseName As String = IO.Path.GetFileName(m_strXMLFileName)

            ' An error takes precedence over success; a file with neither an error nor a processed
            ' batch is left in place.
            If (m_bFileError) Then
                If (m_bMoveError) Then
                    MoveFile(m_strXMLFileName, IO.Path.Combine(m_strMoveErrorDir, strBaseName))
                End If
            ElseIf m_bBatchProcessed Then
                If m_bDelSuccess Then
                    DeleteFile(m_strXMLFileName)
                    Dim files As List(Of String) = m_oFileCache.FileNamesProcessed
                    For Each fileName As String In files
                        DeleteFile(fileName)
                    Next fileName
                ElseIf (m_bMoveSuccess) Then
                    MoveFile(m_strXMLFileName, IO.Path.Combine(m_strMoveSuccessDir, strBaseName))
                End If
            End If 'm_bFileError

            'Delete control file
            If m_bControlDir Then
                Dim strSearchString As String, strFullPathControlFile As String
                ' The control file is found by the XML's base name with any extension; Dir returns
                ' only the first matching name, which is then joined with the control directory.
                strSearchString = IO.Path.Combine(m_strControlDir, IO.Path.GetFileNameWithoutExtension(m_strXMLFileName) & ".*")
                strFullPathControlFile = Dir(strSearchString)
                strFullPathControlFile = IO.Path.Combine(m_strControlDir, strFullPathControlFile)
                DeleteFile(strFullPathControlFile)
            End If

        Else
            Dim strError As String
            'XML file name not opened 
            strError = String.Format(My.Resources.strXmlFileCannotBeOpened, m_strXMLFileName)
            ErrorProcess(DorvolinAIErr.DorvolinAIErrXMLFile, strError)
        End If
        'Bug 16301
        m_oImportLogin.Logout()
    End Sub
    ''' <summary>
    ''' Processes batches in order; an empty ProcessingBatch event follows each batch, and also
    ''' precedes the rethrow when a batch fails, so listeners can reset their display.
    ''' </summary>
    Private Sub BatchesProcess(ByVal oBatchElements As List(Of clsBatchElement))
        Try
            For Each oBatchElement As clsBatchElement In oBatchElements
                BatchProcess(oBatchElement)
                FireProcessingBatch("", "")
                If m_bCancel Then
                    Exit For
                End If
            Next oBatchElement
        Catch ex As Exception
            FireProcessingBatch("", "")
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On error: a missing required expected total is always raised again, other errors are raised
    ''' only when delete-on-error is on, and otherwise Resume Next continues with the following
    ''' statement.
    ''' </summary>
    Private Sub ExpectedBatchTotalsProcess(ByVal oExpectedBatchTotalElements As List(Of clsExpBatchTotalElement))
        On Error GoTo ExpectedBatchTotalsError
        Dim oExpectedBatchTotalElement As New clsExpBatchTotalElement

        Dim oExpBatchTotalEnum As List(Of clsExpBatchTotalElement).Enumerator
        oExpBatchTotalEnum = oExpectedBatchTotalElements.GetEnumerator
        While oExpBatchTotalEnum.MoveNext
            oExpectedBatchTotalElement = oExpBatchTotalEnum.Current
            ExpectedBatchTotalProcess(oExpectedBatchTotalElement)
        End While
        oExpBatchTotalEnum.Dispose()
        Exit Sub

ExpectedBatchTotalsError:
        If Err.Number = DorvolinAIErr.DorvolinAIErrReqExpBatchTotal + g_lErrorBase Then 'For now only
            Err.Raise(Err.Number)
        ElseIf (m_bDeleteBatchOnError) Then
            Err.Raise(Err.Number)
        Else
            Resume Next
        End If
    End Sub
    ''' <summary>
    ''' Returns the folders in element order; when cancel is set, the folder just created is still
    ''' included and the rest are skipped.
    ''' </summary>
    Private Function FoldersProcess(ByVal oFolderElements As List(Of clsFolderElement)) As List(Of Folder)
        Dim oFolder As Folder
        Dim oFolders As New List(Of Folder)

        Dim oFolderEnum As List(Of clsFolderElement).Enumerator
        oFolderEnum = oFolderElements.GetEnumerator

        While oFolderEnum.MoveNext
            Dim oFolderElement As clsFolderElement
            oFolderElement = oFolderEnum.Current

            oFolder = FolderProcess(oFolderElement)
            oFolders.Add(oFolder)

            If m_bCancel Then
                Exit While
            End If
        End While
        oFolderEnum.Dispose()

        Return oFolders

    End Function
    ''' <summary>
    ''' Returns the documents in element order; when cancel is set, the document just created is
    ''' still included and the rest are skipped.
    ''' </summary>
    Private Function DocumentsProcess(ByVal oDocumentElements As List(Of clsDocumentElement)) As List(Of Document)
        Dim oDocument As Document
        Dim oDocuments As New List(Of Document)

        Dim oDocumentEnum As List(Of clsDocumentElement).Enumerator
        oDocumentEnum = oDocumentElements.GetEnumerator

        While oDocumentEnum.MoveNext
            Dim oDocumentElement As clsDocumentElement
            oDocumentElement = oDocumentEnum.Current

            oDocument = DocumentProcess(oDocumentElement)
            oDocuments.Add(oDocument)

            If m_bCancel Then
                Exit While
            End If
        End While
        oDocumentEnum.Dispose()

        Return oDocuments

    End Function
    ''' <summary>
    ''' Passes the folder's index fields only when the folder has a folder class; otherwise
    ''' IndexFieldProcess receives Nothing, and every field uses SingleValuesOnly.
    ''' </summary>
    Private Sub FolderIndexFieldsProcess(ByVal oFolderIndexFieldElements As List(Of clsIndexFieldElement), ByVal oParentFolder As Folder)
        Dim oIndexFields As IndexFields = Nothing
        If oParentFolder.FolderClass IsNot Nothing Then
            oIndexFields = oParentFolder.IndexFields
        End If

        Dim oIndexFieldEnum As List(Of clsIndexFieldElement).Enumerator
        oIndexFieldEnum = oFolderIndexFieldElements.GetEnumerator

        Dim oFolderIndexFieldElement As New clsIndexFieldElement

        While oIndexFieldEnum.MoveNext
            oFolderIndexFieldElement = oIndexFieldEnum.Current

            Me.IndexFieldProcess(oIndexFields, oFolderIndexFieldElement, LegacyTableFieldFormat.SingleValuesOnly)

            If m_bCancel Then
                Exit While
            End If
        End While
        oIndexFieldEnum.Dispose()

    End Sub
    ''' <summary>
    ''' m_oDocument must already be set by the caller; when it has no form type, Nothing is passed
    ''' on as the tables collection.
    ''' </summary>
    Private Sub TablesProcess(ByVal oTableElements As List(Of clsTableElement))
        Dim oTables As Tables = Nothing
        If m_oDocument.FormType IsNot Nothing Then
            oTables = m_oDocument.Tables
        End If

        Dim oTableEnum As List(Of clsTableElement).Enumerator
        oTableEnum = oTableElements.GetEnumerator

        Dim oTableElement As New clsTableElement

        While oTableEnum.MoveNext
            oTableElement = oTableEnum.Current

            TableProcess(oTables, oTableElement)

            If m_bCancel Then
                Exit While
            End If
        End While
        oTableEnum.Dispose()

    End Sub
    ''' <summary>
    ''' A missing tables collection or a table name the collection cannot resolve are both reported
    ''' as a missing table name; the table is then skipped unless delete-on-error raises the error.
    ''' </summary>
    Private Sub TableProcess(ByRef oTables As Tables, ByRef oTableElement As clsTableElement)
        Dim oTable As Table
        oTableElement.ResetErrorInfo()

        Try
            If (oTables Is Nothing) Then
                ElementErrorProcess(DorvolinAIErr.DorvolinAIErrNoTableName, oTableElement, oTableElement.Name)
                Return
            End If
            oTable = oTables(oTableElement.Name)
        Catch oError As Exception
            ElementErrorProcess(DorvolinAIErr.DorvolinAIErrNoTableName, oTableElement, oTableElement.Name)
            Return
        End Try

        TableRowsProcess(oTable, oTableElement.TableRows)
    End Sub
    ''' <summary>
    ''' Reuses existing rows by 1-based position and appends rows when the XML has more. For
    ''' example, with 2 existing rows and 4 XML rows, rows 1 and 2 are reused and rows 3 and 4 are
    ''' added after rows 2 and 3; existing rows beyond the XML count are left untouched.
    ''' </summary>
    Private Sub TableRowsProcess(ByVal oTable As Table, ByVal oTableRowElements As List(Of clsTableRowElement))

        Dim oTableRowElement As New clsTableRowElement
        Dim oTableRow As TableRow
        Dim lPosition As Integer = 1, lToDelete As Integer

        lToDelete = oTable.TableRows.Count

        Dim oTableRowEnum As List(Of clsTableRowElement).Enumerator
        oTableRowEnum = oTableRowElements.GetEnumerator

        While oTableRowEnum.MoveNext
            oTableRowElement = oTableRowEnum.Current

            'We want to reuse existing rows or add them if there are more
            'rows in the AutoImp.xml than there exist
            If (lPosition > lToDelete) Then
                ' For the first position in an empty table, Nothing is passed as the row to add
                ' after.
                oTable.AddTableRow(If(lPosition > 1, oTable.TableRows.Item(lPosition - 1), Nothing))

            End If

            oTableRow = oTable.TableRows(lPosition)

            TableRowProcess(oTableRow, oTableRowElement)

            lPosition += 1

            If m_bCancel Then
                Exit While
            End If
        End While
        oTableRowEnum.Dispose()
    End Sub
    ''' <summary>
    ''' Sets m_bIgnoreLegacyFormat before processing this row's fields, then hands each field to
    ''' IndexFieldProcess with SingleValuesOnly against this row's own index fields.
    ''' </summary>
    Private Sub TableRowProcess(ByRef oTableRow As TableRow, ByRef oTableRowElement As clsTableRowElement)
        oTableRowElement.ResetErrorInfo()
        m_bIgnoreLegacyFormat = True
        For Each oTableRowIndexFieldElement As clsIndexFieldElement In oTableRowElement.IndexFields
            'Let TableRowProcess has a precedence in processing its index fields
            'if there value set in the xml are valid
            IndexFieldProcess(oTableRow.IndexFields, oTableRowIndexFieldElement, LegacyTableFieldFormat.SingleValuesOnly)
        Next oTableRowIndexFieldElement
    End Sub
    ''' <summary>
    ''' Document-level fields are processed with ProcessLegacyFormat; when the document has no form
    ''' type, Nothing is passed as the fields collection.
    ''' </summary>
    Private Sub IndexFieldsProcess(ByVal oIndexFieldElements As List(Of clsIndexFieldElement))
        Dim oIndexFields As IndexFields = Nothing
        If m_oDocument.FormType IsNot Nothing Then
            oIndexFields = m_oDocument.IndexFields
        End If

        Dim oIndexFieldEnum As List(Of clsIndexFieldElement).Enumerator
        oIndexFieldEnum = oIndexFieldElements.GetEnumerator

        Dim oIndexFieldElement As New clsIndexFieldElement

        While oIndexFieldEnum.MoveNext
            oIndexFieldElement = oIndexFieldEnum.Current

            Me.IndexFieldProcess(oIndexFields, oIndexFieldElement, LegacyTableFieldFormat.ProcessLegacyFormat)

            If m_bCancel Then
                Exit While
            End If
        End While
        oIndexFieldEnum.Dispose()
    End Sub

    ''' <summary>
    ''' Each page element may produce several pages, which are flattened into one list in order; a
    ''' failing element is skipped unless delete-on-error is on, in which case the exception
    ''' propagates. Cancel is checked both inside and after each element.
    ''' </summary>
    Private Function PagesProcess(ByVal oPageElements As List(Of clsPageElement), ByVal bDocumentPage As Boolean) As List(Of Page)
        Dim oPage As Page
        Dim oPages As New List(Of Page)
        Dim oSubPages As New List(Of Page)


        Dim oPageElementEnum As List(Of clsPageElement).Enumerator
        oPageElementEnum = oPageElements.GetEnumerator

        Dim oPageElement As New clsPageElement

        While oPageElementEnum.MoveNext
            Dim oSubPageEnum As List(Of Page).Enumerator

            oPageElement = oPageElementEnum.Current

            Try
                oSubPages = PageProcess(oPageElement, bDocumentPage)

                oSubPageEnum = oSubPages.GetEnumerator

                While oSubPageEnum.MoveNext
                    oPage = oSubPageEnum.Current
                    oPages.Add(oPage)

                    If m_bCancel Then
                        Exit While
                    End If
                End While
                oSubPageEnum.Dispose()

            Catch ex As Exception
                If (m_bDeleteBatchOnError) Then
                    Throw
                End If
            End Try

            If m_bCancel Then
                Exit While
            End If
        End While
        oPageElementEnum.Dispose()
        ' The page reference is cleared so no page outlives this call through the field.
        m_oPage = Nothing
        Return oPages

    End Function
    ''' <summary>
    ''' The error is always recorded on the element; it is raised only when delete-on-error is on,
    ''' which stops the caller's current work.
    ''' </summary>
    Private Sub ElementErrorProcess(ByVal lErrorCode As DorvolinAIErr, ByVal oElement As clsXmlAIElement, ByVal strParameter As String)
        Dim strErrMsg As String = InternalElementErrorProcess(lErrorCode, oElement, strParameter)
        If (m_bDeleteBatchOnError) Then
            ErrorThrow(lErrorCode, strErrMsg)
        End If
    End Sub
    ''' <summary>
    ''' Marks the current file as failed and records the message in the application log, the login
    ''' object's error log and the session element, skipping the last two when those objects do not
    ''' exist yet.
    ''' </summary>
    Private Sub ErrorProcess(ByVal lErrorCode As DorvolinAIErr, ByVal strMessage As String)
        m_bFileError = True

        ' A failure to write the log is ignored so that error reporting itself cannot throw.
        Try
            My.Application.Log.WriteEntry(strMessage)
        Catch OpenLogFileException As OpenLogFileException
        End Try
        If Not m_oImportLogin Is Nothing Then
            m_oImportLogin.LogError(lErrorCode, g_lErrorBase, lErrorCode + g_lErrorBase, strMessage, Err.Source, Err.Erl)
        End If
        If Not m_oImportSessionElement Is Nothing Then
            m_oImportSessionElement.SetErrorInfo(lErrorCode, strMessage)
        End If


    End Sub
    ''' <summary>
    ''' Formats a system error message, records it like any other error and returns the text to the
    ''' caller.
    ''' </summary>
    Private Function SystemErrorProcess(ByVal lError As Integer, ByVal strSource As String, ByVal strDescription As String) As String
        Dim strMessage As String

        strMessage = String.Format(My.Resources.strSystemError, strDescription, lError, strSource)

        ErrorProcess(DorvolinAIErr.DorvolinAIErrSystem, strMessage)

        SystemErrorProcess = strMessage

    End Function
    ''' <summary>
    ''' Marks the file as failed and raises a VB error numbered lErrorCode plus g_lErrorBase, the
    ''' range IsOurException recognises.
    ''' </summary>
    Private Sub ErrorThrow(ByVal lErrorCode As DorvolinAIErr, Optional ByVal strMessage As String = "")
        m_bFileError = True
        Err.Raise(lErrorCode + g_lErrorBase, , strMessage)
    End Sub
    ''' <summary>
    ''' Inclusive range: g_lErrorBase up to g_lErrorBase plus DorvolinAIErrLast both count.
    ''' </summary>
    Private Function IsOurException(ByVal lErrorCode As Integer) As Boolean
        IsOurException = (lErrorCode >= g_lErrorBase And lErrorCode <= g_lErrorBase + DorvolinAIErrLast)
    End Function
    ''' <summary>
    ''' Chooses per-file settings: an empty user ID falls back to the default, while the password
    ''' and delete-on-error use their Set flags, so an explicitly empty password in the XML still
    ''' overrides the default.
    ''' </summary>
    Private Sub SetFileOverrides()

        If Len(m_oImportSessionElement.UserID) <> 0 Then
            m_strUserID = m_oImportSessionElement.UserID
        Else
            m_strUserID = m_strDefUserID
        End If
        If m_oImportSessionElement.PasswordSet Then
            m_strPassword = m_oImportSessionElement.Password
        Else
            m_strPassword = m_strDefPassword
        End If
        If (m_oImportSessionElement.DeleteBatchOnErrorSet) Then
            m_bDeleteBatchOnError = m_oImportSessionElement.DeleteBatchOnError
        Else
            m_bDeleteBatchOnError = m_bDefDeleteBatchOnError
        End If
    End Sub
    ''' <summary>
    ''' Rejects a read-only XML file before opening it; OPEN_EXISTING makes a missing file fail, and
    ''' the Win32 error text is added to the exception message.
    ''' </summary>
    Private Function XMLFileOpen() As SafeFileHandle
        Dim strError As String
        If IO.File.Exists(m_strXMLFileName) Then
            If ((IO.File.GetAttributes(m_strXMLFileName) And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly) Then
                strError = String.Format(My.Resources.strReadOnlyFile, m_strXMLFileName)
                Throw New FileOpenException(strError)
            End If
        End If
        Dim hFileHandle As SafeFileHandle = CreateFile(m_strXMLFileName, GENERIC_READ Or GENERIC_WRITE, FILE_SHARE_READ, 0, OPEN_EXISTING, FILE_FLAG_SEQUENTIAL_SCAN, 0)
        If hFileHandle.IsInvalid Then
            Dim strFullError As String = String.Format("{0} - {1}", m_strXMLFileName, New System.ComponentModel.Win32Exception(Err.LastDllError).Message)
            strError = String.Format(My.Resources.strXmlFileCannotBeOpened, strFullError)
            Throw New FileOpenException(strError)
        End If
        Return hFileHandle
    End Function
    ''' <summary>
    ''' Reads the whole file in one ReadFile call, copies the bytes into the temp file through a
    ''' separate handle, and loads the session element from that copy.
    ''' </summary>
    Private Sub ReadFromFile(ByVal hFileHandle As SafeFileHandle)
        ' A file larger than Integer.MaxValue bytes makes this conversion throw OverflowException.
        Dim lFileLen As Integer = CType(FileLen(m_strXMLFileName), Integer)
        Dim strFileData(lFileLen) As Byte
        Dim lNumOfBytesRead As Integer
        Dim ret As Boolean

        ret = ReadFile(hFileHandle, strFileData, lFileLen, lNumOfBytesRead, 0)

        If Not ret Then
            Err.Raise(DorvolinAIErr.DorvolinAIErrXMLFile + g_lErrorBase, , New System.ComponentModel.Win32Exception(Err.LastDllError).Message)
        Else
            Dim hFileHandleTemp As SafeFileHandle = CreateFile(m_strTempFile, GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE, 0, CREATE_ALWAYS, FILE_FLAG_SEQUENTIAL_SCAN, 0)
            If hFileHandleTemp.IsInvalid Then 'did not open
                Err.Raise(DorvolinAIErr.DorvolinAIErrXMLFile + g_lErrorBase, , New System.ComponentModel.Win32Exception(Err.LastDllError).Message)
            Else
                Try
                    Dim lNumberOfBytesWritten As Integer
                    Dim lDistanceToMove As Integer = 0
                    Dim lDistanceToMoveHigh As IntPtr = IntPtr.Zero

                    ' The temp file is truncated before writing so it ends with exactly the bytes
                    ' read from the XML.
                    SetFilePointer(hFileHandleTemp, lDistanceToMove, lDistanceToMoveHigh, FILE_BEGIN)
                    SetEndOfFile(hFileHandleTemp)

                    ret = WriteFile(hFileHandleTemp, strFileData, lFileLen, lNumberOfBytesWritten, 0)

                    If Not ret Then
                        Err.Raise(DorvolinAIErr.DorvolinAIErrXMLFile + g_lErrorBase, , New System.ComponentModel.Win32Exception(Err.LastDllError).Message)
                    End If
                Finally
                    hFileHandleTemp.Dispose()
                End Try
                'Temp file for performance reasons to have the same length as the input file
                m_oImportSessionElement.LoadFromFile(m_strTempFile)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Saves the session to the temp file, reads it back as bytes and overwrites the original
    ''' through the held handle; a failure before the original is rewritten is only logged and
    ''' leaves the XML as it was.
    ''' </summary>
    Private Sub WriteToFile(ByVal hFileHandle As SafeFileHandle)
        Dim bRet As Boolean

        m_oImportSessionElement.SaveToFile(m_strTempFile)
        Dim hFileHandleTemp As SafeFileHandle = CreateFile(m_strTempFile, GENERIC_READ, FILE_SHARE_READ Or FILE_SHARE_WRITE, 0, OPEN_ALWAYS, FILE_FLAG_SEQUENTIAL_SCAN, 0)
        If hFileHandleTemp.IsInvalid Then
            Dim strError As String
            strError = String.Format(My.Resources.strXmlFileCannotBeOpened, m_strTempFile & ", " & m_strXMLFileName)
            My.Application.Log.WriteEntry(strError)
            Exit Sub 'Not sure just continuing for now.
        End If

        Dim lFileLen As Integer 'It is ok if we will cut through double byte chars as we will copy whole file
        Dim lNumberOfBytesWritten As Integer
        Dim lDistanceToMove As Integer = 0
        Dim lDistanceToMoveHigh As IntPtr = IntPtr.Zero
        Dim lNumOfBytesRead As Integer
        Dim strFileData() As Byte
        Try

            ' The byte count comes from the temp file just saved, which may differ from the
            ' original's length.
            lFileLen = CType(FileLen(m_strTempFile), Integer)
            ReDim strFileData(lFileLen)
            bRet = ReadFile(hFileHandleTemp, strFileData, lFileLen, lNumOfBytesRead, 0)
        Finally
            hFileHandleTemp.Dispose()
        End Try
        If Not bRet Then
            Dim strError As String
            strError = String.Format(My.Resources.strXmlFileCannotBeOpened, m_strTempFile & ", " & m_strXMLFileName)
            My.Application.Log.WriteEntry(strError)
            Exit Sub 'Not sure just continuing for now.
        End If

        ' Rewinding and cutting the file at its start before writing keeps old bytes from trailing
        ' a shorter result; a 5000-byte file rewritten with 4800 bytes ends at 4800.
        SetFilePointer(hFileHandle, lDistanceToMove, lDistanceToMoveHigh, FILE_BEGIN)
        SetEndOfFile(hFileHandle)
        bRet = WriteFile(hFileHandle, strFileData, lFileLen, lNumberOfBytesWritten, 0)
        If Not bRet Then
            Dim strError As String
            strError = String.Format(My.Resources.strXmlFileCannotBeOpened, m_strXMLFileName)
            My.Application.Log.WriteEntry(strError)
            Exit Sub 'Not sure just continuing for now.
        End If
    End Sub
    ''' <summary>
    ''' Deletes any existing destination first, since File.Move fails when the target exists; a
    ''' failed move is recorded as a file error with the str9025 message.
    ''' </summary>
    Private Sub MoveFile(ByVal strSource As String, ByVal strDestination As String)
        DeleteFile(strDestination)
        Try
            IO.File.Move(strSource, strDestination)
        Catch Ex As Exception

            Dim strError As String
            Dim strParameter As String = String.Format("{0}, {1}, [ {2} ]", strSource, strDestination, Ex.Message)
            strError = String.Format(My.Resources.ResourceManager.GetString("str9025"), strParameter)
            ErrorProcess(DorvolinAIErr.DorvolinAIErrMoveFile, strError)
        End Try

    End Sub
    Private Sub DeleteFile(ByVal strSource As String)
        If IO.File.Exists(strSource) Then
            ' Attributes are reset first so read-only files can be deleted; a missing file is a
            ' no-op.
            IO.File.SetAttributes(strSource, IO.FileAttributes.Normal)
            IO.File.Delete(strSource)
        End If
    End Sub
    ''' <summary>
    ''' Records the error and shows it as the final message, which also sets cancel.
    ''' </summary>
    Private Sub ProcessErrorWithMessage(ByVal strErrMsg As String, ByVal nErrorCode As DorvolinAIErr)
        ErrorProcess(nErrorCode, strErrMsg)
        FireDisplayFinalMessage(strErrMsg)
    End Sub

    ''' <summary>
    ''' Runs on a timer thread and only sets the flag; the restart itself happens on the processing
    ''' thread in CheckForRestartScanProcessCondition.
    ''' </summary>
    Private Sub OnTimerElapsed(ByVal source As Object, ByVal e As ElapsedEventArgs) Handles oTimer.Elapsed
        bNeedsRestartScanProcess = True
    End Sub

    ''' <summary>
    ''' For these two COM error codes the login object is released and recreated before the next
    ''' attempt; other codes are simply retried. Once nTry reaches NUM_RETRIES_LOGIN the exception
    ''' is rethrown.
    ''' </summary>
    Private Sub RetryLogin(ByRef oEx As COMException, nTry As Integer)

        Select Case oEx.ErrorCode
            Case &H800706BE, &H800A01CE
                Utility.FinalReleaseComObject(m_oApp)
                Utility.FinalReleaseComObject(m_oImportLogin)
                InitLogin(False)

            Case Else
        End Select

        If nTry >= NUM_RETRIES_LOGIN Then
            Throw oEx
        End If
    End Sub


    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The login object is released once; repeated Dispose calls do nothing because
        ' disposedValue is set.
        If Not Me.disposedValue Then
            If disposing Then
                Utility.FinalReleaseComObject(m_oImportLogin)
            End If
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' ProcessLegacyFormat is used for document-level index fields, SingleValuesOnly for folder and
    ''' table-row fields.
    ''' </summary>
    Private Enum LegacyTableFieldFormat As Integer
        ProcessLegacyFormat = 0
        SingleValuesOnly = 1
    End Enum

    ''' <summary>
    ''' Started by ReadACConfigScanProcessInterval; its Elapsed event keeps firing at each interval
    ''' while enabled.
    ''' </summary>
    Private WithEvents oTimer As New Timer
    ''' <summary>
    ''' Interval in minutes as read from configuration, 0 when missing or not numeric.
    ''' </summary>
    Private lRestartScanProcessInterval As Integer
    ''' <summary>
    ''' Written by the timer thread and read and cleared by CheckForRestartScanProcessCondition.
    ''' </summary>
    Private bNeedsRestartScanProcess As Boolean = False
    Private disposedValue As Boolean = False    ' To detect redundant calls

End Class
