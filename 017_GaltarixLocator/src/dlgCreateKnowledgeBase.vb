' Lets the user choose training subsets for one class, name a knowledge-base file, pick general or
' specific training and optionally license the result, then trains and saves that knowledge base.
' DisplayCreateKBDialog must run first: it stores the project, class, locator definition and
' training set in fields, fills the checklist, and only then shows the form modally.
' btnCreate_Click reads those fields and the checked CheckBoxItem entries and settles on a file
' name, asking through SaveFileDialog1 when the path or name is missing. It then feeds each
' document's XDocument, with a generated training field, into the knowledge base and saves it. The
' password field is filled by the licensing checkbox handler and read only at creation time.
Imports System.IO
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Shared
Imports Galtarix.Transformation
Imports Galtarix.Transformation.Interfaces

Public Class dlgCreateKnowledgeBase
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Pairs a subset name with its document count; ToString gives the list text, e.g. name "set1"
	''' with 42 documents shows "set1 (42)", while Name is used later to fetch that subset's
	''' documents again.
	''' </summary>
	Friend Class CheckBoxItem
		' like a small class to display the doc count
		' in the checkboxlist, but only the name in our
		' check assignments
		Private _name As String
		Private _doccount As Long
		Public Sub New(ByVal name As String, ByVal doccount As Long)
			Me._name = name
			Me._doccount = doccount
		End Sub

		Public Overrides Function ToString() As String
			Return Me._name & " " & "(" & Me._doccount.ToString() & ")"
		End Function

		Public ReadOnly Property Name() As String
			Get
				Return Me._name
			End Get
		End Property
		Public ReadOnly Property DocCount() As Long
			Get
				Return Me._doccount
			End Get
		End Property
	End Class

	' Events
	Public Event ShowHelp(ByVal topicId As Integer)

	'/// variables ///////////////////////////////////////////////////////

	Private m_oProject As CscProject
	Private m_oSelectedClass As CscClass
	''' <summary>
	''' Set by DirectCast from the locator definition's method, so a method that does not implement
	''' this interface throws when the dialog is opened.
	''' </summary>
	Private m_trainableExtractionMethod As ICscTrainableExtractionMethod
	Private m_locatorDef As ICscLocatorDef
	''' <summary>
	''' Filled only by the licensing checkbox handler and passed to the knowledge base only if that
	''' box is still checked at creation.
	''' </summary>
	Private m_KBPassword As String
	Private _extTrainingSet As IDocumentSetReadOnly

	Private Const HELP_CONTEXT_ID As Integer = 2010

	''' <summary>
	''' Holds the leading dot, e.g. DefaultKBFileExtension "abc" gives ".abc"; used in both
	''' save-dialog filters and in the final file path.
	''' </summary>
	Private m_Fileextension As String

#Region "Code for Public Sub"


#Region "Code for Public Sub DisplayDialog()"
	'/// public methods /////////////////////////////////////////////////
	Public Sub DisplayCreateKBDialog(ByVal oProject As CscProject,
									 ByVal oSelectedClass As CscClass,
									 ByVal oParent As System.Windows.Forms.IWin32Window,
									 ByVal locatorDef As ICscLocatorDef,
									 ByVal extTrainingSet As IDocumentSetReadOnly)

		' All fields must be set before InitTrainingFolderList, which reads the training set and
		' the selected class name.
		Me._extTrainingSet = extTrainingSet
		'/// Purpose: display the dialog

		'/// copy references to module level variables
		Me.m_oProject = oProject
		Me.m_oSelectedClass = oSelectedClass
		m_locatorDef = locatorDef
		m_trainableExtractionMethod = DirectCast(m_locatorDef.LocatorMethod, Galtarix.Cascade.Project.ICscTrainableExtractionMethod)
		m_Fileextension = "." + m_trainableExtractionMethod.DefaultKBFileExtension

		'/// fill folder list
		Try
			' If no subset has documents for the class, or reading throws, a message is shown and
			' the form is never displayed.
			Dim anythingFound = InitTrainingFolderList()
			If Not anythingFound Then
				MsgBox(My.Resources.dlgCreateKnowledgeBase_lng.NoDocsFoundForSelectedClass, MsgBoxStyle.Information,
					   AppTitle)
				Exit Sub
			End If
		Catch ex As Exception        ' Cannot read training sets
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, AppTitle)
			Exit Sub
		End Try

		'/// set directory path and project name as default values for name
		'/// and directory path
		txtPath.Text = GetKnowledgeBaseFolder(m_oProject)
		txtName.Text = "knowledgebase1"

		'/// disable radio button if needed
		If (Not m_trainableExtractionMethod.SupportKnowledgeBases(CscKnowledgeBaseAlgo.GeneralTraining)) Then
			optKBAlgo.Enabled = False
			optKBAlgo.CheckedIndex = 1
		End If

		If (Not m_trainableExtractionMethod.SupportKnowledgeBases(CscKnowledgeBaseAlgo.SpecificTraining)) Then
			optKBAlgo.Enabled = False
			optKBAlgo.CheckedIndex = 0
		End If

		Me.ShowDialog(oParent)
	End Sub

	Private Sub dlgCreateKnowledgeBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Item 0 is general and item 1 specific; btnCreate_Click maps CheckedIndex to the
		' algorithm by this same order.
		Me.optKBAlgo.Items(0).DisplayText = My.Resources.dlgCreateKnowledgeBase_lng.KBAlgo_General
		Me.optKBAlgo.Items(1).DisplayText = My.Resources.dlgCreateKnowledgeBase_lng.KBAlgo_Specific
	End Sub

	''' <summary>
	''' Adds one pre-checked entry per subset that yields documents for the selected class, and
	''' returns True if at least one was added.
	''' </summary>
	Private Function InitTrainingFolderList() As Boolean
		Dim fReturn As Boolean = False
		Dim folders As IList(Of String) = Me._extTrainingSet.GetDocumentSubSetNames()
		For Each folder In folders
			' Subsets marked as covering all documents are skipped.
			If Not Me._extTrainingSet.GetDocumentSubSet(folder).IsAllDocuments Then
				Dim docs As System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.List(Of IDocument)) = _
					Me._extTrainingSet.GetDocumentsForTraining(folder, m_oSelectedClass.Name)
				If docs.Count > 0 Then
					' The count is read under the selected class name, so a non-empty result is
					' expected to hold that key.
					chklbTrainingFolder.Items.Add(New CheckBoxItem(folder, docs(m_oSelectedClass.Name).Count), True)
					fReturn = True
				End If
			End If
		Next
		Return fReturn
	End Function


#End Region

#Region "Code for Public Sub Help()"
	Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click

		'/// sum up the number of docs
		If chklbTrainingFolder.CheckedItems.Count = 0 Then

			MsgBox(My.Resources.dlgCreateKnowledgeBase_lng.NoFolderSelected, MsgBoxStyle.OkOnly, AppTitle)
			Exit Sub
		End If

		Dim Count As Long = 0

		Dim trainNeeded As Boolean
		Dim fileName As String
		Dim kbFileInfo As FileInfo
		Dim kbName As String
		Dim directoryName As String
		Dim kbInfo As CscKnowledgeBaseInfo
		Dim time As String
		Dim kbFileNameWithPath As String

		' Sums the counts captured when the list was filled; if every checked subset had zero
		' documents, nothing is trained.
		For i As Integer = 0 To chklbTrainingFolder.CheckedItems.Count - 1
			Count += DirectCast(chklbTrainingFolder.CheckedItems(i), CheckBoxItem).DocCount
		Next
		If Count = 0 Then
			MsgBox(My.Resources.dlgCreateKnowledgeBase_lng.NoTrainDocs, MsgBoxStyle.OkOnly, AppTitle)
			Exit Sub
		End If


		'/// set trainNeeded to lt if KB-file cannot be found
		trainNeeded = False

		' trainNeeded here means the save dialog must be shown: it is set when the path is empty,
		' the folder is missing or the name is empty.
		Dim directoryKB As DirectoryInfo = If(Len(txtPath.Text) = 0, Nothing, New DirectoryInfo(txtPath.Text))
		If directoryKB Is Nothing OrElse Not directoryKB.Exists Then
			trainNeeded = True
		End If

		If Len(txtPath.Text) = 0 Or Len(txtName.Text) = 0 Then
			trainNeeded = True
		End If

		fileName = txtPath.Text & "\" & txtName.Text
		If trainNeeded Then

			'/// create the directory path if needed
			If Len(txtPath.Text) > 0 AndAlso Not Directory.Exists(txtPath.Text) Then
				' The folder is created before the save dialog opens so that the proposed path
				' exists.
				Directory.CreateDirectory(txtPath.Text)
			End If

			With SaveFileDialog1

				.FileName = Path.Combine(txtPath.Text, txtName.Text & m_Fileextension)

				'/// set dialog title
				.Title = My.Resources.dlgCreateKnowledgeBase_lng.SaveAsTitle

				'/// set filter to show only GLKBs
				.Filter = My.Resources.dlgCreateKnowledgeBase_lng.GGLKB & " (*" & m_Fileextension & ")|*" & m_Fileextension

				'/// calculate full path name if dialog is not cancelled
				If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.Cancel Then
					fileName = .FileName
					' Only the file-name part goes back into txtName; txtPath keeps its old text.
					txtName.Text = fileName.Substring(fileName.LastIndexOf("\") + 1)
				Else
					Exit Sub
				End If
			End With
		End If

		'Validate full path name length
		If fileName.Length > 255 Then
			MessageBox.Show(My.Resources.dlgCreateKnowledgeBase_lng.VerifyPathLength, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		'/// start training the new KB
		kbFileInfo = New FileInfo(fileName)
		kbName = kbFileInfo.Name
		' Removes the extension so m_Fileextension can be re-added, e.g. "kb1.abc" becomes "kb1";
		' the default "knowledgebase1" has no extension and stays as is, later becoming
		' "knowledgebase1" plus m_Fileextension.
		kbName = kbName.Substring(0, kbName.Length - kbFileInfo.Extension.Length)
		directoryName = kbFileInfo.DirectoryName

		kbInfo = New CscKnowledgeBaseInfoClass()
		kbInfo.ExtractionMethod = DirectCast(m_trainableExtractionMethod, Galtarix.Cascade.Project.ICscExtractionMethod)

		' The license field receives the current time in general date format.
		time = Now.ToString("G")

		kbInfo.description = txtDescription.Text
		kbInfo.name = kbName & m_Fileextension
		kbInfo.owner = txtOwner.Text
		kbInfo.license = time

		If chkCreateLicensedKB.Checked Then
			kbInfo.SetLicensePassword(m_KBPassword)
		End If
		kbFileNameWithPath = directoryName & "\" & kbName & m_Fileextension

		' Asked before StartTraining, so declining leaves nothing started.
		If (New FileInfo(kbFileNameWithPath).Exists) Then
			If MessageBox.Show(String.Format(My.Resources.dlgCreateKnowledgeBase_lng.OverwriteText, kbFileNameWithPath.ToString), AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
				Exit Sub
			End If
		End If

		If optKBAlgo.CheckedIndex = 0 Then
			kbInfo.StartTraining(CscKnowledgeBaseAlgo.GeneralTraining)
		Else
			kbInfo.StartTraining(CscKnowledgeBaseAlgo.SpecificTraining)
		End If
		'/// train the KB
		Try
			Me.Enabled = False

			For i As Integer = 0 To chklbTrainingFolder.CheckedItems.Count - 1

				Dim fc As CheckBoxItem = DirectCast(chklbTrainingFolder.CheckedItems(i), CheckBoxItem)

				lblInfo.Text = String.Format(My.Resources.dlgCreateKnowledgeBase_lng.InfoAddCurrentFolder, fc.Name)

				' get the documents for a given subset (and class)
				Dim dict As Dictionary(Of String, List(Of IDocument)) = _
					Me._extTrainingSet.GetDocumentsForTraining(fc.Name, m_oSelectedClass.Name)

				upbDocs.Value = 0
				upbDocs.Maximum = dict(m_oSelectedClass.Name).Count
				upbDocs.Refresh()
				Dim iCount As Integer = 0

				' train the documents
				For Each doc As Galtarix.Transformation.Interfaces.IDocument In dict(m_oSelectedClass.Name)
					' A failing document is reported and skipped, and the loop goes on; the
					' progress bar does not advance for it, so it is set to full after the loop.
					Try
						Dim locatorNameFieldNameMap As IDictionary(Of LocatorNameInfo, String) = m_oSelectedClass.CreateTrainableLocatorNameInfoToFieldNameMappings()

						' get the training field
						Dim tField As Galtarix.Cascade.XDoc.CscXDocField = _
							TrainingFieldGenerator.CreateTrainingData(Me.m_locatorDef, m_oSelectedClass, doc.XDocument, locatorNameFieldNameMap)

						'/// train document
						kbInfo.TrainDocument(CType(doc.XDocument, CscXDocument), tField)
						' Each document is unloaded right after training, and with GC.Collect
						' every 20 documents this limits memory held during long runs.
						doc.UnloadDocument()
						upbDocs.Value += 1
						upbDocs.Refresh()

					Catch ex As Exception        '/// Strange error on document
						dlgErrorMessage.ShowErrorEx(ex, "", "")
					End Try
					iCount += 1
					' iCount also counts failed documents, so collection happens every 20
					' attempts.
					If iCount = 20 Then
						iCount = 0
						GC.Collect()
					End If
				Next
			Next
			GC.Collect()
			upbDocs.Value = upbDocs.Maximum
			upbDocs.Refresh()

			' StopTraining and Save are reached only if no exception escapes the loops; otherwise
			' the knowledge base is not written.
			kbInfo.StopTraining()

			'/// save the KB
			kbInfo.Save(kbFileNameWithPath)
			kbInfo = Nothing

			MsgBox(String.Format(My.Resources.dlgCreateKnowledgeBase_lng.CreateSuccess, txtName.Text), MsgBoxStyle.OkOnly, AppTitle)

			Me.Enabled = True
			Me.Close()
		Catch ex As Exception
			dlgErrorMessage.ShowErrorEx(ex, "", "")
		End Try

		Me.Enabled = True
	End Sub

#End Region

	'/// event handlers /////////////////////////////////////////////////
#Region "Code for Private Sub btnSelName_Click()"
	'/// Purpose: react on clicks on the SelName Button.
	'///          Pops up a SaveFileDialog Control so the user can
	'///          select the name and path for a new KB
#Region "Code for Private Sub Help()"

	Private Sub btnSelName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelName.Click
		With SaveFileDialog1
			'/// set default filename and path name
			If txtPath.Text.EndsWith("\") Then
				' A trailing backslash is dropped so joining does not double it, e.g. "C:\kb\"
				' with "kb1" gives "C:\kb\kb1".
				.FileName() = txtPath.Text.Substring(0, txtPath.Text.Length - 1)
			Else
				.FileName() = txtPath.Text
			End If
			.FileName() = .FileName() & "\" & txtName.Text

			'/// set dialog title
			.Title = My.Resources.dlgCreateKnowledgeBase_lng.SaveAsTitle

			'/// set filter to show only GLKBs
			.Filter = My.Resources.dlgCreateKnowledgeBase_lng.GGLKB & " (*" & m_Fileextension & ")|*" & m_Fileextension

			If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.Cancel Then
				'/// calculate full path name if dialog is not cancelled
				txtPath.Text = .FileName().Substring(0, .FileName.LastIndexOf("\"))
				txtName.Text = .FileName().Substring(.FileName.LastIndexOf("\") + 1)
			End If
		End With
	End Sub


#End Region


#End Region
#Region "Code for Private Sub btnCancel_Click()"
	'/// Purpose: react on clicks on the cancel Button.

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		'/// close the window
		Me.Close()
	End Sub

#End Region
#Region "Code for Private Sub btnHelp_Click()"
	'/// Purpose: react on clicks on the Help Button.

	Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
		Help()
	End Sub
#End Region
#Region "Code for Private Sub Form_KeyDown()"
	'/// Purpose: react on keystrokes to provide context sensitive
	'///          help

	Private Sub dlgCreateKnowledgeBase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
		Handles Me.KeyDown

		If e.KeyCode = Keys.F1 Then
			Help()
		End If
	End Sub
#End Region

#End Region

	Private Sub Help()

		' The host that subscribes to ShowHelp decides how context 2010 is displayed.
		RaiseEvent ShowHelp(HELP_CONTEXT_ID)

	End Sub

	Private Sub chkCreateLicensedKB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
		Handles chkCreateLicensedKB.CheckedChanged
		If chkCreateLicensedKB.Checked Then
			m_KBPassword = dlgKnowledgeBasePassword.GetNewKnowledgeBasePassword(Me)
			' An empty password unchecks the box; that change fires this handler again, which does
			' nothing since Checked is False.
			If Len(m_KBPassword) = 0 Then
				chkCreateLicensedKB.Checked = False
			End If
		End If
	End Sub


End Class
