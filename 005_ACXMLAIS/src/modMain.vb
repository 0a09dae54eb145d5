' Returns the parent of a directory path, keeping its trailing backslash: C:\a\b\ gives C:\a\. A
' path with no backslash, or a bare UNC server and share such as \\srv\share, gives an empty
' string.
Option Strict On
Option Explicit On 

Module modMain

   Public Function RemoveLastPathSegment(ByVal DirName As String) As String

      Dim nPrev As Integer
      Dim nCurrent As Integer

      DirName = Trim(DirName)

      If (Right$(DirName, 1) = "\") Then
         DirName = Left(DirName, Len(DirName) - 1)
      End If

      Do
         nPrev = nCurrent
         nCurrent = InStr(nPrev + 1, DirName, "\")
      Loop Until (nCurrent = 0)

      If (Left$(DirName, 2) = "\\") Then
         If (nPrev = InStr(3, DirName, "\")) Then
            nPrev = 0
         End If
      End If

      If (nPrev = 0) Then
         ' the original DirName parameter can't be created
         RemoveLastPathSegment = ""
      Else
         RemoveLastPathSegment = Left(DirName, nPrev)
      End If
   End Function

End Module
