Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.SepSheet.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property strAppCaption() As String
            Get
                Return ResourceManager.GetString("strAppCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strBatchClass() As String
            Get
                Return ResourceManager.GetString("strBatchClass", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strBatchClassNotSpecified() As String
            Get
                Return ResourceManager.GetString("strBatchClassNotSpecified", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strCode128() As String
            Get
                Return ResourceManager.GetString("strCode128", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strCurrentlyPrinting() As String
            Get
                Return ResourceManager.GetString("strCurrentlyPrinting", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strCurrentlyPrintingDocument() As String
            Get
                Return ResourceManager.GetString("strCurrentlyPrintingDocument", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strCurrentlyPrintingSheet() As String
            Get
                Return ResourceManager.GetString("strCurrentlyPrintingSheet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strFontName() As String
            Get
                Return ResourceManager.GetString("strFontName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strForHelpPressF1() As String
            Get
                Return ResourceManager.GetString("strForHelpPressF1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strFormType() As String
            Get
                Return ResourceManager.GetString("strFormType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strFormTypeNotSpecified() As String
            Get
                Return ResourceManager.GetString("strFormTypeNotSpecified", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strInvalidBatchClassName() As String
            Get
                Return ResourceManager.GetString("strInvalidBatchClassName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strInvalidFormTypeName() As String
            Get
                Return ResourceManager.GetString("strInvalidFormTypeName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strGaltarixAllForms() As String
            Get
                Return ResourceManager.GetString("strGaltarixAllForms", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strLandscapeFeed() As String
            Get
                Return ResourceManager.GetString("strLandscapeFeed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strLastPublishedOn() As String
            Get
                Return ResourceManager.GetString("strLastPublishedOn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strNewBatchFollows() As String
            Get
                Return ResourceManager.GetString("strNewBatchFollows", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strNewDocumentFollows() As String
            Get
                Return ResourceManager.GetString("strNewDocumentFollows", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strNewFormFollows() As String
            Get
                Return ResourceManager.GetString("strNewFormFollows", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strNoBatchSepPatch() As String
            Get
                Return ResourceManager.GetString("strNoBatchSepPatch", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strNone() As String
            Get
                Return ResourceManager.GetString("strNone", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strNoPatchCodesDefined() As String
            Get
                Return ResourceManager.GetString("strNoPatchCodesDefined", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strNotInitialized() As String
            Get
                Return ResourceManager.GetString("strNotInitialized", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strPatch1() As String
            Get
                Return ResourceManager.GetString("strPatch1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strPatch2() As String
            Get
                Return ResourceManager.GetString("strPatch2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strPatch3() As String
            Get
                Return ResourceManager.GetString("strPatch3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strPatch4() As String
            Get
                Return ResourceManager.GetString("strPatch4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strPatch6() As String
            Get
                Return ResourceManager.GetString("strPatch6", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strPatchT() As String
            Get
                Return ResourceManager.GetString("strPatchT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strPortraitFeed() As String
            Get
                Return ResourceManager.GetString("strPortraitFeed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strPreviewPageIsBlank() As String
            Get
                Return ResourceManager.GetString("strPreviewPageIsBlank", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strPrintAllForms() As String
            Get
                Return ResourceManager.GetString("strPrintAllForms", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strPrintedOn() As String
            Get
                Return ResourceManager.GetString("strPrintedOn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strQuitPrinting() As String
            Get
                Return ResourceManager.GetString("strQuitPrinting", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strReadyToPrintAllForms() As String
            Get
                Return ResourceManager.GetString("strReadyToPrintAllForms", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strSeparatorSheetDescription() As String
            Get
                Return ResourceManager.GetString("strSeparatorSheetDescription", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strSheetTypeNotSpecified() As String
            Get
                Return ResourceManager.GetString("strSheetTypeNotSpecified", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strSpecifySeparatorSheetType() As String
            Get
                Return ResourceManager.GetString("strSpecifySeparatorSheetType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strThereAreNoBatchClassesDefined() As String
            Get
                Return ResourceManager.GetString("strThereAreNoBatchClassesDefined", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strTypeBarcode() As String
            Get
                Return ResourceManager.GetString("strTypeBarcode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strUnhandledException() As String
            Get
                Return ResourceManager.GetString("strUnhandledException", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strVersion() As String
            Get
                Return ResourceManager.GetString("strVersion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strWarnPrinterDpi() As String
            Get
                Return ResourceManager.GetString("strWarnPrinterDpi", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
