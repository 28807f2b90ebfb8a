' Builds a modal dialog listing per-class precision and recall from a classification error matrix,
' and exports that table or per-document results to delimited text files. DisplayPrecision is the
' entry point: it keeps the project and document tree in fields, fills the grid through InitTree
' and the matrix counts, then blocks in ShowDialog. While the dialog is open, the save handlers
' read the grid rows or walk the stored document tree recursively. Window position and size go to
' the registry on closing and are restored on load.
Option Strict On
Option Explicit On
Imports Galtarix.Locator.modInfo
Imports Galtarix.ProjectExtension
Imports Galtarix.Transformation.Shared.Registry

Public Class frmPrecisionRecall
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Root of the document tree handed to DisplayPrecision, kept so the details export can walk it
    ''' later from a menu handler.
    ''' </summary>
    Private m_RootNode As Cascade.Project.CscDocNode
    ''' <summary>
    ''' Project used for class lookups by ID, the result-matrix exceptions and the classification
    ''' result tag during both display and export.
    ''' </summary>
    Private m_Project As Cascade.Project.CscProject

    ''' <summary>
    ''' Help context passed to ShowHelp from both the F1 key and the Contents menu.
    ''' </summary>
    Private Const HELP_CONTEXT_ID As Integer = 6

    ''' <summary>
    ''' Expects a filled error matrix for the given project; does not return until the user closes
    ''' the dialog, because it ends in ShowDialog.
    ''' </summary>
    Public Sub DisplayPrecision(ByRef ErrMatrix As Cascade.Stat.AxCscErrorMatrix, ByRef Proj As Cascade.Project.CscProject, ByRef RootNode As Cascade.Project.CscDocNode)

        Dim ClassCount As Integer
        Dim ClassCnt1 As Integer
        Dim DocsInProject As Integer
        Dim DocCorrectExpect As Integer
        Dim DocExported As Integer
        Dim DocImported As Integer
        Dim DocRejected As Integer
        Dim ExpectedClassID As Integer
        Dim SuggestedClassID As Integer
        Dim TotalDocsInProject As Integer
        Dim TotalCorrProject As Integer
        Dim TotalExpSugProject As Integer
        Dim TotalCorrExpProject As Integer
        Dim TotalRejectProject As Integer
        Dim ImportDocs As Integer
        Dim LastClassError As Cascade.Project.CscResultMatrixException = Nothing

        Dim ClassName As String
        Dim ClassItm As Cascade.Project.CscClass
        Dim Index As Integer
        Dim Precision As Double
        Dim Recall As Double
        Dim idx As Integer

        ' Both fields are set before the grid is filled and the dialog shown, since the save
        ' handlers depend on them while the dialog is open.
        m_RootNode = RootNode

        m_Project = Proj

        InitTree()

        ClassCount = Proj.ClassCount
        TotalDocsInProject = 0
        TotalCorrProject = 0
        TotalRejectProject = 0

        ' One grid row per project class; the per-class counters are reset at the top of each pass
        ' so nothing carries over between classes.
        For Index = 0 To ClassCount - 1
            'Get Information for Expected Classes
            DocsInProject = 0
            DocCorrectExpect = 0
            DocImported = 0
            DocExported = 0
            DocRejected = 0
            ExpectedClassID = m_Project.ClassByIndex(Index).ClassID
            ' The diagonal cell gives the documents counted for this class in both positions; it
            ' seeds the correct count used by precision and recall.
            DocCorrectExpect = ErrMatrix.GetDocumentCount(ExpectedClassID, ExpectedClassID)
            ' Reference document count for the class, used as the recall denominator and as the
            ' starting point of the rejected count.
            DocsInProject = ErrMatrix.get_RefDocCount(ExpectedClassID)

            'Get Information for classes imported into this folder
            For ClassCnt1 = 0 To ClassCount - 1
                SuggestedClassID = m_Project.ClassByIndex(ClassCnt1).ClassID
                If SuggestedClassID <> ExpectedClassID Then
                    ' For each other class, the cell with that class first and this class second
                    ' is read; whether it counts depends on a matching result-matrix exception.
                    ImportDocs = ErrMatrix.GetDocumentCount(SuggestedClassID, ExpectedClassID)
                    LastClassError = m_Project.ResultMatrixExceptions.Item(SuggestedClassID, ExpectedClassID)
                    If Not LastClassError Is Nothing Then
                        If LastClassError.ExceptionStatus = Cascade.Project.CscResultMatrixExceptionStatus.cscResultMatrixExceptionStatus_Accept Then
                            ' An accepted exception turns the off-diagonal documents into correct
                            ' ones for this class.
                            DocCorrectExpect = DocCorrectExpect + ImportDocs
                        End If
                    Else
                        ' Only cells with no exception add to the imported count; an exception
                        ' with any status other than accept leaves the documents uncounted.
                        DocImported = DocImported + ImportDocs
                    End If
                End If
            Next

            For ClassCnt1 = 0 To ClassCount - 1
                SuggestedClassID = m_Project.ClassByIndex(ClassCnt1).ClassID
                If SuggestedClassID <> ExpectedClassID Then
                    ' Mirror of the first loop with the matrix indices swapped, so this class is
                    ' now the first index.
                    ImportDocs = ErrMatrix.GetDocumentCount(ExpectedClassID, SuggestedClassID)
                    LastClassError = m_Project.ResultMatrixExceptions.Item(ExpectedClassID, SuggestedClassID)
                    ' Any exception for this cell, accepted or not, keeps its documents out of the
                    ' exported count.
                    If LastClassError Is Nothing Then
                        DocExported = DocExported + ImportDocs
                    End If
                End If
            Next

            ' Whatever is neither correct nor imported is rejected, e.g. 10 reference documents, 8
            ' correct and 1 imported leave 1 rejected.
            DocRejected = DocsInProject - DocCorrectExpect - DocImported

            ' From here on, a runtime error in this method does not stop it; execution resumes at
            ' the following statement, so a failing lookup still yields a row.
            On Error Resume Next
            ClassItm = Proj.ClassByID(ExpectedClassID)
            If Not ClassItm Is Nothing Then
                ClassName = ClassItm.Name
            Else
                ' Classes the project cannot resolve are shown under a generic label followed by
                ' their numeric ID.
                ClassName = frmPrecisionRecall_lng._Class & " " & CStr(ExpectedClassID)
            End If
            ' AddItem returns the new row's index, which addresses all cells filled below.
            idx = PrecisionTree.AddItem(ClassName)
            ' Precision is correct over correct plus exported, e.g. 8 correct and 2 exported give
            ' 8 / 10 = 80.00%; a class with neither shows 0 instead of dividing by zero.
            If (DocCorrectExpect + DocExported) > 0 Then
                Precision = DocCorrectExpect / (DocCorrectExpect + DocExported)
            Else
                Precision = 0
            End If

            ' Recall is correct over reference documents, e.g. 8 of 10 gives 80.00%; a class with
            ' no reference documents shows 0.
            If DocsInProject > 0 Then
                Recall = DocCorrectExpect / DocsInProject
            Else
                Recall = 0
            End If

            ' Columns 1 to 5 hold raw counts and columns 6 and 7 hold percentages with two
            ' decimals, in the order the export header also uses.
            PrecisionTree.CellText(idx, 1) = CStr(DocsInProject)
            PrecisionTree.CellText(idx, 2) = CStr(DocCorrectExpect)
            PrecisionTree.CellText(idx, 3) = CStr(DocImported)
            PrecisionTree.CellText(idx, 4) = CStr(DocExported)
            PrecisionTree.CellText(idx, 5) = CStr(DocRejected)
            PrecisionTree.CellText(idx, 6) = FormatPercent(Precision, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            PrecisionTree.CellText(idx, 7) = FormatPercent(Recall, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            ' Raw counts are summed here so the project row can be computed from pooled counts
            ' after the loop.
            TotalDocsInProject = TotalDocsInProject + DocsInProject
            TotalCorrProject = TotalCorrProject + DocCorrectExpect
            TotalExpSugProject = TotalExpSugProject + DocImported
            TotalCorrExpProject = TotalCorrExpProject + DocExported
            TotalRejectProject = TotalRejectProject + DocRejected
        Next

        'Separator line
        idx = Me.PrecisionTree.AddItem("--------------")

        'Add the last Line
        If (TotalCorrProject + TotalCorrExpProject) > 0 Then
            ' Project precision pools the counts instead of averaging class percentages, e.g.
            ' classes at 8/10 and 1/2 give 9/12 = 75.00%, not 65%.
            Precision = TotalCorrProject / (TotalCorrProject + TotalCorrExpProject)
        Else
            Precision = 0
        End If

        If (TotalCorrProject + TotalExpSugProject) > 0 Then
            Recall = TotalCorrProject / TotalDocsInProject
        Else
            Recall = 0
        End If
        ' Project summary row, appended after the separator row so it is the last row in the grid
        ' and in the saved table.
        idx = PrecisionTree.AddItem(frmPrecisionRecall_lng.Project)
        PrecisionTree.CellText(idx, 1) = CStr(TotalDocsInProject)
        PrecisionTree.CellText(idx, 2) = CStr(TotalCorrProject)
        PrecisionTree.CellText(idx, 3) = CStr(TotalExpSugProject)
        PrecisionTree.CellText(idx, 4) = CStr(TotalCorrExpProject)
        PrecisionTree.CellText(idx, 5) = CStr(TotalRejectProject)
        PrecisionTree.CellText(idx, 6) = FormatPercent(Precision, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        PrecisionTree.CellText(idx, 7) = FormatPercent(Recall, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

        Dim TreeWidth As Integer

        TreeWidth = 0
        ' Summing every column width lets the horizontal scroll range cover all eight columns.
        For Index = 0 To PrecisionTree.Columns - 1
            TreeWidth = CInt(TreeWidth + PrecisionTree.ColumnWidth(CShort(Index)))
        Next Index
        PrecisionTree.HorizontalExtent = TreeWidth
        ' Resets the horizontal scroll position to the leftmost column before the dialog appears.
        PrecisionTree.HorizontalOffset = 0
        ' Modal display; control returns to the caller only after the form closes.
        Me.ShowDialog()

    End Sub


    Private Sub InitTree()
        ' Clearing first keeps rows from a previous call from piling up if the same form is
        ' reused.
        PrecisionTree.Clear()
        PrecisionTree.Columns = 8
        PrecisionTree.ColumnText(0) = frmPrecisionRecall_lng.Class_name
        PrecisionTree.ColumnText(1) = frmPrecisionRecall_lng.All_docs
        PrecisionTree.ColumnText(2) = frmPrecisionRecall_lng.Correct
        PrecisionTree.ColumnText(3) = frmPrecisionRecall_lng.Exported
        PrecisionTree.ColumnText(4) = frmPrecisionRecall_lng.Imported
        PrecisionTree.ColumnText(5) = frmPrecisionRecall_lng.Rejected
        PrecisionTree.ColumnText(6) = frmPrecisionRecall_lng.Precision
        PrecisionTree.ColumnText(7) = frmPrecisionRecall_lng.Recall
        PrecisionTree.OpenEnded = True
        PrecisionTree.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.RowHeadersHidden
    End Sub

    Private Sub frmPrecisionRecall_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        PrecisionTree.Left = 0
        ' Keeps the grid filling the whole client area whenever the window is resized.
        PrecisionTree.Width = Me.ClientRectangle.Width
        PrecisionTree.Top = 0
        PrecisionTree.Height = Me.ClientRectangle.Height
    End Sub

	Public Sub mnClose_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnClose.Popup
		' Opening this menu closes the form straight away, the same as clicking it.
		mnClose_Click(eventSender, eventArgs)
	End Sub

	Public Sub mnClose_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnClose.Click
		Me.Close()
	End Sub

	Public Sub mnSave_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnSave.Popup
		' Opening this menu starts the save immediately, the same as clicking it.
		mnSave_Click(eventSender, eventArgs)
	End Sub

	''' <summary>
	''' Asks for a target file first, then writes a header plus every grid row; cancelling or a
	''' dialog failure returns without creating a file.
	''' </summary>
	Public Sub mnSave_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnSave.Click
		Dim nr As Integer
		Dim nc As Integer
		Dim s As String

        Dim Delimiter As String
		Dim ts As System.IO.StreamWriter = Nothing

        Try
            With SaveFileDialog1
                .Title = frmPrecisionRecall_lng.Save_Precision_Recall_Statistic
                .FileName = "*.txt"
                .Filter = frmPrecisionRecall_lng.FileFilter
                .FilterIndex = 1

                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

                ' The first filter entry selects tab-separated output; any other choice uses
                ' semicolons.
                If .FilterIndex = 1 Then
                    Delimiter = vbTab
                Else
                    Delimiter = ";"
                End If
            End With
        Catch ex As Exception
            Return
        End Try


		Try
			'Open the file
            ts = New System.IO.StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.Unicode)
            'Write the first line of csv file
            s = frmPrecisionRecall_lng.Class_name & Delimiter
            s = s & frmPrecisionRecall_lng.All_docs & Delimiter
            s = s & frmPrecisionRecall_lng.Correct & Delimiter
            s = s & frmPrecisionRecall_lng.Exported & Delimiter
            s = s & frmPrecisionRecall_lng.Imported & Delimiter
            s = s & frmPrecisionRecall_lng.Rejected & Delimiter
            s = s & frmPrecisionRecall_lng.Precision & Delimiter
            s = s & frmPrecisionRecall_lng.Recall

            ' Header labels follow the same order as the grid's column captions.
            ts.WriteLine(s)

            ' Every grid row is written, including the separator and project rows, with each
            ' cell's text copied as shown.
            For nr = 0 To PrecisionTree.ListCount - 1
                s = ""
                For nc = 0 To PrecisionTree.Columns - 1
                    If nc > 0 Then s = s & Delimiter
                    s = s & PrecisionTree.CellText(nr, CShort(nc))
                Next
                ts.WriteLine(s)
            Next

            ' Closed on success; the error path below disposes the writer instead.
            ts.Close()


        Catch Ex As Exception
            ' Restores the default cursor before the error dialog is shown.
            Cursor = Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(Ex, "", "")
            If ts IsNot Nothing Then ts.Dispose()
        End Try

	End Sub

	Public Sub mnSaveDetails_Popup(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnSaveDetails.Popup
		mnSaveDetails_Click(eventSender, eventArgs)
	End Sub

    ''' <summary>
    ''' Same file selection and delimiter rule as the table export, but writes one line per document
    ''' from the stored document tree.
    ''' </summary>
    Public Sub mnSaveDetails_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnSaveDetails.Click
        Dim ts As System.IO.StreamWriter = Nothing

        Dim Delimiter As String

        Dim s As String
        Try
            With SaveFileDialog1
                .Title = frmPrecisionRecall_lng.Save_classification_details
                .FileName = "*.txt"
                .Filter = frmPrecisionRecall_lng.FileFilter
                .FilterIndex = 1

                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

                If .FilterIndex = 1 Then
                    Delimiter = ControlChars.Tab
                Else
                    Delimiter = ";"
                End If
            End With
        Catch ex As Exception
            Return
        End Try

        Try
            ts = New System.IO.StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.Unicode)

            ' File name followed by three class-name and confidence pairs, matching the three
            ' result slots filled per document.
            s = frmPrecisionRecall_lng.Filename & Delimiter & frmPrecisionRecall_lng.Classname & Delimiter & frmPrecisionRecall_lng.Confidence & Delimiter & frmPrecisionRecall_lng.Classname & Delimiter & frmPrecisionRecall_lng.Confidence & Delimiter & frmPrecisionRecall_lng.Classname & Delimiter & frmPrecisionRecall_lng.Confidence
            ts.WriteLine(s)

            ' Recursion from the stored root writes the body lines.
            SaveClassificationResults(m_RootNode, ts, Delimiter)

            ts.Close()
        Catch Ex As Exception
            Cursor = Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(Ex, "", "")
            If ts IsNot Nothing Then ts.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one line for the given node when a file name can be found, then repeats for every
    ''' subnode in depth-first order, parent before children.
    ''' </summary>
    Private Sub SaveClassificationResults(ByRef RootNode As Cascade.Project.CscDocNode, ByRef ts As System.IO.StreamWriter, ByRef Delimiter As String)

        Dim TmpStr As String = ""
        Dim i As Integer
        Dim l As Integer
        Dim ClassResult As Cascade.Project.CscResult
        ' Declared with upper bound 3, so four slots exist, but only the first three are ever
        ' filled and written.
        Dim ClassNames(3) As String
        Dim Confidences(3) As Single
        Dim ClassID As Integer
        Dim Cls As Cascade.Project.CscClass
        Dim XDOC As Cascade.Project.CscXDocNode
        Dim SubNode As Cascade.Project.CscDocNode

        ' File name is taken from the XDoc representation, then Asci, then Tiff, each tried only
        ' while no name has been found.
        XDOC = CType(RootNode.GetRepresentation("XDoc"), Cascade.Project.CscXDocNode)
        If Not XDOC Is Nothing Then
            TmpStr = XDOC.FileName
        End If

        If Len(TmpStr) = 0 Then
            ' file name from ascii representation
            Dim Asci As Cascade.Project.CscTextRepresentation
            Asci = CType(RootNode.GetRepresentation("Asci"), Cascade.Project.CscTextRepresentation)
            If Not Asci Is Nothing Then
                TmpStr = Asci.FileName
            End If
        End If

        If Len(TmpStr) = 0 Then
            'File Name from Tiff Representation
			Dim Tiff As Cascade.ImageClassifier.CscTiffRepresentation
            Tiff = CType(RootNode.GetRepresentation("Tiff"), Cascade.ImageClassifier.CscTiffRepresentation)
            If Not Tiff Is Nothing Then
                TmpStr = Tiff.FileName
            End If
        End If

        ' Nodes without any file name write nothing, but their subnodes are still visited below.
        If Len(TmpStr) > 0 Then
            ' Slots are cleared on every call so an entry with fewer results shows empty names and
            ' 0.00% in the unused pairs.
            For i = 0 To 2
                Confidences(i) = 0
                ClassNames(i) = ""
            Next

            ' Result stored under the project's classification tag; if it is missing, the line
            ' still appears with empty class names and zero confidences.
            ClassResult = RootNode.GetResult(m_Project.ClsResultRepTag)

            If Not ClassResult Is Nothing Then
                l = ClassResult.NumberOfConfidences
                ' At most the three best candidates are written, whatever the result holds.
                If l > 3 Then
                    l = 3
                End If
                For i = 0 To l - 1
                    Confidences(i) = ClassResult.BestConfidence(i)
                    ClassID = ClassResult.BestClassID(i)
                    ' If the class lookup throws, the slot gets a "ClassId" label with the number
                    ' instead of failing the export.
                    Try
                        Cls = m_Project.ClassByID(ClassID)
                        ClassNames(i) = Cls.Name
                    Catch
                        ClassNames(i) = String.Format("ClassId {0}", ClassID.ToString)
                    End Try
                Next i
            End If

            ' Confidences are written as percentages with two decimals, e.g. 0.925 becomes 92.50%.
            TmpStr = TmpStr & Delimiter & ClassNames(0) & Delimiter & FormatPercent(Confidences(0), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & Delimiter & ClassNames(1) & Delimiter & FormatPercent(Confidences(1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & Delimiter & ClassNames(2) & Delimiter & FormatPercent(Confidences(2), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

            ts.WriteLine(TmpStr)
        End If

        'Browse All SubNodes
        If RootNode.Subnodes.Count > 0 Then
            For i = 0 To RootNode.Subnodes.Count - 1
                SubNode = RootNode.Subnodes.ItemByIndex(i)
                SaveClassificationResults(SubNode, ts, Delimiter)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Saves the window's position and size under the settings key; if a write throws, the rest are
    ''' skipped and the close goes ahead.
    ''' </summary>
    Private Sub frmPrecisionRecall_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "PrecisionRecall.Top", CStr(Me.Top))
            RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "PrecisionRecall.Left", CStr(Me.Left))
            RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "PrecisionRecall.Height", CStr(Me.Height))
            RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "PrecisionRecall.Width", CStr(Me.Width))
        Catch Ex As Exception
            Return
        End Try

    End Sub

	Private Sub frmPrecisionRecall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim positionTop As Integer
		Dim positionLeft As Integer
		Dim positionHeight As Integer
		Dim positionWidth As Integer

        Try
            ' -1 is the default returned when no value is stored and means nothing has been saved
            ' yet.
            positionTop = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "PrecisionRecall.Top", CStr(-1)))
			positionLeft = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "PrecisionRecall.Left", CStr(-1)))
			' Missing top or left means the window opens centred; otherwise both saved coordinates
			' are applied manually.
			If positionTop = -1 Or positionLeft = -1 Then
				Me.StartPosition = FormStartPosition.CenterScreen
			Else
				Me.StartPosition = FormStartPosition.Manual
				Me.Top = positionTop
				Me.Left = positionLeft
			End If
			positionHeight = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "PrecisionRecall.Height", CStr(-1)))
			' Height and width are restored independently, each only if its own value was saved.
			If positionHeight <> -1 Then
				Me.Height = positionHeight
			End If
			positionWidth = CInt(RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, "PrecisionRecall.Width", CStr(-1)))
			If positionWidth <> -1 Then
				Me.Width = positionWidth
			End If
        Catch Ex As Exception
            ' A value that cannot be converted ends the restore early, keeping whatever was
            ' already applied.
            Return
        End Try

	End Sub

    Private Sub mnContents_Click(ByVal sender As Object, e As EventArgs) Handles mnContents.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Shared because it uses only the constant help context and no instance state.
    ''' </summary>
    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub frmPrecisionRecall_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the same help page as the Contents menu.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub
End Class
