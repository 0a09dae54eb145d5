' Converts PatchCode enum values to and from display strings read from the project resources. The
' CanConvert methods declare string support. ConvertFrom and ConvertTo map between the same seven
' resource strings and enum members. Every other type goes to the base TypeConverter.
Imports System.ComponentModel
Imports Galtarix.SeparatorSheet.Forms

Public Class PatchCodeConverter
    Inherits TypeConverter
    ''' <summary>
    ''' Declaring String support lets callers parse text into a PatchCode. Other source types are
    ''' left to the base class.
    ''' </summary>
    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function
    Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        If TypeOf value Is String Then
            ' Text is compared with the resource strings as they load at call time, so localized
            ' resources change which texts are accepted. An unmatched string throws instead of
            ' falling back to patchCodeNone.
            Select Case CType(value, String)
                Case My.Resources.strNone : Return SeparatorSheet.Forms.PatchCode.patchCodeNone
                Case My.Resources.strPatch1 : Return SeparatorSheet.Forms.PatchCode.patchCode1
                Case My.Resources.strPatch2 : Return SeparatorSheet.Forms.PatchCode.patchCode2
                Case My.Resources.strPatch3 : Return SeparatorSheet.Forms.PatchCode.patchCode3
                Case My.Resources.strPatch4 : Return SeparatorSheet.Forms.PatchCode.patchCode4
                Case My.Resources.strPatch6 : Return SeparatorSheet.Forms.PatchCode.patchCode6
                Case My.Resources.strPatchT : Return SeparatorSheet.Forms.PatchCode.patchCodeT
                Case Else : Throw New ArgumentOutOfRangeException("value", "Invalid patch code")
            End Select
        End If
        ' Values that are not strings are passed to the base converter.
        Return MyBase.ConvertFrom(context, culture, value)
    End Function
    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        If destinationType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function
    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, _
                                        ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(String) Then
            ' For example, patchCode2 returns strPatch2. An enum number with no case here throws
            ' ArgumentOutOfRangeException instead of returning an empty string.
            Select Case CType(value, PatchCode)
                Case PatchCode.patchCodeNone : Return My.Resources.strNone
                Case PatchCode.patchCode1 : Return My.Resources.strPatch1
                Case PatchCode.patchCode2 : Return My.Resources.strPatch2
                Case PatchCode.patchCode3 : Return My.Resources.strPatch3
                Case PatchCode.patchCode4 : Return My.Resources.strPatch4
                Case PatchCode.patchCode6 : Return My.Resources.strPatch6
                Case PatchCode.patchCodeT : Return My.Resources.strPatchT
                Case Else : Throw New ArgumentOutOfRangeException("value", "Invalid patch code")
            End Select
        End If
        ' Other destination types are passed to the base converter.
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class
