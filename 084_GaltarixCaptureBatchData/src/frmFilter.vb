Imports System.Windows.Forms
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Mailroom.Common
Imports Galtarix.Shared

   '''<summary>
   ''' Batch Filtering dialog
   '''</summary>
Public Class frmFilter
       Private m_sModuleName As String
       Private m_MsgBoxTitle As String
       Private Const nContextID As Integer = 4020 'This is the Help File Context ID for this Window

       ''' <summary>
       ''' Starts True and only the InvalidFilterCriteriaFound handler changes it, to False.
       ''' Nothing here sets it back, so once invalid it stays invalid for this dialog instance.
       ''' </summary>
       Private m_FilterCriteriaValuesValid As Boolean = True

       '''<summary>
       ''' Event is fired when the user want's to select from the list
       ''' of the Batch Field values.
       '''</summary>
       Public Event RequestBatchFieldValues(ByVal batchFieldName As String, ByRef values As List(Of String))


       '''<summary>
       ''' Returns whether the filter criteria values are valid.
       '''</summary>
       Public ReadOnly Property FilterCriteriaValuesValid() As Boolean
           Get
               Return m_FilterCriteriaValuesValid
           End Get
       End Property


       '''<summary>
       ''' Create the Filter Dialog Window.
       '''</summary>
       Public Sub New(ByVal filterSettings As clsKCBatchFilteringData, _
           ByVal fieldNames As List(Of String), _
           ByVal batchClasses As List(Of String), _
           ByVal MsgBoxTitle As String, _
           ByVal canFilterOnBatchField As Boolean, _
           Optional ByVal sModuleName As String = "")

           ApplicationLogger.LogDebug(NameOf(frmFilter), "CTOR", "Initialize filter", MethodStartEnd.Start)

           InitializeComponent()

           BatchFilter1.SetBatchFields(fieldNames)
           BatchFilter1.SetBatchClasses(batchClasses)

           ' set if or not we can filter the batch field
           BatchFilter1.CanFilterByBatchField = canFilterOnBatchField

           ' Data bind
           BatchFilter1.DataBind(filterSettings)

           BatchFilter1.ModuleName = sModuleName
           BatchFilter1.MsgBoxTitle = MsgBoxTitle
           m_sModuleName = sModuleName
           m_MsgBoxTitle = MsgBoxTitle
           ' Lets the form's KeyDown handler see F1 even while a control inside BatchFilter1 has
           ' focus. Without it, F1 help would only work when the form itself has focus.
           KeyPreview = True
           ApplicationLogger.LogDebug(NameOf(frmFilter), "CTOR", "Initialize filter", MethodStartEnd.End)
       End Sub

       '''<summary>
       ''' Translate text.
       '''</summary>
       Private Sub frmFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
           ApplicationLogger.LogDebug(NameOf(frmFilter), "Load", "Set dialog controls text", MethodStartEnd.None)

           ' Replaces the designer captions with localized resource strings each time the form
           ' loads.
           FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
           Text = My.Resources.BatchFilterDialogTitle
           btnClose.Text = My.Resources.ButtonOK
           btnCancel.Text = My.Resources.ButtonCancel
           btnHelp.Text = My.Resources.ButtonHelp
       End Sub

       '''<summary>
       ''' Close the dialog window.
       '''</summary>
       Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
           ApplicationLogger.LogDebug(NameOf(frmFilter), NameOf(btnClose_Click), "Close button clicked", MethodStartEnd.None)
           ' btnClose has no DialogResult set in the designer, so OK is set here for the caller
           ' of ShowDialog.
           DialogResult = Windows.Forms.DialogResult.OK
           Close()
       End Sub


       '''<summary>
       ''' The request for the values of the specified batch field.
       '''</summary>
       Private Sub BatchFilter1_RequestBatchFieldValues(ByVal batchFieldName As String) Handles BatchFilter1.RequestBatchFieldValues
           ApplicationLogger.LogDebug(NameOf(frmFilter), "RequestBatchFieldValues", "User request the Batch Field values", MethodStartEnd.None)

           ' extract batch field values
           Dim values As New List(Of String)
           ' The list is passed ByRef. Handlers may fill it or replace it. With no handler
           ' attached, the empty list is passed on to BatchFilter1.
           RaiseEvent RequestBatchFieldValues(batchFieldName, values)

           ' set
           BatchFilter1.SetBatchFieldValues(values)
       End Sub

       '''<summary>
       ''' The filter criteria data is imcomplete or invalid.
       '''</summary>
       Private Sub BatchFilter1_InvalidFilterCriteriaFound() Handles BatchFilter1.InvalidFilterCriteriaFound
           ApplicationLogger.LogDebug(NameOf(frmFilter), "InvalidFilterCriteriaFound", "Determine if the criteria values are valid", MethodStartEnd.None)
           ' This change is one-way; see the FilterCriteriaValuesValid note on the field.
           m_FilterCriteriaValuesValid = False
       End Sub


       Private Sub InternalHelp()
           ApplicationLogger.LogDebug(NameOf(frmFilter), NameOf(InternalHelp), "Show help", MethodStartEnd.None)
           ' The Help button and F1 both end here. The context ID is nContextID, and the help
           ' root is read as HelpRootPath under the path that GetWebHelpRegistryPath returns.
           modHelp.ShowWebHelp(nContextID, m_sModuleName, GetWebHelpRegistryPath("Transformation"), "HelpRootPath", m_MsgBoxTitle)
       End Sub

       Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
           InternalHelp()
       End Sub

       Private Sub frmFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
           If e.KeyCode = Keys.F1 Then
               InternalHelp()
           End If
       End Sub

End Class
