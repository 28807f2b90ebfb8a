' Hosts a batch filter control in a fixed dialog. The constructor loads the control with field
' names, batch classes, the batch-field flag and the settings to bind. When the control asks for a
' field's values, the form raises its own event so the owner can fill a list, then hands that list
' back. Help opens from the button or F1. FilterCriteriaValuesValid reports whether the control
' flagged invalid criteria.
Imports System.Windows.Forms
Imports Galtarix.Shared
Imports Infragistics.Win.Misc
Imports Galtarix.AC7.BatchDef

Public Class frmFilter

    Public Sub New(filterSettings As clsKCBatchFilteringData, fieldNames As Generic.List(Of String), batchClasses As Generic.List(Of String), MsgBoxTitle As String, PrivateFolder As String, canFilterOnBatchField As Boolean)
        ' The designer setup below must run before any BatchFilter1 call, since that setup creates
        ' the control.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ' Set Batch fields and classes for the filter
        BatchFilter1.SetBatchFields(fieldNames)
        BatchFilter1.SetBatchClasses(batchClasses)
        BatchFilter1.CanFilterOnBatchField = canFilterOnBatchField

        ' Bind the filter settings to the filter
        BatchFilter1.DataBind(filterSettings)

        ' set msgbox title and private folder
        BatchFilter1.MsgBoxTitle = MsgBoxTitle
        BatchFilter1.PrivateFolder = PrivateFolder
        ' Kept here as well because InternalHelp passes them to ShowHelp.
        m_MsgBoxTitle = MsgBoxTitle
        m_PrivateFolder = PrivateFolder

    End Sub

    Private Const nContextID As Integer = 4009

    Private m_MsgBoxTitle As String
    Private m_PrivateFolder As String

    ''' <summary>
    ''' Starts True and is only ever set to False, so one invalid-criteria report from the control
    ''' holds for the life of this form.
    ''' </summary>
    Private m_FilterCriteriaValuesValid As Boolean = True

#Region "Public properties"
    Public ReadOnly Property FilterCriteriaValuesValid() As Boolean
        Get
            Return m_FilterCriteriaValuesValid
        End Get
    End Property

    ''' <summary>
    ''' Handlers fill the passed list in place; being ByRef, they may also replace it, and the
    ''' replacement is what the control receives.
    ''' </summary>
    Public Event RequestBatchFieldValues(ByVal batchFieldName As String, ByRef values As Generic.List(Of String))
#End Region

#Region "Private methods and event handlers"
    Private Sub frmFilter_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        ' Lets the form's KeyDown handler see F1 even when a child control has focus.
        Me.KeyPreview = True

        Me.Text = My.Resources.BatchFilterDialogTitle
        Me.btnClose.Text = My.Resources.ButtonOK
        Me.btnCancel.Text = My.Resources.ButtonCancel
        Me.btnHelp.Text = My.Resources.ButtonHelp

    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub BatchFilter1_RequestBatchFieldValues(ByVal batchFieldName As String) Handles BatchFilter1.RequestBatchFieldValues
        Dim values As New Generic.List(Of String)
        ' With no handler attached, the list stays empty and the control receives an empty list.
        RaiseEvent RequestBatchFieldValues(batchFieldName, values)
        BatchFilter1.SetBatchFieldValues(values)
    End Sub
    Private Sub BatchFilter1_InvalidFilterCriteriaFound() Handles BatchFilter1.InvalidFilterCriteriaFound
        ' tell the owner that invalid filter criteria values were found
        m_FilterCriteriaValuesValid = False
    End Sub
    ''' <summary>
    ''' Used by both the Help button and F1, with the title and folder given at construction.
    ''' </summary>
    Private Sub InternalHelp()
        modHelp.ShowHelp(0, nContextID, System.Reflection.Assembly.GetEntryAssembly, m_MsgBoxTitle, m_PrivateFolder)
    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalHelp()
    End Sub
    Private Sub frmFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalHelp()
        End If
    End Sub
#End Region

End Class
