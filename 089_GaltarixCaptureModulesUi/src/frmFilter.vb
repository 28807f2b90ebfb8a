Imports Galtarix.Capture.BatchData
Imports Galtarix.Mailroom.Logger
''' <summary>
''' This class display the batch filter options
''' </summary>
''' <remarks></remarks>
Public Class frmFilter
    Private Const CONTEXT_ID As Integer = 4020
    ''' <summary>
    ''' Starts True and is only ever set to False, by InvalidFilterCriteriaFound; nothing resets it,
    ''' so one invalid criterion keeps it False for this dialog's lifetime.
    ''' </summary>
    Private _filterCriteriaValuesValid As Boolean = True
    Private Const THIS_FILE As String = "frmFilter"

    Public Delegate Sub RequestBatchFieldValuesEventHandler(ByVal batchFieldName As String, ByRef values As List(Of String))
    Public Event RequestBatchFieldValues As RequestBatchFieldValuesEventHandler
    Public Delegate Sub ShowHelpEventHandler(ByVal topicId As Integer)
    Public Event ShowHelp As ShowHelpEventHandler

    ''' <summary>
    ''' Is all the filter criteria contain valid data
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property FilterCriteriaValuesValid() As Boolean
        Get
            Return _filterCriteriaValuesValid
        End Get
    End Property

    ''' <summary>
    ''' Initialize the filter dialog
    ''' </summary>
    ''' <param name="filterSettings">The filter settings</param>
    ''' <param name="fieldNames">The batch field names</param>
    ''' <param name="batchClasses">The batch classes</param>
    ''' <param name="msgBoxTitle">The title of the error message boxes</param>
    ''' <param name="canFilterOnBatchField">Indicates if the filter rows can be selected based on the batch field selection</param>
    Public Sub New(ByVal filterSettings As BatchFilteringData, _
                   ByVal fieldNames As List(Of String), _
                   ByVal batchClasses As List(Of String), _
                   ByVal msgBoxTitle As String, _
                   ByVal canFilterOnBatchField As Boolean)

        ApplicationLogger.LogDebug(THIS_FILE, "CTOR", "Initialize filter", MethodStartEnd.Start)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Bind the dialog to the filter object
        Me.BatchFilter1.SetBatchFields(fieldNames)
        Me.BatchFilter1.SetBatchClasses(batchClasses)
        Me.BatchFilter1.CanFilterByBatchField = canFilterOnBatchField
        Me.BatchFilter1.DataBind(filterSettings)
        Me.BatchFilter1.MsgBoxTitle = msgBoxTitle

        ' Lets the form see KeyDown before the focused child control, so F1 reaches
        ' frmFilter_KeyDown even when the filter grid has focus.
        Me.KeyPreview = True

        ApplicationLogger.LogDebug(THIS_FILE, "CTOR", "Initialize filter", MethodStartEnd.End)

    End Sub

    Private Sub frmFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ApplicationLogger.LogDebug(THIS_FILE, "Load", "Set dialog controls text", MethodStartEnd.None)

        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        ' Replaces the designer's fixed English texts with the localized resource strings.
        Me.Text = Resources_lng.BatchFilterDialogTitle
        Me.btnClose.Text = Resources_lng.ButtonOK
        Me.btnCancel.Text = Resources_lng.ButtonCancel
        Me.btnHelp.Text = Resources_lng.ButtonHelp

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ApplicationLogger.LogDebug(THIS_FILE, "btnClose_Click", "Close button clicked", MethodStartEnd.None)
        ' btnClose has no DialogResult in the designer, unlike btnCancel, so OK is set here before
        ' closing.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BatchFilter1_RequestBatchFieldValues(ByVal batchFieldName As String) Handles BatchFilter1.RequestBatchFieldValues
        ApplicationLogger.LogDebug(THIS_FILE, "RequestBatchFieldValues", "User request the Batch Field values", MethodStartEnd.None)
        Dim values As New List(Of String)
        ' The owner fills or replaces the list through ByRef; if no one handles the event, the
        ' empty list is what SetBatchFieldValues gets.
        RaiseEvent RequestBatchFieldValues(batchFieldName, values)
        Me.BatchFilter1.SetBatchFieldValues(values)
    End Sub

    Private Sub BatchFilter1_InvalidFilterCriteriaFound() Handles BatchFilter1.InvalidFilterCriteriaFound
        ApplicationLogger.LogDebug(THIS_FILE, "InvalidFilterCriteriaFound", "Determine if the criteria values are valid", MethodStartEnd.None)
        _filterCriteriaValuesValid = False
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' Help is only raised to the owner; with no ShowHelp handler, nothing opens.
        RaiseEvent ShowHelp(CONTEXT_ID)
    End Sub

    Private Sub frmFilter_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            RaiseEvent ShowHelp(CONTEXT_ID)
        End If
    End Sub

End Class
