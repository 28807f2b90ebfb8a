Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The images of the designer's menus, trees and buttons. The image files are not in the sources: Resources.resx
    '''  holds none, so each lookup gives Nothing.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property AddMultiplePages() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddMultiplePages", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AddonFields_SW_16_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddonFields_SW_16_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BenchmarkExeptions() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BenchmarkExeptions", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ClassNode_Cut_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ClassNode_Cut_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ClassNode_Default_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ClassNode_Default_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ClassNode_New_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ClassNode_New_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ClassNode_NoClsResult_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ClassNode_NoClsResult_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ClassNode_Normal_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ClassNode_Normal_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ClassNode_Redirection_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ClassNode_Redirection_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ClassNode_SubtreeCls_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ClassNode_SubtreeCls_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property CloseNewSamples_16_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CloseNewSamples_16_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CompareBenchmark() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CompareBenchmark", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ConflictIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ConflictIcon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ConflictResolvedIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ConflictResolvedIcon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Copy_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Copy_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cut_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Cut_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete2_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete2_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete_256_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete_256_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DocView_PageBestFit_16_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DocView_PageBestFit_16_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Doc_Classified_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Doc_Classified_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Doc_NotClassified_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Doc_NotClassified_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property DocumentNext16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DocumentNext16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DocumentPrevious16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DocumentPrevious16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Eraser() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Eraser", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Eraser4_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Eraser4_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Events() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Events", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Folder_16() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Folder_16", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Folder_16_New() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Folder_16_New", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Folder_Extract() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Folder_Extract", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Folder_Testfolder_Open_16_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Folder_Testfolder_Open_16_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help_16_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help_16_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ImportSpecificNewSamples_16_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ImportSpecificNewSamples_16_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NextConflictIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NextConflictIcon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NextUnresolvedConflict() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NextUnresolvedConflict", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OpenNewSamplesGeneric_256_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OpenNewSamplesGeneric_256_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OpenNewSamplesSpecific_256_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OpenNewSamplesSpecific_256_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PageNext_16_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PageNext_16_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PagePrevious_16_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PagePrevious_16_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PageWithImage_256_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PageWithImage_256_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Paste_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Paste_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PreviousConflictIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PreviousConflictIcon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PreviousUnresolvedConflict() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PreviousUnresolvedConflict", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ProjectTreeClass() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ProjectTreeClass", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Project_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Project_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Rotate_Left() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Rotate_Left", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rotate_Right() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Rotate_Right", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save_256_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save_256_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Script_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Script_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property TestClassify16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TestClassify16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TestClassify161() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TestClassify161", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TestExtract16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TestExtract16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TestProcess16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TestProcess16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TestVal1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TestVal1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ValFormDelete() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ValFormDelete", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ValidationForm_256_32() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ValidationForm_256_32", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ZoomIn() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomIn", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomOut() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomOut", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZoomSynched() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomSynched", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SortData() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SortData", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
