Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared
Imports Galtarix.Memphis.Forms
Imports Galtarix.Locator
Imports Galtarix.Validation
Imports Galtarix.Verification
Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.TableLoc
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Transformation.DocumentSet

''' <summary>
''' Parts of the frmMain form covering the main form's functionality belonging to document 
''' and class handling including file lists, document viewer, and verification.
''' </summary>
''' <remarks></remarks>
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IApplicationWindow
    Implements Galtarix.ProjectExtension.IApplication, IDisable

    ' This Flag is set to true when the learn set is modified since the last save.

    ''' <summary>
    ''' Only records that OCR is wanted. AddTrainingFiles checks and clears this flag after
    ''' adding files.
    ''' </summary>
    Private Sub m_Project_PerformOCROnDemand(ByVal pXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal PageNr As Integer)
        m_bOCRRequired = True
    End Sub

    Private Sub CreateLocator(ByVal ClassName As String, ByVal LocatorName As String, ByVal TableModelName As String, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument)
        Dim i As Integer
        Dim oClass As CscClass
        Dim oLocDef As CscLocatorDef
        Dim oTable As CscXDocTable
        Dim oRow As CscXDocTableRow
        Dim oTableTmplt As CscMasterCell
        Dim sColName As String
        Dim oTableLoc As CscTableLocator
        Dim oExtrMethod As CscExtractionMethod
        Dim oEMReg As CscExtractionMethodRegistry

        ' Nothing is created when the document has no table or the table has no rows.
        oTable = GetTable(oXDoc)
        If oTable Is Nothing Then
            Exit Sub
        End If
        If oTable.Rows.Count = 0 Then
            Exit Sub
        End If

        ' An unknown class name means no locator is created or changed.
        oClass = m_Project.ClassByName(ClassName)

        If Not oClass Is Nothing Then
            ' An existing locator of the same name is reused. Otherwise a new one is added to
            ' the class.
            If oClass.Locators.ItemExists(LocatorName) Then
                oLocDef = oClass.Locators.ItemByName(LocatorName)
            Else
                oLocDef = New CscLocatorDef
                oLocDef.Name = LocatorName
                oClass.Locators.Add(oLocDef)
            End If

            Try
                ' A failed sample add shows the message and stops before any locator method is
                ' assigned.
                m_Project.AddSampleDoc2(oClass.Name, oXDoc, TABLE_SAMPLE_PREFIX)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                Exit Sub
            End Try

            ' Only the first row of the sample table serves as the design row. The other rows
            ' are not read.
            oRow = oTable.Rows.ItemByIndex(0)

            oEMReg = New CscExtractionMethodRegistry
            oExtrMethod = oEMReg.CreateExtractionMethod("Tables")
            oLocDef.AssignLocatorMethod(oExtrMethod)
            oTableLoc = CType(oLocDef.LocatorMethod, CscTableLocator)
            oTableLoc.TableDefSettings.Mode = CscTableMode.TableModeDef

            With oTableLoc.TableDefSettings.DesignTable.MasterItem
                ' Get the number of lines for the row at design time.
                .SetLineCount(GetLineCount(oRow, oXDoc))
                .Left = oRow.Left(oRow.StartPage)
                .Top = oRow.Top(oRow.StartPage)
                .Width = oRow.Width(oRow.StartPage)
                .Height = oRow.Height(oRow.StartPage)
            End With

            ' With an empty table model name the locator keeps the row geometry and line count
            ' but gets no master cells.
            If TableModelName.Length <> 0 Then
                oTableLoc.TableDefSettings.TableModelName = TableModelName
            Else
                Exit Sub
            End If

            For i = 0 To oRow.Cells.Count - 1
                ' Cells of zero width are skipped here and in the line-range helpers, so empty
                ' cells never shape the template.
                If oRow.Cells.ItemByIndex(i).Width > 0 Then
                    oTableTmplt = New CscMasterCell
                    With oTableTmplt
                        ' Cell offsets are stored relative to the row's left and top on its
                        ' start page. For example, a row at left 120 with a cell at left 300
                        ' gives a master cell Left of 180.
                        .Left = oRow.Cells.ItemByIndex(i).Left - oRow.Left(oRow.StartPage)
                        .Top = oRow.Cells.ItemByIndex(i).Top - oRow.Top(oRow.StartPage)
                        .Width = oRow.Cells.ItemByIndex(i).Width
                        .Height = oRow.Cells.ItemByIndex(i).Height
                        .CalcCellType(oRow.Cells.ItemByIndex(i).Text)
                        ' The column at index i is taken as the column of cell i. The row's
                        ' cells and the table's columns must therefore line up by index.
                        sColName = oTable.Columns.ItemByIndex(i).Name
                        .GCID = GetGCID(sColName)
                        .Type = CscCellTemplateKind.CellTmplt_Type_Writein
                        ' StartLine is relative to the row's first line, so a cell beginning
                        ' on the row's first text line gets 0. Both line numbers are indices
                        ' into the cell's own page's TextLines.
                        .StartLine = GetCellStartLine(oRow.Cells.ItemByIndex(i), oXDoc) - GetStartLine(oRow, oXDoc)
                        .MaxNumberOfLines = GetCellEndLine(oRow.Cells.ItemByIndex(i), oXDoc) - GetCellStartLine(oRow.Cells.ItemByIndex(i), oXDoc) + 1
                        ' Setting the minimum equal to the maximum makes the template expect
                        ' exactly the line count seen in the sample row.
                        .MinNumberOfLines = .MaxNumberOfLines
                    End With
                    oTableLoc.TableDefSettings.DesignTable.MasterItem.MasterCells.Append(oTableTmplt)
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Gets the identifier of the global column with the provided name.
    ''' </summary>
    ''' <param name="ColName">
    ''' The name of the global column to get the identifier for. 
    ''' </param>
    ''' <returns>The identifier of the global column.</returns>
    ''' <remarks></remarks>
    Private Function GetGCID(ByVal ColName As String) As Integer
        Dim i As Integer
        Dim nID As Integer

        ' The first global column whose default display name equals ColName wins. With no
        ' match the function returns 0.
        For i = 0 To m_Project.GlobalColumns.Count - 1
            If m_Project.GlobalColumns.ItemByIndex(i).DisplayNameLocalizations.Default = ColName Then
                nID = m_Project.GlobalColumns.ItemByIndex(i).ID
                Exit For
            End If
        Next i

        Return nID
    End Function

    ''' <summary>
    ''' Gets the number of lines contained in a row.
    ''' </summary>
    ''' <param name="oRow">The row to get the number of lines from.</param>
    ''' <param name="oXDoc">The XDoc document to get the number of lines from.</param>
    ''' <returns>The number of lines in the row.</returns>
    ''' <remarks></remarks>
    Private Function GetLineCount(ByVal oRow As CscXDocTableRow, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument) As Integer
        Dim nStartLine As Integer
        Dim nEndLine As Integer

        ' Get the lines for the row at design time.
        nStartLine = GetStartLine(oRow, oXDoc)
        nEndLine = GetEndLine(oRow, oXDoc)
        ' Either bound still holding its initial value means no cell of positive width
        ' overlapped a text line. The row is then reported as -1 lines instead of a computed
        ' span.
        If nEndLine < 0 Or nStartLine >= 999999 Then
            Return -1
        End If

        Return nEndLine - nStartLine + 1
    End Function

    ''' <summary>
    ''' Gets the start line number of a row.
    ''' </summary>
    ''' <param name="oRow">The row to get the start line number from.</param>
    ''' <param name="oXDoc">The XDoc document to get the start line number from.</param>
    ''' <returns>The start line number of the row.</returns>
    ''' <remarks></remarks>
    Private Function GetStartLine(ByVal oRow As CscXDocTableRow, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument) As Integer
        Dim iCellIndex As Integer
        Dim oCell As CscXDocTableCell
        ' 999999 means no line was found. It survives when the row has no cell of positive
        ' width or none of them overlaps a text line.
        Dim nStartLine As Integer = 999999
        Dim nSLine As Integer

        For iCellIndex = 0 To oRow.Cells.Count - 1
            oCell = oRow.Cells.ItemByIndex(iCellIndex)
            If oCell.Width > 0 Then
                nSLine = GetCellStartLine(oCell, oXDoc)
                If nSLine < nStartLine Then
                    nStartLine = nSLine
                End If
            End If
        Next iCellIndex
        Return nStartLine
    End Function

    ''' <summary>
    ''' Gets the end line number of a row.
    ''' </summary>
    ''' <param name="oRow">The row to get the end line number from.</param>
    ''' <param name="oXDoc">The XDoc document to get the end line number from.</param>
    ''' <returns>The end line number of the row.</returns>
    ''' <remarks></remarks>
    Private Function GetEndLine(ByVal oRow As CscXDocTableRow, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument) As Integer
        Dim iCellIndex As Integer
        Dim oCell As CscXDocTableCell
        ' -1 means no line was found. It is kept when no cell of positive width overlaps a
        ' text line.
        Dim nEndLine As Integer = -1
        Dim nELine As Integer

        ' Get the lines for the row at design time.
        For iCellIndex = 0 To oRow.Cells.Count - 1
            oCell = oRow.Cells.ItemByIndex(iCellIndex)
            If (oCell.Width > 0) Then
                nELine = GetCellEndLine(oCell, oXDoc)
                If nELine > nEndLine Then
                    nEndLine = nELine
                End If
            End If
        Next iCellIndex
        Return nEndLine
    End Function

    ''' <summary>
    ''' Gets the start line number of a table cell.
    ''' </summary>
    ''' <param name="c">The cell to get the start line number from.</param>
    ''' <param name="oXDoc">The XDoc document to get the start line number from.</param>
    ''' <returns>The start line number of the cell.</returns>
    ''' <remarks></remarks>
    Private Function GetCellStartLine(ByVal c As CscXDocTableCell, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument) As Integer
        Dim i As Integer
        Dim l As CscXDocTextLine
        ' Starts at 999999 and stays there if no text line on the cell's page overlaps the
        ' cell.
        Dim nStartLine As Integer = 999999

        ' The result is the lowest overlapping index in the page's TextLines collection. The
        ' line's position on the page is not compared.
        For i = 0 To oXDoc.Pages.ItemByIndex(c.PageIndex).TextLines.Count - 1
            l = oXDoc.Pages.ItemByIndex(c.PageIndex).TextLines.ItemByIndex(i)
            If Overlap(c, l) Then
                If i < nStartLine Then nStartLine = i
            End If
        Next i

        Return nStartLine
    End Function

    ''' <summary>
    ''' Gets the end line number of a table cell.
    ''' </summary>
    ''' <param name="c">The cell to get the end line number from.</param>
    ''' <param name="oXDoc">The XDoc document to get the end line number from.</param>
    ''' <returns>The end line number of the cell.</returns>
    ''' <remarks></remarks>
    Private Function GetCellEndLine(ByVal c As CscXDocTableCell, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument) As Integer
        Dim i As Integer
        Dim l As CscXDocTextLine
        ' Starts at -1 and stays there if no text line on the cell's page overlaps the cell.
        Dim nEndLine As Integer = -1

        For i = 0 To oXDoc.Pages.ItemByIndex(c.PageIndex).TextLines.Count - 1
            l = oXDoc.Pages.ItemByIndex(c.PageIndex).TextLines.ItemByIndex(i)
            If Overlap(c, l) Then
                If i > nEndLine Then nEndLine = i
            End If
        Next i

        Return nEndLine
    End Function

    ''' <summary>
    ''' Evaluates if a table cell and a text line overlap.
    ''' </summary>
    ''' <param name="c">The cell that is tested for overlap.</param>
    ''' <param name="l">The text line that is tested for overlap.</param>
    ''' <returns>TRUE if the cell and line overlap, FALSE otherwise.</returns>
    ''' <remarks></remarks>
    Private Function Overlap(ByVal c As CscXDocTableCell, ByVal l As CscXDocTextLine) As Boolean
        ' Only vertical extents are compared, so a line anywhere across the page width counts.
        ' Touching edges count as overlap: a cell from 100 to 120 and a line starting at 120
        ' overlap.
        If c.Top + c.Height < l.Top Then
            Overlap = False
        ElseIf c.Top > l.Top + l.Height Then
            Overlap = False
        Else
            Overlap = True
        End If
    End Function

    Private Sub CreateClass(ByVal NewClassName As String, ByVal ParentClassName As String)
        Try
            m_Project.AddClass(NewClassName, ParentClassName)
        Catch ex As Exception
            MsgBox(ex.Message, , m_IOEM.MsgBoxTitle)
            Exit Sub
        End Try
        ProjectModified()
    End Sub

    ''' <summary>
    ''' Handle resizing of the available space including class tree, file list, document viewer, and field definitions
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PanelMainNonMatrix_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelMainNonMatrix.Resize
        Dim ShowAll As Boolean = False
        ' When the outer panel collapses to zero height, the upper half's height is remembered
        ' so it can be restored when the panel grows again.
        If PanelMainNonMatrix.Height = 0 Then m_OldHeight = PanelNonMatrixUpperHalf.Height
        ' The upper half is capped at 80% of the outer panel. A 500 pixel panel allows at most
        ' 400 pixels.
        If PanelNonMatrixUpperHalf.Height > 0.8 * PanelMainNonMatrix.Height Then
            ShowAll = True
            PanelNonMatrixUpperHalf.Height = CInt(0.8 * PanelMainNonMatrix.Height)
        Else
            ' A remembered height larger than the current one is restored. Otherwise the
            ' memory is cleared.
            If m_OldHeight > PanelNonMatrixUpperHalf.Height Then PanelNonMatrixUpperHalf.Height = m_OldHeight Else m_OldHeight = 0
        End If
        ' After capping, with nothing remembered, the capped height is stored as the height to
        ' restore later.
        If ShowAll And m_OldHeight = 0 Then
            ' Make sure, that the topmost pane is the actual minimal size for later re-setting.
            m_OldHeight = PanelNonMatrixUpperHalf.Height
            ShowAll = False
        End If
    End Sub

    ''' <summary>
    ''' Handle external applications which ask for the title of the app
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MsgBoxTitle() As String Implements Galtarix.ProjectExtension.IApplication.MsgBoxTitle
        Get
            Return m_IOEM.MsgBoxTitle
        End Get
    End Property

    Public Function GetTitle() As String Implements Galtarix.Locator.IApplicationWindow.GetTitle
        Return MsgBoxTitle
    End Function

    ''' <summary>
    ''' Validation may ask for a private folder name which is intended only as a 
    ''' data folder, not as a executable folder.  But this application
    ''' has no private folder because there is no data.  If PrivateFolder is called
    ''' we'll return an empty string which they should handle.  Actually it does
    ''' not matter because a validation viewer is never loaded by this app.  We
    ''' are the only viewer used here.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PrivateFolder() As String Implements Galtarix.ProjectExtension.IApplication.PrivateFolder
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Used by the OCR and validation here to supply the registry path
    ''' so Windows preferences can be stored
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RegRoot() As String Implements Galtarix.ProjectExtension.IApplication.RegRoot
        Get
            Return "SOFTWARE\Galtarix\Transformation\4.0"
        End Get
    End Property

    ''' <summary>
    ''' The module name used to locate the online help
    ''' </summary>
    Public ReadOnly Property WebHelp_Modulename() As String Implements Galtarix.ProjectExtension.IApplication.WebHelp_Modulename
        Get
            Return "ProjectBuilder"
        End Get
    End Property

    ''' <summary>
    ''' The registry value name holding the online help root path
    ''' </summary>
    Public ReadOnly Property WebHelp_ValueName() As String Implements Galtarix.ProjectExtension.IApplication.WebHelp_ValueName
        Get
            Return "HelpRootPath"
        End Get
    End Property

    ''' <summary>
    ''' The registry section holding the online help settings
    ''' </summary>
    Public ReadOnly Property WebHelp_RegRoot() As String Implements Galtarix.ProjectExtension.IApplication.WebHelp_RegRoot
        Get
            Return m_IOEM.RegSection
        End Get
    End Property

    ''' <summary>
    ''' return the current docnode us used in the frmMain
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCurrentDocNode() As Galtarix.Cascade.Project.CscDocNode Implements Galtarix.Locator.IApplicationWindow.GetCurrentDocNode
        Return Me.m_oCurrentDocNode
    End Function

    Public Function GetDocViewer() As Galtarix.Locator.IDocumentViewer Implements Galtarix.Locator.IApplicationWindow.GetDocViewer
        ' The same form is returned both as the document viewer and as its properties.
        Return m_DocViewer
    End Function

    Public Function GetViewerProps() As Galtarix.Locator.IDocumentViewerProperties Implements Galtarix.Locator.IApplicationWindow.GetViewerProps
        Return m_DocViewer
    End Function

    Public Sub ShowFormatterDialog() Implements Galtarix.Locator.IApplicationWindow.ShowFormatterDialog
        OnProjectSettings("Formatting", False)
    End Sub

    Public Sub ShowCountrySettingsDialog() Implements Galtarix.Locator.IApplicationWindow.ShowCountrySettingsDialog
        OnProjectSettings("CountrySettings", False)
    End Sub

    Public Sub ShowDocReviewSettingsDialog() Implements Galtarix.Locator.IApplicationWindow.ShowDocReviewSettingsDialog
        OnProjectSettings("DocReview", False)
    End Sub

    Public Sub SetProjectModified() Implements Galtarix.Locator.IApplicationWindow.SetProjectModified
        ProjectModified()
    End Sub

    Public Sub TrainingPropsChanged()
        ' Only an open edit dialog is told to refresh. With none open the call does nothing.
        If Not m_oDlgEditDocument Is Nothing Then m_oDlgEditDocument.SetMustRefresh(True)
    End Sub

    Public Sub ShowDatabaseDialog() Implements Galtarix.Locator.IApplicationWindow.ShowDatabaseDialog
        OnProjectSettings("Databases", False)
    End Sub

    Public Sub ShowTableSettingsDialog(ByRef bProjectChanged As Boolean) Implements Galtarix.Locator.IApplicationWindow.ShowTableSettingsDialog
        OnProjectSettings("Tables", False)
        ' Reports the project's modified-since-save flag after the dialog closes. It is also
        ' True when the changes were made before the dialog opened.
        bProjectChanged = m_ProjModified
    End Sub

    Public Function ShowValidationMethodsDialog() As Boolean Implements Galtarix.Locator.IApplicationWindow.ShowValidationMethodsDialog
        Return OnProjectSettings("Validation", False)
    End Function

    Public Sub ShowDictionaryDialog() Implements Galtarix.Locator.IApplicationWindow.ShowDictionaryDialog
        OnProjectSettings("Dictionaries", False)
    End Sub

    Public Sub ShowRecogProfilesDialog() Implements Galtarix.Locator.IApplicationWindow.ShowRecogProfilesDialog
        OnProjectSettings("RecogProfiles", False)
    End Sub

    Public Sub ShowCleanupProfilesDialog() Implements Galtarix.Locator.IApplicationWindow.ShowCleanupProfilesDialog
        OnProjectSettings("CleanupProfiles", False)
    End Sub

    Public Sub ShowScriptWindow(ByVal ClassName As String) Implements Galtarix.Locator.IApplicationWindow.ShowScriptWindow
        m_Project.ShowScriptWindow(ClassName)
    End Sub

    Public Sub ShowFolderScriptWindow(ByVal FolderName As String) Implements Galtarix.Locator.IApplicationWindow.ShowFolderScriptWindow
        m_Project.ShowFolderScriptWindow(FolderName)
    End Sub

    ''' <summary>
    ''' Sets the control that displays the documents. Without a control the document viewer is used.
    ''' </summary>
    Public Sub SetViewerControl(ByVal ViewerControl As Galtarix.Locator.IViewerControl) Implements Galtarix.Locator.IApplicationWindow.SetViewerControl
        ' Passing Nothing falls back to the built-in document viewer and redisplays the
        ' current node in it. A supplied control is not asked to show anything here.
        If ViewerControl Is Nothing Then
            m_ViewerControl = m_DocViewer
            m_DocViewer.ShowDocNode(CtlFileLists.DocNode, False)
        Else
            m_ViewerControl = ViewerControl
        End If
        ' Navigation buttons follow the file list position. The list's index is compared with
        ' its count minus one to enable Next.
        m_ViewerControl.EnableNextDoc(CtlFileLists.GetFileListIndex() < CtlFileLists.GetFileListCount() - 1)
        m_ViewerControl.EnablePrevDoc(CtlFileLists.GetFileListIndex() > 0)
    End Sub

    Public Function GetViewerControl() As Galtarix.Locator.IViewerControl Implements Galtarix.Locator.IApplicationWindow.GetViewerControl
        Return m_ViewerControl
    End Function

    ''' <summary>
    ''' Exposed through the interface so extensions can make their forms owned by this window.
    ''' It forwards to the base implementation.
    ''' </summary>
    Public Shadows Sub AddOwnedForm(ByVal Form As System.Windows.Forms.Form) Implements Galtarix.Locator.IApplicationWindow.AddOwnedForm
        MyBase.AddOwnedForm(Form)
    End Sub

    ''' <summary>
    ''' The most documents that the batch and the training set may hold together when training files are added
    ''' (AddTrainingFiles). No file gives its value: it is set to the largest 16-bit count.
    ''' </summary>
    Private Const MaxDocPages As Integer = Short.MaxValue

    ''' <summary>
    ''' Display the New Forms dialog box to allow training files to
    ''' be browsed and added to the project.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddTrainingFiles()
        With frmNewForms
            If (.DlgNewForms_Renamed(m_Project.OCRSettings) = System.Windows.Forms.DialogResult.OK) Then

                ' The batch and training-set counts together are checked against MaxDocPages
                ' before any file is added. If over the limit, the method leaves after the
                ' message whatever button is pressed.
                If CtlFileLists.GetFileListCount() + Me.CtlFileLists.GetTrainsetCount() > MaxDocPages Then
                    Dim lresult As Integer
                    lresult = MsgBox(FrmMainResources.frmMain_lng.MSG_SpaceForNoMorePages, MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                    Exit Sub
                End If

                ' The flag is raised before the files are added, so recognition runs after
                ' every add. It is cleared again once done.
                m_bOCRRequired = True

                CtlFileLists.AddTrainingFiles()

                If m_bOCRRequired Then
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    ' When recognition does not succeed, documents are removed through
                    ' RemoveUnderRecognizedDocuments with the argument 100.
                    If Not CtlFileLists.PerformOCR Then
                        CtlFileLists.RemoveUnderRecognizedDocuments(100)
                    End If
                    m_bOCRRequired = False
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End If

                CtlFileLists.EnableTools()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Visit each document training file and build a sample set based
    ''' on a sequence of Xdoc documents per class
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateSampleSets()
        Dim IsToBeSaved As Boolean
        Dim IsToBeCreated As Boolean
        Dim oSampleSet As CscSampleSet
        Dim oDocNode As CscDocNode
        Dim oTrainSet As CscTrainset
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim ndocnode As Integer
        Dim DocRef As CscXDocSequenceDocRef
        Dim DocSeq As CscXDocSequence
        Dim sPageSeq As String

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Tree redraw is suspended and the highlight colors reset while all classes are
        ' processed. Redraw is turned back on at the end.
        ClassTree.ReDraw = False
        ClassTree.BackColorEven = modMain.HilightBackColorOff
        ClassTree.BackColorOdd = modMain.HilightBackColorOff

        ' Walks every class below the root. Each class's training documents are added to that
        ' class's sample set.
        For Each oClass As CscClass In m_Project.AllSubClasses(Galtarix.Cascade.Extensions.CscClassExtensions.ROOT_CLASS_ID)
            IsToBeSaved = False
            IsToBeCreated = False
            oSampleSet = oClass.SampleSet
            If oSampleSet.Count <> 1 Then
                IsToBeCreated = True
            End If
            oTrainSet = oClass.TrainSet
            If oTrainSet.DocNodes.Count <> 0 Then
                For ndocnode = 0 To oTrainSet.DocNodes.Count - 1
                    oDocNode = oTrainSet.DocNodes.ItemByRelIndex(ndocnode)
                    If Not oDocNode Is Nothing Then
                        oXDoc = oDocNode.GetRepresentation("XDoc")
                        If Not oXDoc Is Nothing Then
                            'Determine the pageId sequence for the sample doc
                            sPageSeq = ""
                            For Each page As CscXDocPage In oXDoc.Pages
                                If page.Valid Then
                                    sPageSeq &= page.ID()
                                End If
                            Next
                            DocSeq = Nothing
                            '' load a pagesequence from the current xdoc
                            Dim xpagesequence As CscXDocPageSequence
                            ' The key is matched against the descriptions of the class's own
                            ' page sequences. A document whose pages match none leaves DocSeq
                            ' as Nothing.
                            xpagesequence = oClass.PageSequences.ItemByDescription(sPageSeq)
                            If Not xpagesequence Is Nothing Then
                                Dim xdocsequences As CscXDocSequences
                                xdocsequences = oXDoc.DocSequences
                                If Not xdocsequences Is Nothing Then
                                    DocSeq = xdocsequences.Add(xpagesequence, 1, 1)
                                End If
                            End If
                            '' load any layout classes that are needed for this document
                            If Not DocSeq Is Nothing Then
                                Dim LayoutSequence As CscXDocSequence = oXDoc.DocSequences.ItemByIndex(0)
                                LayoutSequence.MergeDocument(xpagesequence, 1, 1)
                            End If

                            Try
                                DocRef = oSampleSet.AddByDocNode(oDocNode, False, DocSeq)
                                IsToBeSaved = True
                            Catch 'If the DocNode does not fit in the PageSequence, adding it to the SampleSet will fail.
                            End Try
                        End If
                    End If
                Next ndocnode
                If IsToBeSaved Then
                    oClass.IsDocSampleSetModified = True
                End If
            End If
        Next oClass

        ClassTree.ReDraw = True

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Handles viewing a file by launching a new viewer window
    ''' </summary>
    ''' <param name="oDocNode">The DocNode of the file</param>
    ''' <param name="bAllowDelete">Set to TRUE if this file can be deleted while in the Viewer</param>
    ''' <param name="EditResult">The operation the user selected to perform</param>
    ''' <remarks></remarks>
    Private Sub CtlFileLists1_EditExtractionTrainingDocument(ByVal oDocNode As CscDocNode, ByVal bAllowDelete As Boolean, ByRef EditResult As Galtarix.ProjectExtension.dlgEditDocument.EditResult) Handles CtlFileLists.EditExtractionTrainingDocument
        Dim training As Boolean
        ' Disable separation lines.
        If Not m_SepViewer Is Nothing Then DocSepDisplay(False)

        ' The main viewer is hidden while the edit dialog shows the document.
        m_DocViewer.Hide()

        ' The edit dialog is created once, made an owned form of this window, and reused for
        ' later edits.
        If m_oDlgEditDocument Is Nothing Then
            m_oDlgEditDocument = New Galtarix.ProjectExtension.dlgEditDocument
            AddOwnedForm(m_oDlgEditDocument)
        End If
        ' True when a later document exists in the list. It is passed to the edit dialog along
        ' with bHasPrevious.
        training = CtlFileLists.DocNodeIndex < CtlFileLists.DocNodeCount - 1
        Dim bHasPrevious As Boolean = CtlFileLists.DocNodeIndex > 0

        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim oXDocNode As CscXDocNode
        oXDocNode = oDocNode.GetRepresentation("XDoc")
        If Not oXDocNode Is Nothing Then
            ' The node's loaded document is unloaded before its XDoc is read for editing.
            oXDocNode.UnloadDocument()

            oXDoc = oXDocNode.XDoc
            ' EditResult is left unchanged when the node has no XDoc representation, no XDoc,
            ' or no class is selected.
            If Not oXDoc Is Nothing Then
                If Not (m_SelectedClass Is Nothing) Then
                    EditResult = m_oDlgEditDocument.StartEditDocument(m_Project, m_SelectedClass, Nothing, New XDocDocument(oXDoc), bAllowDelete, Me, EVENTINFO_TRAINING, dlgEditDocument.EditMode.Modify, DocumentType.TrainDocument, DocumentSource.Testing, bHasPrevious, training, False, True, "")
                ElseIf (m_SelectedClass Is Nothing) Then
                    MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_NoClassSelected, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Display a requested page of the current image
    ''' </summary>
    ''' <param name="PageIndex">The PageIndex to be displayed</param>
    ''' <remarks></remarks>
    Private Sub CtlFileLists1_DocNodePageCaretChanged(ByVal PageIndex As Integer) Handles CtlFileLists.DocNodePageCaretChanged
        m_ViewerControl.ShowDocNodePage(PageIndex)
    End Sub

    ''' <summary>
    ''' Handles a user requesting a document node to be displayed.  Works for both matrix
    ''' viewer and for the dlgEditDocument viewer.
    ''' </summary>
    ''' <param name="Index">The index of the file in the file list</param>
    ''' <param name="Count">The number of files for this viewer</param>
    ''' <param name="DocNode">The docnode to display</param>
    ''' <remarks></remarks>
    Private Sub CtlFileLists1_DocNodeCaretChanged(ByVal Index As Integer, ByVal Count As Integer, ByVal DocNode As CscDocNode, ByVal SkipDocRefresh As Boolean) Handles CtlFileLists.DocNodeCaretChanged
        Dim sClassName As String
        Dim CscTextRepresentation As CscTextRepresentation
        Dim clsID As Integer

        If Index = -1 Then
            ' Index = -1 indicates that there are no more documents (i.e. they have been deleted)
            m_ViewerControl.Clear()
            Me.DisplayFilename("")
        Else
            ' Show the document.  The SkipDocRefresh flag determines if it also should highlight
            ' the fields (if this is for matrix viewer, then it does want to do this).
            If Not SkipDocRefresh Then m_ViewerControl.ShowDocNode(DocNode, False)
            Me.DisplayFilename(m_ViewerControl.GetCurrentFilename)

            'depending on the position of the document in the filelist,
            'enable and disable the buttons in the document view
            m_ViewerControl.EnableNextDoc(Index < Count - 1)
            m_ViewerControl.EnablePrevDoc(Index > 0)

            '==========================================================================================
            'NEW - On DocumentSelection, set the Docnode which should be displayed in the FieldDefControl
            CtlFieldDef.SetDocnode(DocNode, m_ViewerControl.GetCurrentFilename)
            '==========================================================================================

            sClassName = ""
            ' Class IDs of 0 or less are treated as unclassified and get no name lookup.
            If DocNode.ClsClassID > 0 Then
                sClassName = GetClassNameById(DocNode.ClsClassID)
            End If

            CtlFieldView.SetDocnode(DocNode, sClassName, m_Project)

            ' Display classification result.
            CtlClassificationResults.DisplayClassificationResult(DocNode, m_Project)

            ' Save reference to current doc node.
            m_oCurrentDocNode = DocNode

            ' For training-set documents the class shown is the class selected in the tree,
            ' not the document's own classification. Saving is allowed only when the node has
            ' an "Asci" text representation.
            If CtlFileLists.FileListSource = DocViewerSource.DocViewerFromTrainset Then
                If m_SelectedClass Is Nothing Then
                    SetCurrentClassName("", 0)
                Else
                    SetCurrentClassName(m_SelectedClass.Name, m_SelectedClass.ClassID)
                End If

                CscTextRepresentation = DocNode.GetRepresentation("Asci")
                If CscTextRepresentation Is Nothing Then
                    m_DocViewer.EnableSave = False
                Else
                    m_DocViewer.EnableSave = True
                End If
            Else
                ' Documents from other sources cannot be saved here. Their class comes from
                ' the document's own class ID.
                m_DocViewer.EnableSave = False
                clsID = DocNode.ClsClassID
                If clsID = 0 Then
                    sClassName = ""
                Else
                    sClassName = GetClassNameById(clsID)
                    If Len(sClassName) = 0 Then
                        ' An ID with no matching class shows a warning that includes the ID
                        ' instead of an empty name.
                        sClassName = String.Format(FrmMainResources.frmMain_lng.WARNING_NoSuchClass, CStr(clsID))
                    End If
                End If
                SetCurrentClassName(sClassName, clsID)
            End If
            If Not m_SepViewer Is Nothing Then DocSepDisplay(False)

            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Handles an update to the position on the list of files
    ''' </summary>
    ''' <param name="Index">The Index requested</param>
    ''' <remarks></remarks>
    Private Sub CtlFileLists1_NewViewSelected(ByVal Index As Integer) Handles CtlFileLists.NewViewSelected

        ' m_ViewOptions is a Visual Basic Collection, so Index is used as a 1-based position.
        Dim oViewOptions As clsViewOptions = m_ViewOptions.Item(Index)

        'let the CtlFileLists update the content of the learnset tree
        RefreshLearnsetTree(oViewOptions)

        'tell CtlFileLists ensure the visibility of the appropriate components
        SetFileListMode(CtlFileLists.FileListSource)

    End Sub

    ''' <summary>
    ''' Handle a request from the display and menu item to show the current class name
    ''' </summary>
    ''' <param name="ClassName">The new class name to display</param>
    ''' <param name="ClassID">The ClassID of that class</param>
    ''' <remarks></remarks>
    Private Sub CtlFileLists1_DisplayClassName(ByVal ClassName As String, ByVal ClassID As Integer) Handles CtlFileLists.DisplayClassName
        SetCurrentClassName(ClassName, ClassID)
    End Sub

    ''' <summary>
    ''' Handles requests from CtlFileLists to change the DocViewer's source
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <remarks></remarks>
    Private Sub CtlFileLists1_DocViewerSourceChanged(ByVal Source As modMain.DocViewerSource) Handles CtlFileLists.DocViewerSourceChanged
        ' The event can arrive before the viewer exists. The source is then not recorded.
        If m_DocViewer Is Nothing Then Return
        m_DocViewer.DocSource = Source
    End Sub

    ''' <summary>
    ''' Handles the request to set the status bar text
    ''' </summary>
    ''' <param name="strText">The text to be placed in the statusbar</param>
    ''' <remarks></remarks>
    Private Sub CtlFileLists1_UpdateStatusBarPanel2(ByVal strText As String) Handles CtlFileLists.UpdateStatusBarPanel2
        Me.DisplayFilename(strText)
    End Sub

    Private Sub CtlFileLists1_LearnSetChanged1(ByVal nLearnDocCount As Integer) Handles CtlFileLists.LearnSetChanged
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' A failed save is reported, but the class tree count below is still updated.
        Try
            SaveAllViews()
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

        ' Row 0 of the tree is never updated. Column 3 holds the training document count.
        If ClassTree.ListIndex > 0 Then
            If m_SelectedClass Is Nothing Then
                ' With no class selected the count passed with the event is shown as is.
                ClassTree.set_CellText(ClassTree.ListIndex, COL_NOLEARNDOCS, CStr(nLearnDocCount))
            Else
                ClassTree.set_CellText(ClassTree.ListIndex, COL_NOLEARNDOCS, CStr(GetNoLearnDocs(m_SelectedClass)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles requests from CtlFileLists when the training set is updated
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CtlFileLists1_LearnSetModified(ByVal ClassId As Integer) Handles CtlFileLists.LearnSetModified
        Dim oClass As CscClass
        Dim nNoDocs As Integer
        Dim lItemIndex As Integer

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Note that the new training document is not yet included in the training set.
        ' It will be added later by Main so cannot use the number of docs directly.

        Try
            SaveAllViews()
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try

        ' Class IDs of 0 or less update no tree row.
        If (ClassId > 0) Then

            oClass = m_Project.ClassByID(ClassId)
            nNoDocs = GetNoLearnDocs(oClass)

            ' The tree row is found by exact class name in column 0.
            lItemIndex = ClassTree.FindStringExact(0, 0, m_Project.ClassByID(ClassId).Name)
            InsertClassInformation(ClassTree, oClass, lItemIndex)
        End If
    End Sub

    ''' <summary>
    ''' Handles a request from CtlFileLists to activate folder autofoldering
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CtlFileLists_PerformAutoFoldering() Handles CtlFileLists.PerformAutoFoldering
        OnPerformAutoFoldering()
    End Sub

    ''' <summary>
    ''' Load the instruction classifier if it is not already loaded
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CtlInstructions1_InstructionClassifierNeeded() Handles CtlInstructions.InstructionClassifierNeeded
        ' Loading is only attempted while no classifier is held. A failed insert is not
        ' reported here.
        If m_oInstructionClassifier Is Nothing Then
            If Not InsertInstructionClassifier() Then     'Insert the ICL file for REL/LF on access (draw vision)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Change the status to project being modified if the Instructions are modified
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CtlInstructions1_Changed() Handles CtlInstructions.Changed
        ProjectModified()
    End Sub

    ''' <summary>
    ''' If the fields have been modified
    ''' this may change the extraction result so the result should be unloaded.  The project state is
    ''' now set to modified since any external changes needs to be perserved.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CtlFieldDef1_Changed() Handles CtlFieldDef.Changed
        ' The edit dialog is unloaded first so it does not keep showing results based on the
        ' old field definitions.
        UnloadDlgEditDocument()

        ProjectModified()

        'to update the field count displayed in the Classtree
        SetClassFieldCount(m_SelectedClass)

    End Sub

    ''' To update the field count displayed in the Classtree for the selected class and all its subclasses.
    Private Sub SetClassFieldCount(ByVal oClass As CscClass)
        Dim nIndex As Integer

        If Not oClass Is Nothing Then
            ' The tree row is found by exact class name in column 0.
            nIndex = ClassTree.FindStringExact(0, 0, oClass.Name)

            InsertClassInformation(ClassTree, oClass, nIndex)

            'go thrugh the sonclasses
            For i As Integer = 0 To oClass.SubClasses.Count - 1
                ' SubClasses is indexed from 1, hence i + 1. The recursion updates every
                ' descendant's tree row.
                SetClassFieldCount(oClass.SubClasses.Item(i + 1))
            Next

        End If

    End Sub

    ''' <summary>
    ''' If the Folder fields are modified
    ''' this may change the subfolder extraction result so the result should be unloaded.  The project state is
    ''' now set to modified since any external changes needs to be perserved.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CtlFolderFieldDef1_Changed() Handles CtlFolderFieldDef.Changed
        UnloadDlgEditDocument()
        ProjectModified()

        ' Folder fields are reinitialized only when the batch view has a root folder loaded.
        If Not CtlFileLists.BatchView.XRootFolder Is Nothing Then
            m_Project.InitializeFolderFieldsRecursive(CtlFileLists.BatchView.XRootFolder)
        End If

    End Sub

End Class
