Option Explicit On
Option Strict On

Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Transformation.Shared.Registry

''' <summary>
''' Modeless dialog that shows a field's extracted table; its position and size are kept in the
''' registry between uses.
''' </summary>
Public Class dlgTableView

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private m_Left As Integer ' Screen Coordinates
    Private m_Top As Integer ' Screen Coordinates
    Private m_oProject As CscProject
    Private HELP_CONTEXT_ID As Integer = 2019 ' this dialog

    ''' <summary>
    ''' Coordinates of zero or below are replaced by 100, so (-5, 40) becomes (100, 40).
    ''' </summary>
    Public Sub SetPosition(ByVal nLeft As Integer, ByVal nTop As Integer)
        If nLeft > 0 Then
            m_Left = nLeft
        Else
            m_Left = 100
        End If

        If nTop > 0 Then
            m_Top = nTop
        Else
            m_Top = 100
        End If
    End Sub

    Public Sub ClearTable()
        If Not CtlTable1 Is Nothing Then
            CtlTable1.Clear()
        End If
    End Sub

    Dim _RegRoot As String
    ''' <summary>
    ''' Together with RegSection this forms the registry key read on Load and written on closing,
    ''' joined by two backslashes: root "A" and section "B" give "A\\B". Both must be set before the
    ''' form is shown.
    ''' </summary>
    Public Property RegRoot() As String
        Get
            Return _RegRoot
        End Get
        Set(ByVal Value As String)
            _RegRoot = Value
        End Set
    End Property

    Dim _RegSection As String
    Public Property RegSection() As String
        Get
            Return _RegSection
        End Get
        Set(ByVal Value As String)
            _RegSection = Value
        End Set
    End Property

    ''' <summary>
    ''' Checks run in order: the class, then the field in that class, then the field's table model.
    ''' Any failure shows a message and returns without showing the dialog.
    ''' </summary>
    Public Sub Display(ByVal oField As CscXDocField, ByVal oProject As CscProject, _
        ByVal ClassName As String, ByVal MsgBoxTitle As String)
        Dim oClass As CscClass
        Dim oFieldDef As CscFieldDef
        Dim oTM As CscTableModel
        m_oProject = oProject
        oClass = m_oProject.get_ClassByName(ClassName)
        If (oClass is Nothing) Then
            MsgBox(String.Format(dlgTableView_lng.ErrInvalidClassName, ClassName), _
                     MsgBoxStyle.Exclamation, MsgBoxTitle)
            Exit Sub
        End If
        If Not oClass.Fields.ItemExists(oField.Name) Then
            MsgBox(String.Format(dlgTableView_lng.ErrInvalidFieldName, oField.Name), _
                 MsgBoxStyle.Exclamation, MsgBoxTitle)
            Exit Sub
        End If
        oFieldDef = oClass.Fields.ItemByName(oField.Name)
        ' An empty model name and an unknown one both report the invalid-field message.
        If Len(oFieldDef.TableModelName) = 0 OrElse Not m_oProject.TableModels.ItemExists(oFieldDef.TableModelName) Then
            MsgBox(String.Format(dlgTableView_lng.ErrInvalidFieldName, oField.Name), _
               MsgBoxStyle.Exclamation, MsgBoxTitle)
            Exit Sub
        End If
        oTM = m_oProject.TableModels.ItemByName(oFieldDef.TableModelName)
        If Not oField Is Nothing AndAlso Not oField.Table Is Nothing Then
            ' The table is only filled when the model and the extracted table have the same column
            ' count; otherwise the dialog opens empty.
            If oTM.ModelColumns.Count = oField.Table.Columns.Count Then
                CtlTable1.Display(oField, oTM, oProject)
            Else
                CtlTable1.Clear()
            End If
        Else
            CtlTable1.Clear()
        End If
        Text = String.Format(dlgTableView_lng.DlgCaption, oField.Name)
        ' The dialog is modeless, so this call returns while it stays open.
        Me.Show()
    End Sub

    Private Sub dlgTableView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' A maximized window's bounds are not saved, so the last stored position and size stay in
    ''' place.
    ''' </summary>
    Private Sub dlgTableView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        'save the location and size of the form for the next time the dialog is shown
        If Me.WindowState <> FormWindowState.Maximized Then
            'save the width and height only if not maximized
            RegistryAccessor.Instance.SetValue(RegRoot & Chr(92) & Chr(92) & RegSection, "TableResultXPos", CStr(Me.Location.X))
            RegistryAccessor.Instance.SetValue(RegRoot & Chr(92) & Chr(92) & RegSection, "TableResultYPos", CStr(Me.Location.Y))
            RegistryAccessor.Instance.SetValue(RegRoot & Chr(92) & Chr(92) & RegSection, "TableResultWidth", CStr(Me.Size.Width))
            RegistryAccessor.Instance.SetValue(RegRoot & Chr(92) & Chr(92) & RegSection, "TableResultHeight", CStr(Me.Size.Height))
        End If

    End Sub

    '--------------------------------------------------------------------------------
    ' Description: Show help using context menu
    '
    ' Inpt Parm      - sender   - Object that generated the event
    '                - e        - Event parameters
    '--------------------------------------------------------------------------------
    Private Sub dlgTableView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' KeyPreview is set on the form, so F1 reaches this handler even when a child control has
        ' focus.
        If (e.KeyCode = System.Windows.Forms.Keys.F1) Then InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Display opens the form with Show, and the button's DialogResult does not close a form
        ' shown that way, so Close is called here.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each value falls back to the current location or size when it is not stored. A stored value
    ''' that is not an integer string makes CInt throw.
    ''' </summary>
    Private Sub dlgTableView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'read the stored location and size of the dialog
        'if the registry value does not exist then use the current values
        'since this property returns a object which is a string, we have to convert
        Dim xPos As Integer = CInt(RegistryAccessor.Instance.GetValue(RegRoot & Chr(92) & Chr(92) & RegSection, _
                            "TableResultXPos", CStr(Me.Location.X)))
        Dim yPos As Integer = CInt(RegistryAccessor.Instance.GetValue(RegRoot & Chr(92) & Chr(92) & RegSection, _
                            "TableResultYPos", CStr(Me.Location.Y)))
        'set the location
        Me.Location = New System.Drawing.Point(xPos, yPos)

        'read the stored width and height of the dialog
        'if the registry value does not exist then use the current values
        'since this property returns a object which is a string, we have to convert
        Dim Width As Integer = CInt(RegistryAccessor.Instance.GetValue(RegRoot & Chr(92) & Chr(92) & RegSection, _
                            "TableResultWidth", CStr(Me.Size.Width)))
        Dim Height As Integer = CInt(RegistryAccessor.Instance.GetValue(RegRoot & Chr(92) & Chr(92) & RegSection, _
                            "TableResultHeight", CStr(Me.Size.Height)))
        'set the size
        Me.Size = New System.Drawing.Size(Width, Height)
    End Sub
End Class

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Friend Class dlgTableView_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgTableView_lng", GetType(dlgTableView_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    '''<summary>
    '''  Looks up a localized string similar to {0} Table Column Properties.
    '''</summary>
    Friend Shared ReadOnly Property DlgCaption() As String
        Get
            Return ResourceManager.GetString("DlgCaption", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Method called with invalid class name &quot;{0}&quot;..
    '''</summary>
    Friend Shared ReadOnly Property ErrInvalidClassName() As String
        Get
            Return ResourceManager.GetString("ErrInvalidClassName", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Method called with invalid field name &quot;{0}&quot;..
    '''</summary>
    Friend Shared ReadOnly Property ErrInvalidFieldName() As String
        Get
            Return ResourceManager.GetString("ErrInvalidFieldName", resourceCulture)
        End Get
    End Property
End Class
