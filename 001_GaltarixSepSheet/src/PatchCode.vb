Imports System.ComponentModel

Namespace Global.Galtarix.SeparatorSheet.Forms

    ''' <summary>
    ''' A patch code, valued as its bit in a patch-code mask (the KIPATCH* constants); shown to the
    ''' user through PatchCodeConverter.
    ''' </summary>
    <TypeConverter(GetType(Global.Galtarix.SepSheet.PatchCodeConverter))> _
    Public Enum PatchCode
        patchCodeNone = 0
        patchCode3 = Global.Galtarix.SepSheet.KIPATCH3
        patchCode2 = Global.Galtarix.SepSheet.KIPATCH2
        patchCodeT = Global.Galtarix.SepSheet.KIPATCHT
        patchCode1 = Global.Galtarix.SepSheet.KIPATCH1
        patchCode4 = Global.Galtarix.SepSheet.KIPATCH4
        patchCode6 = Global.Galtarix.SepSheet.KIPATCH6
    End Enum

End Namespace
