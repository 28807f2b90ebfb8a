' Shows and edits the design items of one validation container (a tab, a folder's validation panel
' or a group) as child controls of a Windows Forms panel. One of the Init overloads sets the
' container mode and the container. It then calls DoInit, which clears the panel and rebuilds it
' from the container's collections. The private collection properties route each kind of item to
' the container that matches the current mode. DeleteSelectedItems reverses this: it takes
' selected controls out of those collections and off the panel, raises deletion events and passes
' the request on into child group panels.
#Region " Imports "

Imports System.Resources
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports System.Runtime.CompilerServices
Imports NativeApi = Galtarix.Memphis.NativeAPI
Imports Galtarix.Cascade.OEM.Api.FieldType

Imports Galtarix.ImageControls
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.OEM.Forms
Imports Galtarix.ImageViewerControls
Imports Galtarix.Memphis.Viewer

Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Validation.Locator
#End Region

Partial Public Class DesignerPanel
	Inherits Panel

#Region " Private Members "

	''' <summary>
	''' Used in folder mode, and in group mode when the four-argument Init supplies it; the other
	''' overloads leave it unchanged.
	''' </summary>
	Private m_oValPanel As CscFolderValidationPanel
	Private m_oValTab As CscValidationTab
	Private m_oValGroup As CscValidationGroup
	Private m_oFolder As CscFolderDef
	''' <summary>
	''' Declared WithEvents so this partial class can handle the toolbar manager's events.
	''' </summary>
	Private WithEvents m_oToolbarManager As UltraToolbarsManager
	Private m_oResMgr As System.Resources.ResourceManager
	Private m_oValForm As CscValidationForm
	Private WithEvents m_oFrmTabOrder As frmTabOrder
	Private m_oClass As CscClass

	Private m_ParentSize As Size
	Private m_oSelectedGroup As ValGroup
	Private m_StartPoint As Point
	Private m_Rect As Rectangle

#End Region

#Region "Events"

	Public Event AllowZone As AllowZoneEventHandler 'Invoker for ImageViewer.AllowZone

	Public Event FieldDeleted As FieldDeletedEventHandler
	Public Event ViewerDeleted As ViewerDeletedEventHandler
	Public Event FieldAdded As FieldAddedEventHandler
	Public Event ViewerAdded As ViewerAddedEventHandler

	Public Event FieldLabelAdded As FieldLabelAddedEventHandler            'Fired by ValFieldLabel
	Public Event FieldLabelDeleted As FieldLabelDeletedEventHandler

	Public Event Modified As ModifiedEventHandler

	Public Event ValItemSelected As ValItemSelectedEventHandler
	Public Event ValItemSelectedPropertyChanged As ValItemSelectedPropertyChangedEventHandler
	Public Event ItemInGroupSelected As ItemInGroupSelectedEventHandler

	Public Event MoveStuffFromGroupTo As MoveStuffFromGroupToEventHandler

	Public Event ActiveLanguageChanged As ActiveLanguageChangedEventHandler

#End Region

#Region "Properties"

	''' <summary>
	''' Returns the labels of whichever container the current mode names. It returns Nothing for an
	''' unset mode, so callers depend on Init having run first.
	''' </summary>
	Private ReadOnly Property ValidationLabels() As CscValidationLabels
		Get
			If m_ContainerMode = ContainerMode.cmGroup Then
				Return m_oValGroup.ValidationLabels
			ElseIf m_ContainerMode = ContainerMode.cmFolder Then
				Return m_oValPanel.ValidationLabels
			ElseIf m_ContainerMode = ContainerMode.cmTab Then
				Return m_oValTab.ValidationLabels
			Else
				Return Nothing
			End If
		End Get
	End Property

	Private ReadOnly Property ValidationFieldLabels() As CscValidationFieldLabels
		Get
			If m_ContainerMode = ContainerMode.cmGroup Then
				Return m_oValGroup.ValidationFieldLabels
			ElseIf m_ContainerMode = ContainerMode.cmFolder Then
				Return m_oValPanel.ValidationFieldLabels
			ElseIf m_ContainerMode = ContainerMode.cmTab Then
				Return m_oValTab.ValidationFieldLabels
			Else
				Return Nothing
			End If
		End Get
	End Property

	Private ReadOnly Property ValidationButtons() As CscValidationButtons
		Get
			If m_ContainerMode = ContainerMode.cmGroup Then
				Return m_oValGroup.ValidationButtons
			ElseIf m_ContainerMode = ContainerMode.cmFolder Then
				Return m_oValPanel.ValidationButtons
			ElseIf m_ContainerMode = ContainerMode.cmTab Then
				Return m_oValTab.ValidationButtons
			Else
				Return Nothing
			End If
		End Get
	End Property

	Private ReadOnly Property ValidationFields() As CscValidationFields
		Get
			If m_ContainerMode = ContainerMode.cmGroup Then
				Return m_oValGroup.ValidationFields
			ElseIf m_ContainerMode = ContainerMode.cmFolder Then
				Return m_oValPanel.ValidationFields
			ElseIf m_ContainerMode = ContainerMode.cmTab Then
				Return m_oValTab.ValidationFields
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Groups can hold no nested groups, so group mode returns Nothing here; AddDesignItems and
	''' DeleteSelectedItems both test the mode before using this.
	''' </summary>
	Private ReadOnly Property ValidationGroups() As CscValidationGroups
		Get
			If m_ContainerMode = ContainerMode.cmFolder Then
				Return m_oValPanel.ValidationGroups
			ElseIf m_ContainerMode = ContainerMode.cmTab Then
				Return m_oValTab.ValidationGroups
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' A folder panel has no viewers, so folder mode returns Nothing and AddDesignItems skips
	''' viewers there.
	''' </summary>
	Private ReadOnly Property ValidationViewers() As CscValidationViewers
		Get
			If m_ContainerMode = ContainerMode.cmGroup Then
				Return m_oValGroup.ValidationViewers
			ElseIf m_ContainerMode = ContainerMode.cmTab Then
				Return m_oValTab.ValidationViewers
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Only tabs own tables; every other mode returns Nothing, which is why the table paths are
	''' limited to tab mode.
	''' </summary>
	Private ReadOnly Property ValidationTables() As CscValidationTables
		Get
			If m_ContainerMode = ContainerMode.cmTab Then
				Return m_oValTab.ValidationTables
			Else
				Return Nothing
			End If
		End Get
	End Property

#End Region

#Region " Public/Friend Functions "

	Public Sub SetClass(ByVal oClass As CscClass)
		m_oClass = oClass
	End Sub

	Public Sub SetValidationForm(ByVal oValForm As CscValidationForm)
		m_oValForm = oValForm
	End Sub

	Private Sub SetValidationFolder(ByVal oValFolder As CscFolderDef)
		m_oFolder = oValFolder
	End Sub

	Public Sub SetParentSize(ByVal s As Size)
		m_ParentSize = s
	End Sub

#Region "Init Functions"

	''' <summary>
	''' Each Init overload sets the mode before storing the container, because DoInit reads the
	''' collections through the mode-dependent properties.
	''' </summary>
	Public Sub Init(ByVal oTab As CscValidationTab, ByVal oTBM As UltraToolbarsManager, ByVal oResMgr As System.Resources.ResourceManager)
		m_ContainerMode = ContainerMode.cmTab
		m_oToolbarManager = oTBM
		m_oResMgr = oResMgr

		m_oValTab = oTab
		m_oValGroup = Nothing

		DoInit(False)

	End Sub

	''' <summary>
	''' The folder's validation panel is stored as well as the folder, because folder-mode
	''' collections are read from the panel.
	''' </summary>
	Public Sub Init(ByVal oFolder As CscFolderDef, ByVal oTBM As UltraToolbarsManager, ByVal oResMgr As System.Resources.ResourceManager)

		m_ContainerMode = ContainerMode.cmFolder
		m_oToolbarManager = oTBM
		m_oResMgr = oResMgr

		m_oValPanel = oFolder.FolderValidationPanel
		m_oFolder = oFolder
		m_oValGroup = Nothing

		DoInit(False)

	End Sub

	Public Sub Init(ByVal oValGroup As CscValidationGroup, ByVal oTBM As UltraToolbarsManager, ByVal oResMgr As System.Resources.ResourceManager)
		m_ContainerMode = ContainerMode.cmGroup
		m_oToolbarManager = oTBM
		m_oResMgr = oResMgr

		m_oValGroup = oValGroup

		DoInit(False)
	End Sub

	''' <summary>
	''' Group mode that also keeps a reference to the surrounding folder validation panel.
	''' </summary>
	Public Sub Init(ByVal oValGroup As CscValidationGroup, ByVal oValPanel As CscFolderValidationPanel, ByVal oTBM As UltraToolbarsManager, ByVal oResMgr As System.Resources.ResourceManager)

		m_ContainerMode = ContainerMode.cmGroup
		m_oToolbarManager = oTBM
		m_oResMgr = oResMgr

		m_oValGroup = oValGroup
		m_oValPanel = oValPanel

		DoInit(False)
	End Sub

#End Region

	''' <summary>
	''' Tells listeners the project's active language first, then rebuilds the items. It passes True
	''' to the removal step, whereas each Init overload passes False.
	''' </summary>
	Public Sub RefreshDesign()

		RaiseEvent ActiveLanguageChanged(g_oProject.ActiveLanguage)
		DoInit(True)
	End Sub

	''' <summary>
	''' The panel stays hidden while the old items are removed and the new ones added, so partial
	''' layouts are not shown. Anchoring resumes only after the panel is visible again.
	''' </summary>
	Private Sub DoInit(ByVal bRemoveOnlyControls As Boolean)
		Me.Visible = False
		RemoveDesignItems(bRemoveOnlyControls)
		AddDesignItems()

		Me.Visible = True
		ResumeAnchoring()
	End Sub

	''' <summary>
	''' Rebuilds controls in a fixed order: labels, field labels, buttons and fields for every mode,
	''' then viewers (not for folders), groups (not for groups) and tables (only for tabs). The mode
	''' guards match the properties that return Nothing.
	''' </summary>
	Private Sub AddDesignItems()
		Dim i As Integer
		Dim oGroup As ValGroup
		Dim oValidationGroup As CscValidationGroup

		For i = 0 To ValidationLabels.Count - 1
			AddLabel(ValidationLabels.ItemByIndex(i), False)
		Next

		For i = 0 To ValidationFieldLabels.Count - 1
			AddFieldLabel(ValidationFieldLabels.ItemByIndex(i), False)
		Next

		For i = 0 To ValidationButtons.Count - 1
			AddButton(ValidationButtons.ItemByIndex(i), False)
		Next

		For i = 0 To ValidationFields.Count - 1
			AddField(ValidationFields.ItemByIndex(i), False)
		Next

		If m_ContainerMode <> ContainerMode.cmFolder Then
			For i = 0 To ValidationViewers.Count - 1
				AddViewer(ValidationViewers.ItemByIndex(i), False)
			Next                                                ' i
		End If

		If m_ContainerMode <> ContainerMode.cmGroup Then
			For i = 0 To ValidationGroups.Count - 1
				oGroup = AddGroup(ValidationGroups.ItemByIndex(i), False)
				oValidationGroup = ValidationGroups.ItemByIndex(i)
			Next
		End If

		If m_ContainerMode = ContainerMode.cmTab Then
			For i = 0 To ValidationTables.Count - 1
				AddTable(ValidationTables.ItemByIndex(i))
			Next
		End If

		Me.Visible = True

	End Sub

	''' <summary>
	''' Delete selected Items (if a Group is located on container it will be removed and destroyed, too)
	''' </summary>
	Public Sub DeleteSelectedItems()

		' Selected items inside the currently selected group are deleted first, through that
		' group's own designer panel.
		Dim oCtrl As Control

		If Not m_oSelectedGroup Is Nothing Then
			m_oSelectedGroup.PanelFields.DeleteSelectedItems()
		End If

		' Walks the controls from the end. RemoveControl is called inside the loop, and if it
		' takes the control out of Controls, the indexes still to be visited do not shift.
		For i As Integer = Me.Controls.Count - 1 To 0 Step -1

			oCtrl = Me.Controls(i)

			' Skips controls that are not design items, so the casts below only apply to item
			' controls.
			If Not IsItem(oCtrl) Then
				Continue For
			End If

			If CType(oCtrl, ValItem).GetSelected() = True Then
				If IsField(oCtrl) Then

					Dim oField As ValField
					oField = oCtrl

					' The model entry is removed by its index before the event is raised and the
					' control removed. The event name is "FieldTool_" followed by the field name.
					ValidationFields.Remove(oField.GetValidationField.Index)
					RaiseEvent FieldDeleted("FieldTool_" & oField.GetValidationField.FieldName)
					RemoveControl(oCtrl, True)

				ElseIf (IsTable(oCtrl) And m_ContainerMode = ContainerMode.cmTab) Then

					' KTA-1028 Removed grid from tab so container is a tab
					Dim oGrid As ValGrid
					oGrid = oCtrl
					' A table also has its anchor removed before the control goes. It is reported
					' through FieldDeleted, just as a field is.
					ValidationTables.Remove(oGrid.GetValidationTable.Index)
					RemoveAnchor(oCtrl)
					RaiseEvent FieldDeleted("FieldTool_" & oGrid.GetValidationTable.FieldName)
					RemoveControl(oCtrl, True)
				ElseIf IsViewer(oCtrl) Then

					Dim oViewer As ValViewer
					oViewer = oCtrl
					ValidationViewers.Remove(oViewer.GetValidationViewer.Index)
					RaiseEvent ViewerDeleted("ViewerTool_" & oViewer.GetValidationViewer.FieldName)
					RemoveControl(oCtrl, True)

				ElseIf IsLabel(oCtrl) Then

					Dim oLabel As ValLabel
					oLabel = oCtrl
					' Labels and buttons are removed without raising any event.
					ValidationLabels.Remove(oLabel.GetValidationLabel.Index)
					RemoveControl(oCtrl, True)
				ElseIf IsFieldLabel(oCtrl) Then

					Dim oFieldLabel As ValFieldLabel
					oFieldLabel = oCtrl
					ValidationFieldLabels.Remove(oFieldLabel.GetValidationFieldLabel.Index)
					RaiseEvent FieldLabelDeleted("FieldLabelTool_" & oFieldLabel.GetValidationFieldLabel.FieldName)
					RemoveControl(oCtrl, True)
				ElseIf IsButton(oCtrl) Then

					Dim oButton As ValButton
					oButton = oCtrl
					ValidationButtons.Remove(oButton.GetValidationButton.Index)
					RemoveControl(oCtrl, True)
				ElseIf (IsGroup(oCtrl) And m_ContainerMode <> ContainerMode.cmGroup) Then

					Dim oValGroup = CType(oCtrl, ValGroup)
					' Clears the nested group panel's controls before the group is taken out of
					' the groups collection, so its child items go together with the group.
					oValGroup.PanelFields.RemoveDesignItems(False)
					ValidationGroups.Remove(oValGroup.GetValidationGroup.Index)
					RemoveControl(oCtrl, True)
				End If
			Else
				' An unselected group can still hold selected children, so the delete request is
				' passed down to its panel.
				If IsGroup(oCtrl) Then
					CType(oCtrl, ValGroup).PanelFields.DeleteSelectedItems()
				End If
			End If

		Next

	End Sub

	''' <summary>
	''' Get CscValidationTab where these panel fields are located on
	''' </summary>
	Public Function GetTab() As CscValidationTab
		' Returns the tab last given to the tab Init overload; the folder and group overloads do
		' not reset it.
		Return m_oValTab
	End Function

	''' <summary>
	''' Get CscValidationGroup where these panel fields are located on
	''' </summary>
	Public Function GetGroup() As CscValidationGroup
		Return m_oValGroup
	End Function

#End Region

End Class
