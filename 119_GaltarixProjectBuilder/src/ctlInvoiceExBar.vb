''' <summary>
''' Wraps an Infragistics explorer bar with a "Tasks" group and a "Details" group. Clicking a task
''' item raises the matching event for the host form. The host shows counts through the Set…Details
''' methods and can switch the delete-validation-form task on or off. On Load, the group and task
''' captions are replaced with text from the resource manager. Items are always found by their fixed
''' keys or positions, so changing the captions leaves lookups unaffected.
''' </summary>
Public Class ctlInvoiceExBar

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

    ''' <summary>
    ''' The resource keys are the English captions, looked up in the "_lng" resources of this
    ''' control's assembly.
    ''' </summary>
    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlInvoiceExBar_lng", GetType(ctlInvoiceExBar).Module.Assembly)

    Public Event OnNewTemplate()
	Public Event OnShowScript()
	Public Event OnShowProperties()
    Public Event OnDefineValidationForm()
    Public Event OnDeleteValidationForm()

	''' <summary>
	''' Detail rows are addressed by position: 0 is templates, 1 is knowledge bases and 2 is sample
	''' documents. For example, a count of 3 shows "3 " followed by the localized word for
	''' Templates.
	''' </summary>
	Public Sub SetTemplateDetails(ByVal TemplateCount As Integer)
		Me.uebInvoice.Groups("Details").Items(0).Text = TemplateCount.ToString() & " " & Me.m_oResMgr.GetString("Templates")
	End Sub

	Public Sub SetKnowledgeBaseDetails(ByVal KBCount As Integer)
        Me.uebInvoice.Groups("Details").Items(1).Text = KBCount.ToString() & " " & Me.m_oResMgr.GetString("Knowledge Bases")
	End Sub

	Public Sub SetSampleDocDetails(ByVal SampleCount As Integer)
        Me.uebInvoice.Groups("Details").Items(2).Text = SampleCount.ToString() & " " & Me.m_oResMgr.GetString("Sample Documents")
	End Sub

	Public Sub EnableDeleteValForm(ByVal bEnable As Boolean)
        If bEnable = True Then
            Me.uebInvoice.Groups("Tasks").Items("Delete Validation Form").Settings.Enabled = Infragistics.Win.DefaultableBoolean.True
        Else
            Me.uebInvoice.Groups("Tasks").Items("Delete Validation Form").Settings.Enabled = Infragistics.Win.DefaultableBoolean.False
        End If
	End Sub

	Private Sub uebInvoice_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles uebInvoice.ItemClick
		' The switch matches on the item's Key, not its localized Text, and an unlisted key raises
		' no event.
		Select Case e.Item.Key
			Case "New Template"
                RaiseEvent OnNewTemplate()
            Case "Show Script"
				RaiseEvent OnShowScript()
			Case "Properties"
				RaiseEvent OnShowProperties()
			Case "Define Validation Form"
				RaiseEvent OnDefineValidationForm()
			Case "Delete Validation Form"
				RaiseEvent OnDeleteValidationForm()
		End Select
	End Sub

	Private Sub ctlInvoiceExBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LocalizeExBar()
	End Sub

    ''' <summary>
    ''' Only the captions change here; the keys stay the same.
    ''' </summary>
    Private Sub LocalizeExBar()
        Me.uebInvoice.Groups.Item("Tasks").Text = Me.m_oResMgr.GetString("Tasks")
        Me.uebInvoice.Groups.Item("Details").Text = Me.m_oResMgr.GetString("Details")
        Me.uebInvoice.Groups.Item("Tasks").Items.Item("New Template").Text = Me.m_oResMgr.GetString("New Template")
        Me.uebInvoice.Groups.Item("Tasks").Items.Item("Show Script").Text = Me.m_oResMgr.GetString("Show Script")
        Me.uebInvoice.Groups.Item("Tasks").Items.Item("Properties").Text = Me.m_oResMgr.GetString("Properties")
        Me.uebInvoice.Groups.Item("Tasks").Items.Item("Define Validation Form").Text = Me.m_oResMgr.GetString("Define Validation Form")
        Me.uebInvoice.Groups.Item("Tasks").Items.Item("Delete Validation Form").Text = Me.m_oResMgr.GetString("Delete Validation Form")
    End Sub

End Class
