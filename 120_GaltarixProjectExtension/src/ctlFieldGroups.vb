' A panel of field groups that wraps a clsFieldGroupArray and hands almost all display work to it.
' DisplayFields builds a new array each time it is called, so it must run before most public
' methods, several of which use m_oFieldGroups without a null check. Changes raised by the
' project's FieldGroups object are mirrored into the display through the handlers in the Project
' Fieldgroups region. The On* methods re-raise calls as this control's events. A right-click
' stores the clicked field and opens a popup menu, and a menu click raises a properties event for
' that stored field.
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Transformation.Product.Extensions
Imports Galtarix.Transformation.Product.UIPlugins.FieldPanel.Interfaces

Public Class ctlFieldGroups

    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' InitializeComponent must run first because LocalizeMenus reads tools from utmFieldGroups,
    ''' which exists only after the designer code has created it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.LocalizeMenus()
        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Stays Nothing until the first DisplayFields call and is replaced on every later call.
    ''' Methods that use it without a guard throw a NullReferenceException if they are called before
    ''' then.
    ''' </summary>
    Private m_oFieldGroups As clsFieldGroupArray
    Private m_oClass As CscClass
    ''' <summary>
    ''' Set to True while DisplayFields, DisplayXDocFieldValues or DisplayExtractionFieldValues
    ''' fills the controls, and set back to False once they return.
    ''' </summary>
    Private m_bOnInit As Boolean = False
    Private m_bAllowFieldEditing As Boolean
    Private m_bAllowDeleteFieldContents As Boolean
    ''' <summary>
    ''' These two flags start from the DisplayFields arguments and are updated by
    ''' ShowExtractionFields and ShowXDocFields, but only while an array exists.
    ''' </summary>
    Private m_ShowExtractionFields As Boolean
    Private m_ShowXDocFields As Boolean
    ''' <summary>
    ''' Because this field is declared WithEvents, assigning it in DisplayFields moves the Handles
    ''' methods below off the previous FieldGroups object and onto the new one.
    ''' </summary>
    Private WithEvents m_oProjectFieldGroups As Galtarix.ProjectExtension.FieldGroups
    ''' <summary>
    ''' Set by OnDisplayContextMenu and read by utmFieldGroups_ToolClick. It keeps the last
    ''' right-clicked field after the menu closes and is Nothing if no menu was ever opened.
    ''' </summary>
    Private m_PopupField As Galtarix.ProjectExtension.Field

    Public Event FieldEnter(ByVal sFieldName As String)
    Public Event ExtractionFieldEnter(ByVal sFieldName As String)
    Public Event FieldLeave(ByVal sFieldName As String, ByVal sFieldValue As String)
    Public Event FieldSuppressTrainingChanged(ByVal sFieldName As String, ByVal bSuppress As Boolean)
    Public Event ExtractionFieldLeave(ByVal sFieldName As String)
    Public Event DisplayFieldProperties(ByVal oField As Galtarix.ProjectExtension.Field)
    Public Event DisplayLocatorProperties(ByVal oField As Galtarix.ProjectExtension.Field)

#Region " Public Methods "

    ''' <summary>
    ''' This method and many below forward straight to m_oFieldGroups with no null check, so they
    ''' require an earlier DisplayFields call.
    ''' </summary>
    Public Sub RefreshTableLabels()

        m_oFieldGroups.RefreshTableLabels()

    End Sub

    Public Sub InsertField(ByVal sGroupName As String, ByVal oField As Galtarix.ProjectExtension.Field, ByVal oParent As System.Windows.Forms.Form)

        m_oFieldGroups.InsertField(sGroupName, oField, oParent)

    End Sub

    Public Sub InsertFieldGroup(ByVal oFieldGroup As Galtarix.ProjectExtension.FieldGroup, ByVal oParent As System.Windows.Forms.Form)

        m_oFieldGroups.InsertFieldGroup(oFieldGroup, oParent)

    End Sub

    Public Sub DeleteField(ByVal sGroupName As String, ByVal sFieldName As String)

        m_oFieldGroups.DeleteField(sGroupName, sFieldName)

    End Sub

    Public Sub DeleteFieldGroup(ByVal sGroupName As String)

        m_oFieldGroups.DeleteFieldGroup(sGroupName)

    End Sub

    Public Sub RenameField(ByVal sGroupName As String, ByVal sOldName As String, ByVal sNewName As String)

        m_oFieldGroups.RenameField(sGroupName, sOldName, sNewName)

    End Sub

    Public Sub RenameFieldGroup(ByVal sOldName As String, ByVal sNewName As String)

        m_oFieldGroups.RenameFieldGroup(sOldName, sNewName)

    End Sub

    Public Sub RefreshGroupSequence()

        m_oFieldGroups.RefreshGroupSequence()

    End Sub

    Public Sub RefreshFieldSequence(ByVal sGroupName As String)

        m_oFieldGroups.RefreshFieldSequence(sGroupName)

    End Sub

    Public Function AllFieldsDisabled() As Boolean

        Return m_oFieldGroups.AllFieldsDisabled()

    End Function

    Public Sub ShowExtractionFields(ByVal bVal As Boolean)

        ' When nothing is displayed yet, the call is ignored and the flag is not saved, so the
        ' DisplayFields arguments set the first state.
        If m_oFieldGroups IsNot Nothing Then
            ' Save the current state to be used when field groups change.
            m_ShowExtractionFields = bVal
            m_oFieldGroups.ShowExtractionFields(bVal)
        End If

    End Sub

    Public Sub ShowXDocFields(ByVal bVal As Boolean)

        If m_oFieldGroups IsNot Nothing Then
            ' Save the current state to be used when field groups change.
            m_ShowXDocFields = bVal
            m_oFieldGroups.ShowXDocFields(bVal)
        End If

    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public Property AllowFieldEditing() As Boolean
        Get
            Return m_bAllowFieldEditing
        End Get
        Set(ByVal Value As Boolean)
            ' Before the first DisplayFields call the value is kept and applied by DisplayFields.
            m_bAllowFieldEditing = Value
            If m_oFieldGroups IsNot Nothing Then
                m_oFieldGroups.AllowFieldEditing = Value
            End If
        End Set
    End Property

    Public Sub DisplayFields(ByVal oFieldGroups As Galtarix.ProjectExtension.FieldGroups, ByVal oXDoc As CscXDocument, _
                             ByVal oProj As Galtarix.Cascade.Project.CscProject, ByVal oClass As Galtarix.Cascade.Project.CscClass, ByVal bShowExtractionFields As Boolean, ByVal bShowXDocFields As Boolean, _
                             ByVal oParent As System.Windows.Forms.Form)

        ' The old array is torn down before a new one is built. On the first call there is nothing
        ' to clear, so this step is skipped.
        If m_oFieldGroups IsNot Nothing Then
            ClearFieldGroupsArray()
        End If

        ' Handlers for project changes attach to this object from this point on, so later inserts,
        ' deletes, renames and moves act on the array built below.
        m_oProjectFieldGroups = oFieldGroups
        ' If m_oClass is Nothing, we are displaying the Document fields. If not, we are displaying Tables.
        m_oClass = oClass
        ' We may change the state when fields get removed or changed classes.
        m_ShowExtractionFields = bShowExtractionFields
        m_ShowXDocFields = bShowXDocFields
        ' The new array receives this control as its owner. The editing flag is copied before
        ' DisplayFieldGroups creates any controls.
        m_oFieldGroups = New clsFieldGroupArray(Me)
        ' Set before the controls are made, so each new control gets it (and a value set before
        ' the first DisplayFields call is applied).
        m_oFieldGroups.AllowFieldEditing = m_bAllowFieldEditing
        ' Layout stays suspended while the group controls are added, so the panel is not laid out
        ' once per control. ResumeLayout(False) then resumes without forcing an immediate layout
        ' pass.
        m_bOnInit = True
        Me.SuspendLayout()
        m_oFieldGroups.DisplayFieldGroups(oFieldGroups, oXDoc, oProj, oClass, bShowExtractionFields, bShowXDocFields, oParent)
        Me.ResumeLayout(False)
        m_bOnInit = False

    End Sub

    Public Sub DisplayXDocFieldValues(ByVal oXDocFields As Galtarix.ProjectExtension.XDocFields)

        If m_oFieldGroups IsNot Nothing Then
            ' The flag is raised around value loading just as in DisplayFields, because this step
            ' also writes into the controls.
            m_bOnInit = True
            m_oFieldGroups.DisplayXDocFieldValues(oXDocFields)
            m_bOnInit = False
        End If

    End Sub

    Public Sub DisplayExtractionFieldValues(ByVal ExtractionFields As Galtarix.ProjectExtension.XDocFields)

        If m_oFieldGroups IsNot Nothing Then
            m_bOnInit = True
            m_oFieldGroups.DisplayExtractionFieldValues(ExtractionFields)
            m_bOnInit = False
        End If

    End Sub

    Public Sub SelectNextField(ByVal sCurrentFieldName As String)

        ' Unlike ClearField or SetFieldValue, navigation does nothing when no fields are displayed
        ' yet.
        If m_oFieldGroups IsNot Nothing Then
            m_oFieldGroups.SelectNextField(sCurrentFieldName)
        End If

    End Sub

    Public Sub SelectPreviousField(ByVal sCurrentFieldName As String)

        If m_oFieldGroups IsNot Nothing Then
            m_oFieldGroups.SelectPreviousField(sCurrentFieldName)
        End If

    End Sub

    Public Sub ClearField(ByVal sFieldName As String)

        m_oFieldGroups.ClearField(sFieldName)

    End Sub

    Public Function GetFieldValue(ByVal sFieldName As String) As String

        Return m_oFieldGroups.GetFieldValue(sFieldName)

    End Function

    Public Sub ShowMenuButton(ByVal bVal As Boolean)

        m_oFieldGroups.ShowMenuButton(bVal)

    End Sub

    Public Sub ShowConfidence(ByVal bflag As Boolean)

        m_oFieldGroups.ShowConfidence(bflag)

    End Sub

    Public Sub DeactivateNonTrainableFields()

        m_oFieldGroups.DeactivateNonTrainableFields()

    End Sub

    Public Sub WriteProtectNonTrainableFields()

        m_oFieldGroups.WriteProtectNonTrainableFields()

    End Sub

    Public Sub ClearFieldValues()

        If m_oFieldGroups IsNot Nothing Then
            m_oFieldGroups.ClearFieldValues()
        End If

    End Sub

    Public Sub ClearExtractionFieldValues()

        m_oFieldGroups.ClearExtractionFieldValues()

    End Sub

    Public Sub SetFieldColor(ByVal sFieldName As String, ByVal FieldColor As System.Drawing.Color)

        m_oFieldGroups.SetFieldColor(sFieldName, FieldColor)

    End Sub

    Public Sub SetFieldValue(ByVal sFieldName As String, ByVal sFieldValue As String)

        m_oFieldGroups.SetFieldValue(sFieldName, sFieldValue)

    End Sub

    Public Sub RemoveFieldSelection()

        m_oFieldGroups.RemoveFieldSelection()

    End Sub

    Public Sub OnFieldEnter(ByVal sFieldName As String)

        RaiseEvent FieldEnter(sFieldName)

    End Sub

    Public Sub OnExtractionFieldEnter(ByVal sFieldName As String)

        RaiseEvent ExtractionFieldEnter(sFieldName)

    End Sub

    Public Sub OnFieldLeave(ByVal sFieldName As String, ByVal sFieldValue As String)

        RaiseEvent FieldLeave(sFieldName, sFieldValue)

    End Sub

    Public Sub OnFieldSuppressTrainingChanged(ByVal sFieldName As String, ByVal bSuppress As Boolean)

        RaiseEvent FieldSuppressTrainingChanged(sFieldName, bSuppress)
    End Sub


    Public Sub OnExtractionFieldLeave(ByVal sFieldName As String)

        RaiseEvent ExtractionFieldLeave(sFieldName)

    End Sub

    ''' <summary>
    ''' The field is stored before the menu opens, because the tool click that follows arrives
    ''' without any field and takes it from m_PopupField.
    ''' </summary>
    Public Sub OnDisplayContextMenu(ByVal nX As Integer, ByVal nY As Integer, ByVal oField As Galtarix.ProjectExtension.Field)

        m_PopupField = oField
        utmFieldGroups.ShowPopup("PopupField")

    End Sub

    Public Sub SelectFirstField()

        m_oFieldGroups.SelectFirstField()

    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' The keys "FieldProperties" and "LocatorProperties" must match the tool keys in the designer
    ''' and the cases in utmFieldGroups_ToolClick, or this lookup and the click dispatch will not
    ''' find the tools.
    ''' </summary>
    Private Sub LocalizeMenus()
        utmFieldGroups.Tools("FieldProperties").SharedProps.Caption = ctlFieldGroups_lng.MenuFieldProperties
        utmFieldGroups.Tools("LocatorProperties").SharedProps.Caption = ctlFieldGroups_lng.MenuLocatorProperties
    End Sub

    ''' <summary>
    ''' The order matters: the array first clears its groups, then its own list, and only then is
    ''' the reference dropped and a collection forced. Afterwards m_oFieldGroups is Nothing until
    ''' DisplayFields assigns a new array.
    ''' </summary>
    Private Sub ClearFieldGroupsArray()

        m_oFieldGroups.ClearFieldGroupsArray()
        m_oFieldGroups.Clear()
        m_oFieldGroups = Nothing
        GC.Collect()

    End Sub

#End Region

#Region " Project Fieldgroups "

    ''' <summary>
    ''' These handlers run whenever the FieldGroups object last passed to DisplayFields raises a
    ''' change. They call the same public methods a host would, so they also need an array to exist.
    ''' </summary>
    Private Sub m_oProjectFieldGroups_FieldDeleted(ByVal sGroupName As String, ByVal sFieldName As String) Handles m_oProjectFieldGroups.FieldDeleted

        DeleteField(sGroupName, sFieldName)

    End Sub

    Private Sub m_oProjectFieldGroups_FieldGroupDeleted(ByVal sName As String) Handles m_oProjectFieldGroups.FieldGroupDeleted

        DeleteFieldGroup(sName)

    End Sub

    ''' <summary>
    ''' Inserts that come from project events pass Nothing as the parent form, unlike a host that
    ''' calls InsertField or InsertFieldGroup directly.
    ''' </summary>
    Private Sub m_oProjectFieldGroups_FieldGroupInserted(ByVal oFieldGroup As Galtarix.ProjectExtension.FieldGroup) Handles m_oProjectFieldGroups.FieldGroupInserted

        InsertFieldGroup(oFieldGroup, Nothing)

    End Sub

    Private Sub m_oProjectFieldGroups_FieldGroupMoved() Handles m_oProjectFieldGroups.FieldGroupMoved

        RefreshGroupSequence()

    End Sub

    Private Sub m_oProjectFieldGroups_FieldGroupRenamed(ByVal sOldName As String, ByVal sNewName As String) Handles m_oProjectFieldGroups.FieldGroupRenamed

        RenameFieldGroup(sOldName, sNewName)

    End Sub

    Private Sub m_oProjectFieldGroups_FieldInserted(ByVal sGroupName As String, ByVal oField As Galtarix.ProjectExtension.Field) Handles m_oProjectFieldGroups.FieldInserted

        InsertField(sGroupName, oField, Nothing)

    End Sub

    Private Sub m_oProjectFieldGroups_FieldMoved(ByVal sGroupName As String) Handles m_oProjectFieldGroups.FieldMoved

        RefreshFieldSequence(sGroupName)

    End Sub

    Private Sub m_oProjectFieldGroups_FieldRenamed(ByVal sGroupName As String, ByVal sOldName As String, ByVal sNewName As String) Handles m_oProjectFieldGroups.FieldRenamed

        RenameField(sGroupName, sOldName, sNewName)

    End Sub

    ''' <summary>
    ''' Resizing before the first DisplayFields call is ignored. After that, each size change makes
    ''' the array refresh its layout.
    ''' </summary>
    Private Sub GroupPanel_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupPanel.SizeChanged

        If m_oFieldGroups IsNot Nothing Then
            m_oFieldGroups.InternalRefresh()
        End If

    End Sub

#End Region

#Region " Ultra Toolbars "

    Private Sub utmFieldGroups_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmFieldGroups.ToolClick

        ' The click arguments are cast to ToolEventArgs to read the tool key. Keys other than the
        ' two below are ignored, and the event carries m_PopupField, which can be Nothing.
        Dim sTool As String = CType(e, Infragistics.Win.UltraWinToolbars.ToolEventArgs).Tool.Key

        Select Case sTool
            Case "FieldProperties"
                RaiseEvent DisplayFieldProperties(m_PopupField)
            Case "LocatorProperties"
                RaiseEvent DisplayLocatorProperties(m_PopupField)
        End Select

    End Sub

#End Region

End Class
