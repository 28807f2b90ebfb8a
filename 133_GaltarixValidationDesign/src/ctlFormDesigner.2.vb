' Hosts the form designer's toolbar localization, grid-size propagation, project, class and
' document binding, page navigation, viewer-pane docking, and reflection helpers for property
' grids. Shared fields link these parts: _cscClass must be set through SetClass before InitViewer
' reads its docking setting, and _cscXDoc must be set through SetXDoc before the last-page
' navigation reads its page count. Every navigation method hands a page index to DisplayXDoc and
' then calls CheckViewer, and moving to the next or previous page is relative to _pageIndex.
' SetGridSize walks the tab pages to push one grid size down to every item and group, and stores
' that size for GetGridSize.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports System.Resources
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Collections
Imports Galtarix.Shared
Imports Galtarix.OEM
Imports Galtarix.Mailroom.Common
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Memphis.Viewer
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinDock
Imports System.Drawing


Partial Public Class ctlFormDesigner
    Inherits UserControl

#Region " Design-Time Related "

    ''' <summary>
    ''' Raises Modified so that listeners also learn of changes that the designer's own handlers did
    ''' not detect.
    ''' </summary>
    Public Sub SetModified()
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Maps to the width of the first dock area's pane. The setter keeps the current height, so
    ''' setting 300 on a 250x500 pane gives 300x500.
    ''' </summary>
    Public Property SplitterDistance() As Integer
        Get
            Return UltraDockManager1.DockAreas(0).DockAreaPane.Size.Width
        End Get

        Set(ByVal Value As Integer)
            UltraDockManager1.DockAreas(0).DockAreaPane.Size = New System.Drawing.Size(Value, UltraDockManager1.DockAreas(0).DockAreaPane.Size.Height)
        End Set
    End Property

    ''' <summary>
    ''' Each tool key must match a tool defined in UltraToolbarsManager1, and the key is case- and
    ''' space-sensitive, as in "Add Field" and "Auto align groups". Some tools share one resource:
    ''' DeleteTab and DeleteTabPopup use the same caption, as do Insert Tab and InsertTabPopup.
    ''' </summary>
    Private Sub Localize()

        UltraToolbarsManager1.Tools("AddButton").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuAddButton
        UltraToolbarsManager1.Tools("AddDBLookupButton").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuAddDBLookupButton
        UltraToolbarsManager1.Tools("AddLabel").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuAddLabel
        UltraToolbarsManager1.Tools("MiniViewer").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuMiniViewer
        UltraToolbarsManager1.Tools("Add Field").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuAddField
        UltraToolbarsManager1.Tools("AddFieldLabel").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuAddFieldLabel
        UltraToolbarsManager1.Tools("Add Viewer").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuAddViewer
        UltraToolbarsManager1.Tools("Layout1").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuLayout1
        UltraToolbarsManager1.Tools("Layout1").SharedProps.ToolTipText = My.Resources.ctlFormDesigner_lng.Tooltip_Layout1
        UltraToolbarsManager1.Tools("Layout2").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuLayout2
        UltraToolbarsManager1.Tools("Layout2").SharedProps.ToolTipText = My.Resources.ctlFormDesigner_lng.Tooltip_Layout2
        UltraToolbarsManager1.Tools("Delete").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuDelete
        UltraToolbarsManager1.Tools("Clear").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuClear
        UltraToolbarsManager1.Tools("Fields").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuFields
        UltraToolbarsManager1.Tools("FieldLabels").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuFieldLabels
        UltraToolbarsManager1.Tools("Viewers").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuViewers

        UltraToolbarsManager1.Tools("Group").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuGroup
        UltraToolbarsManager1.Tools("GroupSelection").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuGroupSelection
        UltraToolbarsManager1.Tools("Auto align groups").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuAutoAlignGroups
        UltraToolbarsManager1.Tools("DocViewerVisible").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuDocViewerVisible
        UltraToolbarsManager1.Tools("SelViewerVisible").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuSelViewerVisible
        UltraToolbarsManager1.Tools("Tab Mode").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuTabMode
        UltraToolbarsManager1.Tools("FontSettings").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuFontSettings
        UltraToolbarsManager1.Tools("Properties").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.PropsDocViewer
        UltraToolbarsManager1.Tools("Ungroup").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuUngroup
        UltraToolbarsManager1.Tools("MakeTableWidthOpt").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuMakeTableWidthOpt
        UltraToolbarsManager1.Tools("Add Tab").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuAddTab
        UltraToolbarsManager1.Tools("DeleteTab").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuDeleteTab
        UltraToolbarsManager1.Tools("DeleteTabPopup").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuDeleteTab
        UltraToolbarsManager1.Tools("DeleteTab").SharedProps.ToolTipText = My.Resources.ctlFormDesigner_lng.Tooltip_DeleteTab
        UltraToolbarsManager1.Tools("MainProps").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuMainProps
        UltraToolbarsManager1.Tools("popMoveToTab").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.TOOL_MoveToTabpop
        UltraToolbarsManager1.Tools("Insert Tab").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuInsertTab
        UltraToolbarsManager1.Tools("Insert Tab").SharedProps.ToolTipText = My.Resources.ctlFormDesigner_lng.Tooltip_InsertTab
        UltraToolbarsManager1.Tools("InsertTabPopup").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuInsertTab
        UltraToolbarsManager1.Tools("popFromClass").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuCopyFromClass
        UltraToolbarsManager1.Tools("popFromInstance").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuCopyFromInstance
        UltraToolbarsManager1.Tools("popCopy").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuCopy
        UltraToolbarsManager1.Tools("AddFieldGroup").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuAddFieldGroup
        UltraToolbarsManager1.Tools("FieldGroup").SharedProps.Caption = My.Resources.ctlFormDesigner_lng.MenuFieldGroup

        ' Accelerator keys are defined only after every caption has been assigned.
        modToolbar.DefineAcceleratorKeys(Me.UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")

        ' The properties pane is found through the Props control it hosts, rather than by a pane
        ' key.
        Me.UltraDockManager1.PaneFromControl(Me.Props).Text = My.Resources.ctlFormDesigner_lng.PanelProperties

    End Sub

#End Region

#Region " Common Objects "

    ''' <summary>
    ''' Returns the value last stored by SetGridSize.
    ''' </summary>
    Public Function GetGridSize() As Integer
        Return _gridSize
    End Function

    ''' <summary>
    ''' Stores the size and then applies it to the controls that are direct children of each
    ''' DesignerPanel on every tab page. Items take the value through their GridSize property, while
    ''' groups receive it through SetGridSize so that they can handle their own contents. Controls
    ''' placed directly on a tab page, outside a DesignerPanel, are not changed.
    ''' </summary>
    Public Sub SetGridSize(ByVal gridSize As Integer)
        _gridSize = gridSize

        For Each t As Infragistics.Win.UltraWinTabControl.UltraTab In UltraTabControl1.Tabs
            ' Tab pages that have no controls are skipped.
            If t.TabPage.Controls.Count > 0 Then
                For Each c As Control In t.TabPage.Controls
                    If TypeOf (c) Is DesignerPanel Then
                        For Each cc As Control In c.Controls
                            ' The item and group checks are independent, so a control that passes
                            ' both receives both updates.
                            If IsItem(cc) Then
                                CType(cc, ValItem).GridSize = gridSize
                            End If
                            If IsGroup(cc) Then
                                CType(cc, ValGroup).SetGridSize(gridSize)
                            End If
                        Next

                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Exposes _modifiedAllowed as read-only; nothing in this part writes to it.
    ''' </summary>
    Public ReadOnly Property ModifiedAllowed() As Boolean
        Get
            Return _modifiedAllowed
        End Get
    End Property


#End Region

#Region " Project Related "
    ''' <summary>
    ''' When foldering is on, an error icon is shown at the top-right of the tab control with a
    ''' padding of -16, which pulls the icon inward over the tabs. Setting the error text to an
    ''' empty string removes the icon.
    ''' </summary>
    Public Sub SetProject(ByVal oProj As CscProject)
        _cscProject = oProj
        If oProj.FolderingEnabled Then
            ErrorProvider1.SetIconPadding(UltraTabControl1, -16)
            ErrorProvider1.SetIconAlignment(UltraTabControl1, ErrorIconAlignment.TopRight)
            ErrorProvider1.SetError(UltraTabControl1, My.Resources.ctlFormDesigner_lng.ERRORPROVIDER_Folders)
        Else
            ErrorProvider1.SetError(UltraTabControl1, "")
        End If
    End Sub
#End Region

#Region " Navigation "
    ''' <summary>
    ''' The index goes to DisplayXDoc without a check, and CheckViewer then runs after the page
    ''' changes.
    ''' </summary>
    Public Sub GotoPage(ByVal nPageIndex As Integer)
        DisplayXDoc(nPageIndex)
        CheckViewer()

    End Sub

    ''' <summary>
    ''' The target is one past _pageIndex, with no upper-bound check in this method.
    ''' </summary>
    Public Sub GotoPage_Next()
        DisplayXDoc(_pageIndex + 1)
        CheckViewer()
    End Sub

    Public Sub GotoPage_First()
        DisplayXDoc(0)
        CheckViewer()
    End Sub

    ''' <summary>
    ''' The target is _pageIndex minus one, so calling this on page 0 passes -1.
    ''' </summary>
    Public Sub GotoPage_Previous()
        DisplayXDoc(_pageIndex - 1)
        CheckViewer()
    End Sub

    Public Sub GotoPage_Last()
        ' The target is the page count minus one: a document with 3 pages goes to index 2, and an
        ' empty document passes -1.
        DisplayXDoc(_cscXDoc.CDoc.Pages.Count - 1)
        CheckViewer()
    End Sub

#End Region

#Region " Class Related "

    ''' <summary>
    ''' Only stores the class and instance and raises _mustInit and _evalResize. Nothing is redrawn
    ''' here; the raised flags are left for other code to act on.
    ''' </summary>
    Public Sub SetClass(ByVal oClass As CscClass, ByVal instanceId As Integer)
        _cscClass = oClass
        _instanceId = instanceId
        _mustInit = True
        _evalResize = True

    End Sub


#End Region

#Region " DocViewer Related "
    ''' <summary>
    ''' Docks the viewer pane according to the class's ViewerPaneDocking setting, which makes
    ''' SetClass a precondition. Each branch acts only when the pane is not already docked on that
    ''' side, so repeated calls keep the user's size and zoom. The Invisible setting leaves the pane
    ''' untouched.
    ''' </summary>
    Public Sub InitViewer()

        Dim pane As DockableControlPane = UltraDockManager1.PaneFromControl(Me.PanelViewer)

        Select Case _cscClass.ValidationForm.ViewerPaneDocking

            Case (ePaneDocking.Invisible)

            ' Top docking changes only the zoom, to fit the page width, and leaves the size as it
            ' is.
            Case (ePaneDocking.FilterTop)
                If pane.DockAreaPane.DockedLocation <> DockedLocation.DockedTop Then
                    pane.DockAreaPane.Dock(DockedSide.Top)
                    DocViewer.ZoomMode = MpsZoomMode.mpsZoomWidth
                End If
            Case (ePaneDocking.Left)
                If pane.DockAreaPane.DockedLocation <> DockedLocation.DockedLeft Then
                    pane.DockAreaPane.Dock(DockedSide.Left)
                    ' Pane.Control.Parent.Parent is sized to a fixed 200 pixels. Left docking fits
                    ' the page width, while right docking below fits the page height.
                    pane.Control.Parent.Parent.Width = 200
                    DocViewer.ZoomMode = MpsZoomMode.mpsZoomWidth
                End If
            Case (ePaneDocking.Right)
                If pane.DockAreaPane.DockedLocation <> DockedLocation.DockedRight Then
                    pane.DockAreaPane.Dock(DockedSide.Right)
                    pane.Control.Parent.Parent.Width = 200
                    DocViewer.ZoomMode = MpsZoomMode.mpsZoomHeight
                End If
            Case (ePaneDocking.Bottom)
                If pane.DockAreaPane.DockedLocation <> DockedLocation.DockedBottom Then
                    pane.DockAreaPane.Dock(DockedSide.Bottom)
                    ' Bottom docking sets a height of 200 instead of a width and fits the page
                    ' height.
                    pane.Control.Parent.Parent.Height = 200
                    DocViewer.ZoomMode = MpsZoomMode.mpsZoomHeight
                End If
        End Select


    End Sub

#End Region

#Region " XDoc Related "
    ''' <summary>
    ''' Loading a document always shows its first page, whatever page was shown before.
    ''' </summary>
    Public Sub SetXDoc(ByVal oXDoc As CscXDocument)
        _cscXDoc = oXDoc
        DisplayXDoc(0)
    End Sub
#End Region

#Region " Utility Functions "

    ''' <summary>
    ''' Reads the PropertyGrid's non-public gridView field through reflection. If that field is not
    ''' found, the ?. operator yields Nothing, and the overload below then does nothing.
    ''' </summary>
    Public Shared Sub ExpandType(ByVal type As Type, ByVal propertyGrid As PropertyGrid)
        Dim piGridView As System.Reflection.FieldInfo = propertyGrid.GetType().GetField("gridView", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim gridView As Object = piGridView?.GetValue(propertyGrid)
        ExpandType(type, gridView)
    End Sub

    ''' <summary>
    ''' Expands every property entry that is expandable, not yet expanded, and holds a non-null
    ''' value whose runtime type is exactly the given type.
    ''' </summary>
    Public Shared Sub ExpandType(ByVal type As Type, ByVal gridView As Object)
        If gridView IsNot Nothing Then
            Dim piAllGridEntries As FieldInfo = gridView.[GetType]().GetField("allGridEntries", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim allGridEntries As Object = piAllGridEntries.GetValue(gridView)

            If allGridEntries IsNot Nothing Then
                ' Only the entries that the grid has already created are visited.
                For Each gridItem As GridItem In CType(allGridEntries, IEnumerable)
                    ' Find a GridEntry for an actual property of specified Type
                    If gridItem.GridItemType = GridItemType.Property AndAlso gridItem.Expandable And Not gridItem.Expanded AndAlso gridItem.Value IsNot Nothing AndAlso gridItem.Value.[GetType]() Is type Then
                        gridItem.Expanded = True
                    End If
                Next
            End If
        End If
    End Sub

#End Region

End Class
