Imports ACXMLAXM = Galtarix.ACXMLUTL     ' Contains the namespace for executing XML Events

Public Module modGlobals

''' <summary>
''' Relative to the process's current directory, not the program's own folder, so the file found
''' depends on where the server is started.
''' </summary>
Public Const CL_XMLFILE_DEFAULT = ".\AutoImp.xml"           ' The default XML file path
Public Const CL_LOGFILE_DEFAULT = "C:\ACXMLAIL.TXT"         ' The default Error Log file path
Public Const CL_POLLDIR_DEFAULT = "C:\ACXMLAID"             ' The default polling directory path
Public Const CL_CONTROLDIR_DEFAULT = "C:\ACXMLAIC"          ' The default control directory path
Public Const CL_MOVESUCCESSDIR_DEFAULT = "C:\ACXMLAI\SUCCESS" 'The default SUCCESS directory path
Public Const CL_MOVEERRORDIR_DEFAULT = "C:\ACXMLAI\ERRORS"  ' The default ERROR directory path
Public Const CL_LOGMONTHLYDIR_DEFAULT = "C:\ACXMLAIL"       ' The default Monthly Log directory path

Public Const g_lErrorBase As Short = 9000 ' Start of Auto-Import Server errors
Public Const g_lEventBase As Short = 2000 ' Start of Auto-Import Server events

' Event Numbers
Public Enum DorvolinAIEvent
   ''' <summary>
   ''' Each value is set explicitly and the numbers are not contiguous, so a new event needs its own
   ''' explicit value.
   ''' </summary>
   DorvolinAIEventError = 9
   DorvolinAIEventLogOpened = 10
   DorvolinAIEventLogClosed = 11
   DorvolinAIEventFolderClosed = 15
End Enum

' Errors returned by errgen.INC
Public Enum DorvolinAIErr
   ''' <summary>
   ''' Only this member has an explicit value, and each later one is one higher, ending at 31.
   ''' Inserting or reordering members renumbers every error after it, so new errors go at the end.
   ''' </summary>
   DorvolinAIErrNoFieldName = 1
   DorvolinAIErrBadFieldValue
   DorvolinAIErrReqBatchField
   DorvolinAIErrReqExpBatchTotal
   DorvolinAIErrXmlFormat
   DorvolinAIErrSystem
   DorvolinAIErrNoUser
   DorvolinAIErrUserNotPriv
   DorvolinAIErrNoPages
   DorvolinAIErrBadPriority
   DorvolinAIErrNoBatchClass
   DorvolinAIErrDupBatchName
   DorvolinAIErrBadBatchName
   DorvolinAIErrBadBatchDesc
   DorvolinAIErrXMLFile
   DorvolinAIErrLogFile
   DorvolinAIErrEmptyDocs
   DorvolinAIErrBadForm
   DorvolinAIErrBadFileName
   DorvolinAIErrBadFileFormat
   DorvolinAIErrCreateSuccessDir
   DorvolinAIErrCreateErrorDir
   DorvolinAIErrCreatePollingDir
   DorvolinAIErrCreateControlDir
   DorvolinAIErrMoveFile
   DorvolinAIErrDeleteFile
   DorvolinAIErrAppExiting ' Error when the application is exiting
   DorvolinAIErrIllegalOriginalFileName
   DorvolinAIErrBadFolderClass
   DorvolinAIErrNoTableName
   DorvolinAIErrNotPrivileged ' Error when the user is not a system admin, operator, set maintaner
End Enum

''' <summary>
''' Kept by hand, not derived from DorvolinAIErr. It must equal the last member's value, now
''' DorvolinAIErrNotPrivileged = 31, and be raised with each new error.
''' </summary>
Public Const DorvolinAIErrLast As Short = 31 ' Last server error for the error generator

' AutoIMporter xml schema element name constants

Public Const CL_DorvolinDWRName As String = "Name"
''' <summary>
''' Element names must match the XML exactly, including case, because XML element names are
''' case-sensitive.
''' </summary>
Public Const CL_DorvolinDWRBatchClassName As String = "BatchClassName"
Public Const CL_DorvolinDWRDescription As String = "Description"
Public Const CL_DorvolinDWRPriority As String = "Priority"
Public Const CL_DorvolinDWRProcessed As String = "Processed"
Public Const CL_DorvolinDWRErrorCode As String = "ErrorCode"
Public Const CL_DorvolinDWRErrorMessage As String = "ErrorMessage"
Public Const CL_DorvolinDWRBatchFields As String = "BatchFields"
Public Const CL_DorvolinDWRBatchField As String = "BatchField"
Public Const CL_DorvolinDWRExpectedBatchTotals As String = "ExpectedBatchTotals"
Public Const CL_DorvolinDWRExpectedBatchTotal As String = "ExpectedBatchTotal"
Public Const CL_DorvolinDWRDocuments As String = "Documents"
Public Const CL_DorvolinDWRDocument As String = "Document"
Public Const CL_DorvolinDWRPages As String = "Pages"
Public Const CL_DorvolinDWRPage As String = "Page"
Public Const CL_DorvolinDWRValue As String = "Value"
Public Const CL_DorvolinDWRFormTypeName As String = "FormTypeName"
Public Const CL_DorvolinDWRIndexFields As String = "IndexFields"
Public Const CL_DorvolinDWRIndexField As String = "IndexField"
Public Const CL_DorvolinDWRLastErrorCode As String = "LastErrorCode"
Public Const CL_DorvolinDWRLastErrorMessage As String = "LastErrorMessage"
Public Const CL_DorvolinDWRUserID As String = "UserID"
Public Const CL_DorvolinDWRPassword As String = "Password"
Public Const CL_DorvolinDWRDeleteBatchOnError As String = "DeleteBatchOnError"
Public Const CL_DorvolinDWRLogFileName As String = "LogFileName"
Public Const CL_DorvolinDWRBatches As String = "Batches"
Public Const CL_DorvolinDWRBatch As String = "Batch"
Public Const CL_DorvolinDWRImportFileName As String = "ImportFileName"
Public Const CL_DorvolinDWROriginalFileName As String = "OriginalFileName"
Public Const CL_DorvolinDWREnableAutomaticSeparationAndFormID As String = "EnableAutomaticSeparationAndFormID"
Public Const CL_DorvolinDWRRelativeImageFilePath As String = "RelativeImageFilePath"
Public Const CL_DorvolinDWRFolders As String = "Folders"
Public Const CL_DorvolinDWRFolder As String = "Folder"
Public Const CL_DorvolinDWRFolderClassName As String = "FolderClassName"
Public Const CL_DorvolinDWRTables As String = "Tables"
Public Const CL_DorvolinDWRTable As String = "Table"
Public Const CL_DorvolinDWRTableRows As String = "TableRows"
Public Const CL_DorvolinDWRTableRow As String = "TableRow"
Public Const CL_DorvolinDWREnableSingleDocProcessing As String = "EnableSingleDocProcessing"

End Module
