' Declares the form's mode enumerations, an Infragistics creation filter that hides the
' ExplorerBar's quick customize button in its overflow area, and two PDF-unload handlers. Both
' handlers share m_ViewerControl and reset it the same way: clear the viewer if one exists, then
' blank the displayed filename.
#Region " Imports "

Imports Galtarix.ProjectBuilder.Controls
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common
Imports Galtarix.ProjectBuilder.NewSamples
Imports Galtarix.Memphis.TreeGrid
Imports Infragistics.Win.UltraWinExplorerBar

#End Region


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Locator.IApplicationWindow, ProjectExtension.IApplication, IDisable

#Region " Private data members "

    Private Enum TreeMode
        TreeModeClass = 0
        TreeModeFolder = 1
    End Enum

#Region " Editing/Adding/Import Modes "

    Public Enum eFileListMode
        FileListModeNone = 0
        FileListModeDirectory = 1
        FileListModeSelection = 2
        FileListModeXDocs = 3
    End Enum

#End Region

    Private Enum ApplicationMode
        AppModeMailroom = 0
        AppModeInvoice = 1
    End Enum

    Public Enum eMainAreaModes
        modeResultMatrix = 0
        modeClassificationDesign = 1
        modeClassificationResults = 2
        modeExtractionDesign = 3
        modeExtractionResults = 4
        modeValidationRules = 5
        modeNonResultMatrix = 6
        modeDocumentReviewRules = 7
    End Enum

    Public Enum FileDropMode
        FileDropModeTextOnly = 0
        FileDropModeImageOnly = 1
        FileDropModeBoth = 2
    End Enum
#End Region

#Region " Sort Class "
    ''' <summary>
    ''' Infragistics calls this filter's methods around building each UI element's children, so it
    ''' can strip an element after the control has generated it.
    ''' </summary>
    Private Class HideQuickCustomizeButtonCreationFilter
        Implements Infragistics.Win.IUIElementCreationFilter

        Public Sub AfterCreateChildElements(ByVal parent As Infragistics.Win.UIElement) Implements Infragistics.Win.IUIElementCreationFilter.AfterCreateChildElements

            ' When the ExplorerBar is resized to display the overflow button,
            ' we don't want the quick customize button to be available in the
            ' overflow dropdown
            Dim areaElement = TryCast(parent, Infragistics.Win.UltraWinExplorerBar.NavigationOverflowButtonAreaUIElement)

            ' TryCast returns Nothing for every other kind of parent element, so only the
            ' navigation overflow button area is changed.
            If areaElement IsNot Nothing Then
                Dim quickCustomizeButton = TryCast( _
                    areaElement.GetDescendant(GetType(Infragistics.Win.UltraWinExplorerBar.NavigationOverflowQuickCustomizeButtonUIElement)), _
                    Infragistics.Win.UltraWinExplorerBar.NavigationOverflowQuickCustomizeButtonUIElement)
                If quickCustomizeButton IsNot Nothing Then

                    ' The button is removed after the element tree is built, so the overflow area
                    ' shows no quick customize button however often the bar is resized.
                    areaElement.ChildElements.Remove(quickCustomizeButton)

                End If
            End If

        End Sub


        ' Return false here. We don't need to be involved in 'Before Creation'
        Public Function BeforeCreateChildElements(ByVal parent As Infragistics.Win.UIElement) As Boolean Implements Infragistics.Win.IUIElementCreationFilter.BeforeCreateChildElements

            ' False lets the control create child elements normally, which
            ' AfterCreateChildElements needs so it has a built button to remove.
            Return False

        End Function

    End Class
#End Region

#Region " Generatic Members "

#End Region

#Region " Generic Methods "

#End Region

#Region " Member variables "


#Region "Split State "

    Private Sub CtlFileLists_UnloadPDF() Handles CtlFileLists.UnloadPDF

        ' The viewer may not exist yet, so the Nothing check avoids calling Clear on it.
        If m_ViewerControl IsNot Nothing Then
            m_ViewerControl.Clear()
        End If

        ' An empty name resets the filename display to match the cleared viewer.
        DisplayFilename("")

    End Sub

    ''' <summary>
    ''' Repeats CtlFileLists_UnloadPDF but has no Handles clause, so it runs only when attached with
    ''' AddHandler or called directly.
    ''' </summary>
    Private Sub m_oDlgEditDocument_UnloadPDF()

        If m_ViewerControl IsNot Nothing Then
            m_ViewerControl.Clear()
        End If

        DisplayFilename("")

    End Sub

#End Region


#End Region

End Class
