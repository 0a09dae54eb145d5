' Holds shared login and session objects plus fixed constants used across the separator sheet
' code.
Option Strict On 
Option Explicit On 

Imports System
Imports System.Windows.Forms
Imports Galtarix.AbsDB
Imports Galtarix.SeparatorSheet.Forms

Friend Module Globals

    Public g_oAbsLogin As New CAbsLogin()
    Public g_oclsAbsSession As clsAbsSession
    Public Const BatchesSupported As Boolean = True
    Public Const absBatchSeparator As Short = 1

    ''' <summary>
    ''' Each value is a distinct power of two, so they can combine as bit flags.
    ''' </summary>
    Public Const KIPATCH3 As Short = 1
    Public Const KIPATCH2 As Short = 2
    Public Const KIPATCHT As Short = 4
    Public Const KIPATCH1 As Short = 8
    Public Const KIPATCH4 As Short = 16
    Public Const KIPATCH6 As Short = 32

    Public g_lSeparatorType As Integer

End Module
