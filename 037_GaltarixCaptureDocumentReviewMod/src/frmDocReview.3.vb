' Serves as the document review form's bridge to batch processing and its toolbar.
' InitBatchManagement builds a BatchManagement object from the supplied batch manager, license
' provider and reporting session, then passes it the form's batch settings. The same settings
' configure the review control. The toolbar handlers refresh menu items before shortcut keys run
' and when the Edit menu opens, and they set a flag after the customize dialog closes.
Imports Galtarix.DocumentReview
Imports Galtarix.ProjectExtension
Imports Galtarix.Capture.Mailroom.Common

Partial Public Class frmDocReview
	Inherits System.Windows.Forms.Form

#Region "Private fields"

	Private WithEvents _frmScript As frmScript

	Private WithEvents _cscProject As Galtarix.Cascade.Project.CscProject

	Private WithEvents _batchManagement As Galtarix.Capture.Modules.BatchManagement

#End Region

#Region "Properties"

	Public WriteOnly Property AllowScripting As Boolean
		Set(value As Boolean)
			' Setting this property only enables or disables the "Show Script" toolbar tool, and
			' it cannot be read back.
			Me.utmVal.Tools.Item("Show Script").SharedProps.Enabled = value
		End Set
	End Property

	Public ReadOnly Property Project As Galtarix.Cascade.Project.CscProject
		Get
			Return Me._cscProject
		End Get
	End Property

	Public ReadOnly Property BatchSettings As BatchSettings
		Get
			Return Me._batchSettings
		End Get
	End Property

	Friend ReadOnly Property Script As frmScript
		Get
			Return Me._frmScript
		End Get
	End Property

#End Region

#Region "Public methods"

	Public Sub InitBatchManagement(batchManager As Galtarix.Capture.BatchData.Interfaces.IBatchManager, licenseProvider As Galtarix.Mailroom.Licensing.ILicenseProvider, reportingSession As Galtarix.Mailroom.Reporting.Session.DocumentReview, terminateOnBatchClose As Boolean)
		Logging.BatchLogging.[Log](Galtarix.Mailroom.Logger.LogLevels.Trace, "frmDocReview.InitBatchManagement", "START Initialize batch management", 0, False)

		' BatchSettings must already be set before this call, because its properties are read
		' right after the BatchManagement object is built.
		Me._batchManagement = New Galtarix.Capture.Modules.BatchManagement(batchManager, Galtarix.Capture.Modules.ModuleType.DocumentReview, Main._oem.OemDocumentReview, licenseProvider, reportingSession, terminateOnBatchClose)
		Me._batchManagement.SetBatchSettings(Me.BatchSettings)

		' When batches close automatically, immediate initialization is turned off. For example,
		' AutomaticallyCloseBatch = True gives ImmediateControlInitialization = False.
		Me.CtlDocumentReview1.ImmediateControlInitialization = Not Me.BatchSettings.AutomaticallyCloseBatch
		Me.CtlDocumentReview1.ExpandProblemsOnLoad = Me.BatchSettings.ExpandProblemsOnLoad
		Logging.BatchLogging.[Log](Galtarix.Mailroom.Logger.LogLevels.Trace, "frmDocReview.InitBatchManagement", "END   Initialize batch management", 0, False)
	End Sub

#End Region

#Region "Private methods"

	Private Sub utmVal_AfterCustomizeDialogClosed(sender As Object, e As EventArgs) Handles utmVal.AfterCustomizeDialogClosed
		' Marks that the user changed the toolbar layout through the customize dialog.
		Me._toolbarChanged = True
	End Sub

	Private Sub utmVal_BeforeShortcutKeyProcessed(sender As Object, e As Infragistics.Win.UltraWinToolbars.BeforeShortcutKeyProcessedEventArgs) Handles utmVal.BeforeShortcutKeyProcessed
		' Menu items are refreshed before every shortcut key is processed.
		Me.UpdateMenuItems()
	End Sub

	Private Sub utmVal_BeforeToolDropdown(sender As Object, e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles utmVal.BeforeToolDropdown
		' Only the Edit dropdown triggers a refresh, so other dropdowns show their last computed
		' state.
		If (e.Tool.Key = "Edit") Then
			Me.UpdateMenuItems()
		End If
	End Sub

#End Region

End Class
