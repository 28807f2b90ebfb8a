Option Explicit On
Option Strict On

Imports System.Windows.Forms

Imports Infragistics.Win.Misc

Imports Galtarix.Cascade.XDoc

Public Class frmCustomizeHotkeys

    Private Const HELP_CONTEXT_ID As Integer = 3300

    '
    ' This property allows retrieval of customized menu localizations.
    '
    Public Property CustomMenuLocalizations() As System.Collections.Generic.List(Of Cascade.Project.CscLocalizations)
        Get
            Return Me.CtlCustomizeHotkeys1.CustomMenuLocalizations
        End Get
        Set(ByVal Value As System.Collections.Generic.List(Of Cascade.Project.CscLocalizations))
            Me.CtlCustomizeHotkeys1.CustomMenuLocalizations = Value
        End Set
    End Property

    '
    ' This property allows setting of the customized menu;
    ' NB : The value returned will be :
    ' Nothing, if it's remained default, and it's not been modified
    ' or, the custom menu will be returned.
    '
    Public Property MenuCustomization() As Galtarix.Shared.MenuCustomization
        Get
            Dim retVal As Galtarix.Shared.MenuCustomization
            Dim retDataEqualsDefault As Boolean = True
            Dim m_arrMenues As Generic.List(Of Galtarix.Shared.CustomKeyCodeUIRow) =
                        CType(Me.CtlCustomizeHotkeys1.CtlCustomizeHotkeysGrid1.DataSource,
                                    Generic.List(Of Galtarix.Shared.CustomKeyCodeUIRow))
            ' Rows are compared by position up to the default count, so the edited list must hold
            ' at least as many rows, in the default order; extra rows are not compared.
            Dim m_arrDefaultMenues As Generic.List(Of Galtarix.Shared.CustomKeyCodeUIRow) =
                                            Galtarix.Shared.ctlCustomizeHotkeysGrid.GetUIRowDefaultDataList()
            '
            ' This compares each key to the default key.  If no changes are
            ' encountered, MenuCustomization returns Nothing.
            '

            For row = 0 To m_arrDefaultMenues.Count - 1

                ' A custom row counts as unchanged only when it has no tool name and still has the
                ' default custom menu name; such a row skips the key comparison below.
                If m_arrMenues(row).IsCustom Then   ' if custom, must be blank key combination
                    If m_arrMenues(row).ToolName <> String.Empty Then
                        retDataEqualsDefault = False
                        Exit For
                    ElseIf m_arrMenues(row).MenuName = Galtarix.Shared.CustomMenu.CustomDefault.Name Then
                        Continue For
                    Else
                        retDataEqualsDefault = False
                        Exit For
                    End If
                End If

                ' logged issue 001305 - get new data if inequality here
                If Not m_arrDefaultMenues(row).ShortcutKeyCode.Equals(m_arrMenues(row).ShortcutKeyCode) _
                            Or Not m_arrDefaultMenues(row).HotkeyKeyCode.Equals(m_arrMenues(row).HotkeyKeyCode) Then
                    ' Any key difference on a row makes the whole menu customized, so the loop
                    ' stops at the first one.
                    retDataEqualsDefault = False
                    Exit For
                End If
            Next

            '
            ' set the custom menu value
            ' Empty menu values are identified by their empty key datamenu type
            '

            If retDataEqualsDefault Then
                ' Nothing means all defaults, which the setter maps back to the default rows.
                retVal = Nothing
            Else
                retVal = Galtarix.Shared.ctlCustomizeHotkeysGrid.GetCustomizedMenues(m_arrMenues)
            End If
            Return retVal

        End Get
        Set(ByVal Value As Galtarix.Shared.MenuCustomization)
            ' Nothing resets the grid to the default rows, the same case the getter reports as
            ' Nothing.
            If Value IsNot Nothing Then
                Me.CtlCustomizeHotkeys1.CtlCustomizeHotkeysGrid1.DataSource =
                    Me.CtlCustomizeHotkeys1.CtlCustomizeHotkeysGrid1.GetUIRowDataFromMenuCustomization(Value)
            Else
                Me.CtlCustomizeHotkeys1.CtlCustomizeHotkeysGrid1.DataSource =
                    Galtarix.Shared.ctlCustomizeHotkeysGrid.GetUIRowDefaultDataList()
            End If
        End Set
    End Property

    '
    ' This property allows access to determine whether custom
    ' keycodes are to be allowed, or not;  it is wishable that
    ' this will be an interim property, until the feature that
    ' Memphis does not support arbitrary custom keycodes is
    ' investigated more, and / or changed.
    '
    Public Property AllowCustomKeycodes() As Boolean
        Get
            Return Me.CtlCustomizeHotkeys1.AllowCustomKeycodes
        End Get
        Set(ByVal Value As Boolean)
            Me.CtlCustomizeHotkeys1.AllowCustomKeycodes = Value
        End Set
    End Property
    '
    ' This property determines whether a custom menu may be
    ' added to the Customized Hotkeys display;  by default, it's set
    ' to True;  when it's set to False, the ctlCustomizehotkeys is
    ' limited to viewing or changing only the default Galtarix menu items.
    '
    Public Property AllowCustomMenu() As Boolean
        Get
            Return Me.CtlCustomizeHotkeys1.AllowCustomMenu
        End Get
        Set(ByVal Value As Boolean)
            Me.CtlCustomizeHotkeys1.AllowCustomMenu = Value
        End Set
    End Property

    Public WriteOnly Property ProjectPath() As String
        Set(ByVal Value As String)
            Me.CtlCustomizeHotkeys1.ProjectPath = Value
        End Set
    End Property

    Public WriteOnly Property Project() As Cascade.Project.CscProject
        Set(ByVal Value As Cascade.Project.CscProject)
            Me.CtlCustomizeHotkeys1.Project = Value
        End Set
    End Property

#Region " Control Event Handlers "

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' OK_Button has no DialogResult of its own, so setting it here is what makes ShowDialog
        ' return OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

#End Region
    Private Sub frmCustomizeHotkeys_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' KeyPreview lets this form see keys before the grid; while the grid reports SuppressKey,
        ' F1 does not open help.
        If Me.CtlCustomizeHotkeys1.CtlCustomizeHotkeysGrid1.SuppressKey Then Return
        Select Case e.KeyCode
            Case Keys.F1 : InternalShowHelp()
        End Select
    End Sub

    Private Sub CtlCustomizeHotkeys1_DeactivateCancelButton() Handles CtlCustomizeHotkeys1.DeactivateCancelButton
        ' Nothing in this form enables the button again once it is disabled.
        Cancel_Button.Enabled = False
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    ''' <summary>
    ''' Shared, as it uses only the constant help context.
    ''' </summary>
    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub
End Class
