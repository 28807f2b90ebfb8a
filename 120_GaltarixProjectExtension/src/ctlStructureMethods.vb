' A document-review settings tab loads review options and the list of structure methods from a
' CscProject into check boxes, an option set and a grid, and writes the options back when Save is
' called. Initialize stores the project and copies the custom key and menu flags, then
' RefreshSettings fills the controls while m_bDuringLoad holds back change events. Adding,
' renaming and removing structure methods changes the project's StructureMethods at once and
' raises SettingsChanged, so Save does not handle them. The hotkey dialog edits menu customisation
' and caption localizations held in fields, and Save rebuilds the project's single main menu from
' those captions.
Imports System.ComponentModel
Imports System.Math
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolTip
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.TransConf.Repository.Interface
Imports Galtarix.Cascade.Extensions
Imports Galtarix.OEM

''' <summary>
''' The host drives the tab through IProjectSettingsTabViewModel: Initialize first, then Save to
''' commit and AreChangesIrreversible to ask about irreversible changes.
''' </summary>
Public Class ctlStructureMethods
    Implements IProjectSettingsTabViewModel
#Region "Variables"
    Private m_Project As CscProject
    ''' <summary>
    ''' True only while RefreshSettings fills the controls, so setting them from code does not raise
    ''' SettingsChanged or open the hotkey dialog.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Replaced by the dialog's result in btnHotkeys_Click; the original is handed to the dialog
    ''' only as a clone.
    ''' </summary>
    Private m_MenuCustomisation As MenuCustomization
    ''' <summary>
    ''' Index 0 holds the main menu caption and each later entry a submenu caption; it is loaded
    ''' from the project only while empty, so a reload keeps captions already edited here.
    ''' </summary>
    Private m_CustomMenuLocalizations As New List(Of CscLocalizations)
    ''' <summary>
    ''' Pending value taken from the project in Initialize, changed only by the hotkey dialog and
    ''' written back in SaveChangesBackToProject.
    ''' </summary>
    Private m_AllowCustomKeycodes As Boolean
    Private m_AllowCustomMenu As Boolean
#End Region
#Region "events"
    ''' <summary>
    ''' Raised whenever the user changes something, so the host can mark the project as modified.
    ''' </summary>
    Public Event SettingsChanged()
    ''' <summary>
    ''' Raised only when the hotkey dialog reports an irreversible change.
    ''' </summary>
    Public Event SettingsChangedProjectLanguages()
#End Region
#Region "constructor"
    Public Sub New()
        MyBase.New()
        'This code is needed by Microsoft Windows Forms Designer
        InitializeComponent()

        ' WinForms accepts Color.Transparent as BackColor only when SupportsTransparentBackColor
        ' is set, so this must come before the next line.
        SetStyle(ControlStyles.SupportsTransparentBackColor Or _
              ControlStyles.UserPaint, True)
        Me.BackColor = System.Drawing.Color.Transparent

        chkForceValid.Text = ctlStructureMethods_lng.AllowForceValid
        gbGeneral.Text = ctlStructureMethods_lng.DocumentReviewSettings

        Dim ttiInfo = New UltraToolTipInfo(ctlStructureMethods_lng.AllowForceValidTooltip,
                   ToolTipImage.Info, ctlStructureMethods_lng.AllowForceValid, DefaultableBoolean.True)

        UltraToolTipManager1.SetUltraToolTip(chkForceValid, ttiInfo)

        Dim ttiConfidenceInfo = New UltraToolTipInfo(ctlStructureMethods_lng.DisplayConfidenceTooltip,
                   ToolTipImage.Info, ctlStructureMethods_lng.DisplayConfidence, DefaultableBoolean.True)
        UltraToolTipManager1.SetUltraToolTip(chkDisplayConfidence, ttiConfidenceInfo)

        Dim ttiAutoNavInfo = New UltraToolTipInfo(ctlStructureMethods_lng.AutomaticNavigationTooltip,
           ToolTipImage.Info, ctlStructureMethods_lng.AutomaticNavigation, DefaultableBoolean.True)
        UltraToolTipManager1.SetUltraToolTip(lblAutoNav, ttiAutoNavInfo)
    End Sub
#End Region

#Region "public functions"
    ''' <summary>
    ''' Takes the two custom flags before RefreshSettings, because the hotkey dialog and Save read
    ''' them from the fields rather than from the project.
    ''' </summary>
    Public Sub Initialize(project As CscProject, ioem As IOEM_ProjectBuilder, projectType As ProjectType) Implements IProjectSettingsTabViewModel.Initialize
        m_Project = project
        m_AllowCustomKeycodes = m_Project.DocumentReviewAllowCustomKeys
        m_AllowCustomMenu = m_Project.DocumentReviewAllowCustomMenu
        RefreshSettings()
    End Sub

    ''' <summary>
    ''' Irreversible changes are reported through SettingsChangedProjectLanguages instead, so this
    ''' always answers False.
    ''' </summary>
    Public Function AreChangesIrreversible() As Boolean Implements IProjectSettingsTabViewModel.AreChangesIrreversible
        Return False
    End Function

    Public Sub Save() Implements IProjectSettingsTabViewModel.Save
        SaveChangesBackToProject()
    End Sub

    ''' <summary>
    ''' Can be called again later; the flag is set around the whole reload so the control handlers
    ''' stay silent while values are assigned.
    ''' </summary>
    Public Sub RefreshSettings()
        m_bDuringLoad = True
        'Get Initial Values from project
        InitControlsFromProject()
        If MpsMethodList.ListCount > 0 Then
            MpsMethodList.Selected(0) = True
        End If
        m_bDuringLoad = False

    End Sub

    Public Property MenuCustomisation As MenuCustomization
        Get
            Return m_MenuCustomisation
        End Get
        Set
            m_MenuCustomisation = Value
        End Set
    End Property
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' The project entry is looked up by the row's ItemDataString, which holds the method name, and
    ''' SettingsChanged is raised only when the dialog returns True.
    ''' </summary>
    Private Sub ShowCurrentProperties()
        m_Project.HideScriptWindow()
        If MpsMethodList.ListIndex >= 0 Then

            Dim ObjStructureMethod As CscStructureMethod
            ObjStructureMethod = m_Project.StructureMethods.ItemByName(MpsMethodList.ItemDataString(MpsMethodList.ListIndex))

            If dlgStructureMethod.Display(ObjStructureMethod, m_Project, Me) Then
                RaiseEvent SettingsChanged()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns sName when it is free, otherwise appends a counter from 1 upward: if "X" and "X1"
    ''' exist, "X1" is tried and found, then "X2" is returned.
    ''' </summary>
    Private Function GetUniqueName(sName As String) As String
        Dim sU As String, j%

        If Not m_Project.StructureMethods.ItemExists(sName) Then
            GetUniqueName = sName
            Exit Function
        End If

        Dim bExist As Boolean = False
        j = 1

        Do
            sU = sName & j.ToString
            j = j + 1
            bExist = m_Project.StructureMethods.ItemExists(sU)
        Loop Until bExist = False

        GetUniqueName = sU
        Exit Function
    End Function


    ''' <summary>
    ''' Maps optAutoNav back to two project values: index 0 turns navigation off, 1 selects project
    ''' mode and 2 keying mode; with index 0 the mode is still written as keying mode.
    ''' </summary>
    Private Sub SaveChangesBackToProject()

        m_Project.DocumentReviewAllowForce = chkForceValid.Checked

        m_Project.DocumentReviewAllowCustomKeys = m_AllowCustomKeycodes

        m_Project.DocumentReviewAllowCustomMenu = m_AllowCustomMenu

        m_Project.DocumentReviewShowConfidence = chkDisplayConfidence.Checked

        m_Project.DocumentReviewAutomaticNavigation = optAutoNav.CheckedIndex <> 0
        If optAutoNav.CheckedIndex = 1 Then
            m_Project.DocumentReviewAutomaticNavigationMode = CscAutoNavMode.CscAutoNavModeProject
        Else
            m_Project.DocumentReviewAutomaticNavigationMode = CscAutoNavMode.CscAutoNavModeKeyingMode
        End If

        ' Cleared in every case, so an empty caption list removes any menus the project had.
        m_Project.DocumentReviewMainMenus.Clear()
        ' With three captions, for example, this builds one main menu from entry 0 and two
        ' submenus from entries 1 and 2, each keyed by its caption's Default text.
        If m_CustomMenuLocalizations.Count > 0 Then
            Dim CaptionLoc As CscLocalizations = m_CustomMenuLocalizations(0)

            Dim mainmenu As CscMainMenu = New CscMainMenu
            mainmenu.Key = CaptionLoc.Default

            mainmenu.SetCaptionLocalizations(CaptionLoc)
            m_Project.DocumentReviewMainMenus.Add(mainmenu)
            'Add Subs
            For lngIdx As Integer = 1 To m_CustomMenuLocalizations.Count - 1
                CaptionLoc = m_CustomMenuLocalizations(lngIdx)

                Dim oSub As CscSubMenu = New CscSubMenu
                oSub.Key = CaptionLoc.Default
                oSub.SetCaptionLocalizations(CaptionLoc)

                mainmenu.SubMenus.Add(oSub)
            Next

        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the grid from scratch and sets the controls from the project; it is run only by
    ''' RefreshSettings with m_bDuringLoad set.
    ''' </summary>
    Private Sub InitControlsFromProject()
        Dim lngIdx As Integer
        Dim ObjStructureMethod As CscStructureMethod
        Dim lngRowIdx As Integer

        MpsMethodList.Clear()

        MpsMethodList.Columns = 2
        MpsMethodList.OpenEnded = True
        MpsMethodList.ColumnText(0) = ctlStructureMethods_lng.Name
        MpsMethodList.ColumnText(1) = ctlStructureMethods_lng.Type
        MpsMethodList.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.ROWHEADERAPPEARANCECONSTANTS_NOROWHEADERS
        chkForceValid.Checked = m_Project.DocumentReviewAllowForce
        chkDisplayConfidence.Checked = m_Project.DocumentReviewShowConfidence
        ' Reverse of the mapping in SaveChangesBackToProject: off gives index 0, project mode 1,
        ' any other mode 2.
        If m_Project.DocumentReviewAutomaticNavigation = True Then
            If m_Project.DocumentReviewAutomaticNavigationMode = CscAutoNavMode.CscAutoNavModeProject Then
                optAutoNav.CheckedIndex = 1
            Else
                optAutoNav.CheckedIndex = 2
            End If
        Else
            optAutoNav.CheckedIndex = 0
        End If

        For lngIdx = 0 To m_Project.StructureMethods.Count - 1
            ObjStructureMethod = m_Project.StructureMethods.Item(lngIdx)
            ' Column 0 shows the name for inline editing, and ItemDataString keeps the name as
            ' stored in the project for later lookups.
            lngRowIdx = MpsMethodList.AddItem(ObjStructureMethod.Name)
            MpsMethodList.CellText(lngRowIdx, 1) = ObjStructureMethod.TypeDisplayName
            MpsMethodList.ItemDataString(lngRowIdx) = ObjStructureMethod.Name
        Next

        UpdateButtonStates()
        ' Same loading as in btnHotkeys_Click; cloned captions are used so edits here do not touch
        ' the project's menu until Save.
        If m_CustomMenuLocalizations.Count = 0 AndAlso m_Project.DocumentReviewMainMenus.Count > 0 Then
            'load the first main menu only, we ignore the other ones
            Dim mainmenu As CscMainMenu = m_Project.DocumentReviewMainMenus.ItemByIndex(0)
            m_CustomMenuLocalizations.Add(mainmenu.CaptionLocalizations.GetClone)

            For lngIdx = 0 To mainmenu.SubMenus.Count - 1
                Dim submenu As CscSubMenu = mainmenu.SubMenus.ItemByIndex(lngIdx)
                m_CustomMenuLocalizations.Add(submenu.CaptionLocalizations.GetClone)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Remove, Rename and Properties all need a row, so they are enabled only when the grid has
    ''' one.
    ''' </summary>
    Private Sub UpdateButtonStates()
        If MpsMethodList.ListCount > 0 Then
            btnRemove.Enabled = True
            btnRename.Enabled = True
            btnProperties.Enabled = True
        Else
            btnRemove.Enabled = False
            btnRename.Enabled = False
            btnProperties.Enabled = False
        End If
    End Sub
#End Region

#Region "GUI Event Handlers"

    ''' <summary>
    ''' Checks run in order: empty name, then underscore or space, then a clash with another method;
    ''' setting e.cancel rejects the typed text.
    ''' </summary>
    Private Sub MpsMethodList_AfterEdit(sender As Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles MpsMethodList.AfterEdit
        Dim oldname As String = MpsMethodList.ItemDataString(e.index)
        Dim newname As String = e.newString
        If Len(newname) = 0 Then
            MsgBox(ctlStructureMethods_lng.EmptyName, MsgBoxStyle.OkOnly, MsgBoxTitle)
            e.cancel = True
            Exit Sub
        End If

        If InStr(newname, "_") > 0 Or InStr(newname, " ") > 0 Then
            MsgBox(ctlStructureMethods_lng.InvalidChars, MsgBoxStyle.OkOnly, MsgBoxTitle)
            e.cancel = True
            Exit Sub
        End If

        ' An unchanged name does nothing; a real rename is applied to the project immediately and
        ' ItemDataString is updated so later lookups find the new name.
        If oldname <> newname Then
            If m_Project.StructureMethods.ItemExists(newname) Then
                e.cancel = True
                MsgBox(String.Format(ctlStructureMethods_lng.MethodExists, newname), MsgBoxStyle.OkOnly, MsgBoxTitle)
                Exit Sub
            End If

            m_Project.StructureMethods.Rename(oldname, newname)
            MpsMethodList.ItemDataString(e.index) = newname

            MsgBox(String.Format(ctlStructureMethods_lng.ScriptMethodChanged, oldname), MsgBoxStyle.OkOnly, MsgBoxTitle)
            RaiseEvent SettingsChanged()
        End If
    End Sub

    ''' <summary>
    ''' A second click on the name column of a row starts inline editing; the type column is never
    ''' edited.
    ''' </summary>
    Private Sub MpsMethodList_ItemClickAgain(sender As Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles MpsMethodList.ItemClickAgain
        If e.index >= 0 And e.colNum = 0 Then
            MpsMethodList.StartEdit(e.index, e.colNum)
        End If
    End Sub

    Private Sub MpsMethodList_ItemDblClick(sender As Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles MpsMethodList.ItemDblClick
        ShowCurrentProperties()
    End Sub

    ''' <summary>
    ''' Starts the same inline edit on column 0 that MpsMethodList_AfterEdit then checks.
    ''' </summary>
    Private Sub btnRename_Click(sender As Object, e As EventArgs) Handles btnRename.Click
        If MpsMethodList.ListIndex >= 0 Then
            Try
                MpsMethodList.StartEdit(MpsMethodList.ListIndex, 0)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        Dim sName As String
        If MpsMethodList.ListIndex >= 0 Then
            sName = MpsMethodList.ItemDataString(MpsMethodList.ListIndex)
            ' Only Yes deletes; No and Cancel both leave the method in place.
            If MsgBox(String.Format(ctlStructureMethods_lng.Delete, sName), MsgBoxStyle.YesNoCancel, MsgBoxTitle) = MsgBoxResult.Yes Then
                Try
                    ' The project entry is removed first, so if RemoveByName throws, the grid row
                    ' stays and the message is shown.
                    m_Project.StructureMethods.RemoveByName(sName)
                    MpsMethodList.RemoveItem(MpsMethodList.ListIndex)
                    UpdateButtonStates()
                    RaiseEvent SettingsChanged()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information, MsgBoxTitle)
                End Try
            End If
        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim ObjStructureMethod As CscStructureMethod
        Dim sDialog As String = ""
        Dim lngRowIdx As Integer

        ObjStructureMethod = New CscStructureMethod
        ' The offered default is made unique, but the user can type any name, so it is checked
        ' again below.
        sDialog = InputDialog.InputBox(ctlStructureMethods_lng.INFO_EnterName, MsgBoxTitle, GetUniqueName(ctlStructureMethods_lng.DefaultMethodName))
        ' In VB a String compared with Nothing also equals "", so a cancelled or blank entry ends
        ' here.
        If sDialog = Nothing OrElse sDialog.Length = 0 Then Exit Sub

        If m_Project.StructureMethods.ItemExists(sDialog) Then
            MsgBox(String.Format(ctlStructureMethods_lng.MethodExists, sDialog), MsgBoxStyle.Exclamation, MsgBoxTitle)
            Exit Sub
        End If

        ObjStructureMethod.Name = sDialog

        Try
            ' The method goes into the project before the grid, so a failed Add leaves the grid
            ' unchanged.
            m_Project.StructureMethods.Add(ObjStructureMethod)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, MsgBoxTitle)
            Exit Sub
        End Try

        lngRowIdx = MpsMethodList.AddItem(sDialog)
        MpsMethodList.CellText(lngRowIdx, 1) = ObjStructureMethod.TypeDisplayName
        MpsMethodList.ItemDataString(lngRowIdx) = sDialog

        ' Selects the new row so ShowCurrentProperties opens it straight away.
        MpsMethodList.ListIndex = lngRowIdx
        MpsMethodList.Selected(lngRowIdx) = True
        UpdateButtonStates()
        RaiseEvent SettingsChanged()
        ShowCurrentProperties()

    End Sub

    Private Sub btnProperties_Click(sender As Object, e As EventArgs) Handles btnProperties.Click
        ShowCurrentProperties()
    End Sub

    Private Sub btnHotkeys_Click(sender As Object, e As EventArgs) Handles btnHotkeys.Click
        ' Ignored during loading.
        If Not m_bDuringLoad Then
            Dim d As New frmCustomizeHotkeys

            ' ClearLocalizations runs on the kept object before cloning, and the dialog edits only
            ' the clone, so leaving the dialog without accepting keeps the field as it was.
            If m_MenuCustomisation IsNot Nothing Then
                m_MenuCustomisation.ClearLocalizations()
                d.MenuCustomization = CType(m_MenuCustomisation.Clone(), MenuCustomization)
            Else
                'remove the menu if its not used any more
                d.MenuCustomization = Nothing
                ' With no customisation the project's main menus are cleared right away, not on
                ' Save.
                If m_Project.DocumentReviewMainMenus.Count > 0 Then
                    m_Project.DocumentReviewMainMenus.Clear()
                End If
            End If

            If m_CustomMenuLocalizations.Count = 0 AndAlso m_Project.DocumentReviewMainMenus.Count > 0 Then
                'load the first main menu only, we ignore the other ones
                Dim mainmenu As CscMainMenu = m_Project.DocumentReviewMainMenus.ItemByIndex(0)
                m_CustomMenuLocalizations.Add(mainmenu.CaptionLocalizations.GetClone)

                For lngIdx As Integer = 0 To mainmenu.SubMenus.Count - 1
                    Dim submenu As CscSubMenu = mainmenu.SubMenus.ItemByIndex(lngIdx)
                    m_CustomMenuLocalizations.Add(submenu.CaptionLocalizations.GetClone)
                Next

            End If

            d.CustomMenuLocalizations = m_CustomMenuLocalizations

            d.AllowCustomKeycodes = m_AllowCustomKeycodes
            d.AllowCustomMenu = m_AllowCustomMenu

            d.ProjectPath = m_Project.FileName
            d.Project = m_Project
            ' Results are taken when the dialog returns OK, and also when it made an irreversible
            ' change, whatever button closed it.
            If d.ShowDialog() = System.Windows.Forms.DialogResult.OK Or d.CtlCustomizeHotkeys1.ChangedIrreversible Then
                m_MenuCustomisation = d.MenuCustomization
                ' The last custom menu is the one marked as upgraded, and only when it is of the
                ' custom type.
                Dim mainmenu = m_MenuCustomisation.CustomMenues(m_MenuCustomisation.CustomMenues.Count - 1)
                If mainmenu.Type = Galtarix.Shared.MainMenu.eToolType.eCustom Then
                    mainmenu.Upgraded = True
                End If
                m_AllowCustomKeycodes = d.AllowCustomKeycodes
                m_AllowCustomMenu = d.AllowCustomMenu
                m_CustomMenuLocalizations = d.CustomMenuLocalizations

                ' Both checks are independent, so one dialog session can raise both events.
                If d.CtlCustomizeHotkeys1.Changed Then
                    RaiseEvent SettingsChanged()
                End If
                If d.CtlCustomizeHotkeys1.ChangedIrreversible Then
                    RaiseEvent SettingsChangedProjectLanguages()
                End If
            End If
            d.Dispose()
            d = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The Nothing check covers events fired before Initialize, and the load flag covers values set
    ''' by InitControlsFromProject.
    ''' </summary>
    Private Sub chkForceValid_CheckedChanged(sender As Object, e As EventArgs) Handles chkForceValid.CheckedChanged
        If Not m_Project Is Nothing Then
            If Not m_bDuringLoad Then
                RaiseEvent SettingsChanged()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same guards as chkForceValid_CheckedChanged.
    ''' </summary>
    Private Sub chkDisplayConfidence_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisplayConfidence.CheckedChanged
        If Not m_Project Is Nothing Then
            If Not m_bDuringLoad Then
                RaiseEvent SettingsChanged()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same guards; any change of the selected navigation option marks the settings changed.
    ''' </summary>
    Private Sub optAutoNav_ValueChanged(sender As Object, e As EventArgs) Handles optAutoNav.ValueChanged
        If Not m_Project Is Nothing Then
            If Not m_bDuringLoad Then
                RaiseEvent SettingsChanged()
            End If
        End If
    End Sub
#End Region

End Class
