' Shows a document's classification result in a user control: a header label, the winning class
' name with a message, a result graph, and a tree grid of per-class confidences.
' DisplayClassificationResult is the entry point. It takes the XDoc path when the document node
' has an "XDoc" representation and the doc-node path otherwise. Each path first rebuilds the
' grid's columns and header row, then fills one row per class. The GetXFromResType methods map
' result-type flags to pictures, icons and localized texts through one resource manager, and
' header clicks set the sort state that the SortCompare handler reads.
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports System.Resources
Imports System.ComponentModel
Imports Galtarix.Cascade.Image

Public Class ctlClassificationResults

    ''' <summary>
    ''' Every user-visible string in this control is fetched by an English key from the
    ''' "ctlClassificationResults_lng" resources in the control's own assembly. A key that is not in
    ''' the resources gives Nothing from GetString.
    ''' </summary>
    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.ProjectBuilder.ctlClassificationResults_lng", GetType(ctlClassificationResults).Module.Assembly)
    Private m_nPaintCount As Integer = 0
    ''' <summary>
    ''' Shared sort state: MpsResults_ItemClick writes these two fields and MpsResults_SortCompare
    ''' reads the direction. The column starts at 0 and the direction at False, so the first click
    ''' on column 0 toggles to ascending.
    ''' </summary>
    Private m_LastSortColumn As Integer = 0
    Private m_LastSortDirectionAscending As Boolean

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        modColorLabel.RefreshUltraLabel(lblHeader)

    End Sub

#End Region

    ''' <summary>
    ''' The flags are tested in a fixed order and the first one set wins. For example, a value
    ''' carrying both the redirection and the default flags returns the redirection picture. Bit
    ''' value 1 is tested after the hierarchy flags and before the two constraint flags. When no
    ''' tested flag is set, UseDefault picks the weighted picture; if UseDefault is False the result
    ''' is Nothing, so the caller shows no picture.
    ''' </summary>
    Public Function GetPicFromResType(ByVal ResType As CscResultType, ByVal UseDefault As Boolean) As System.Drawing.Image
        If ResType And CscResultType.cscResAttributeReclassification Then
            Return Me.picClsReclassify.Image
        ElseIf ResType And CscResultType.cscResAttributeRedirection Then
            Return Me.picClsRedirection.Image
        ElseIf ResType And CscResultType.cscResAttributeDefault Then
            Return Me.picClsDefault.Image
        ElseIf ResType And CscResultType.cscResAttributeSubtree Then
            Return Me.picClsSubtree.Image
        ElseIf ResType And CscResultType.cscResAttributeChildOverrulesParent Then
            Return Me.picClsChildOverrulesParent.Image
        ElseIf ResType And CscResultType.cscResAttributeParentRepresentsCompetingChildren Then
            Return Me.picClsParentRepChildren.Image
        ElseIf ResType And 1 Then
            Return Me.picClsFinal.Image
        ElseIf ResType And CscResultType.cscResAttributeLocalConstraint Then
            Return Me.picClsLocalNo.Image
        ElseIf ResType And CscResultType.cscResAttributeSpreadConstraint Then
            Return Me.picClsPropagatedNo.Image
        ElseIf UseDefault Then
            Return Me.picClsWeighted.Image
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Mirrors GetPicFromResType flag for flag and in the same order of precedence, but returns the
    ''' icon of the matching error-provider component.
    ''' </summary>
    Public Function GetIconFromResType(ByVal ResType As CscResultType, ByVal UseDefault As Boolean) As System.Drawing.Icon
        If ResType And CscResultType.cscResAttributeReclassification Then
            Return Me.epReclassify.Icon
        ElseIf ResType And CscResultType.cscResAttributeRedirection Then
            Return Me.epRedirected.Icon
        ElseIf ResType And CscResultType.cscResAttributeDefault Then
            Return Me.epDefault.Icon
        ElseIf ResType And CscResultType.cscResAttributeSubtree Then
            Return Me.epSubtree.Icon
        ElseIf ResType And CscResultType.cscResAttributeChildOverrulesParent Then
            Return Me.epChildOverrulesParent.Icon
        ElseIf ResType And CscResultType.cscResAttributeParentRepresentsCompetingChildren Then
            Return Me.epParentRepChildren.Icon
        ElseIf ResType And 1 Then
            Return Me.epFinal.Icon
        ElseIf ResType And CscResultType.cscResAttributeLocalConstraint Then
            Return Me.epLocalNo.Icon
        ElseIf ResType And CscResultType.cscResAttributeSpreadConstraint Then
            Return Me.epPropagatedNo.Icon
        ElseIf UseDefault Then
            Return Me.epWeighted.Icon
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds the short phrase shown under the class name. It checks fewer flags than the other
    ''' mappers: any type outside the five listed falls through to the confidence text. For example,
    ''' Conf 0.123 formats as "12.3%" after the localized "with".
    ''' </summary>
    Public Function GetResultMessageFromResType(ByVal ResType As CscResultType, ByVal Conf As Double) As String
        If ResType And CscResultType.cscResAttributeReclassification Then
            Return m_oResMgr.GetString("with reclassification from script")
        ElseIf ResType And CscResultType.cscResAttributeRedirection Then
            Return m_oResMgr.GetString("with the redirection rule")
        ElseIf ResType And CscResultType.cscResAttributeDefault Then
            Return m_oResMgr.GetString("as the default classification result")
        ElseIf ResType And CscResultType.cscResAttributeSubtree Then
            Return m_oResMgr.GetString("with the subtree classification rule")
        ElseIf ResType And CscResultType.cscResAttributeParentRepresentsCompetingChildren Then
            Return m_oResMgr.GetString("with the parent represents competing children rule")
        Else
            Dim oText As String = String.Format(m_oResMgr.GetString("with") & " " & Conf.ToString("0.0%"))
            Return oText
        End If
    End Function


    ''' <summary>
    ''' Long description of a result type for display elsewhere. It uses the same flag order as
    ''' GetPicFromResType, and "Normal classification result" is the fallback when no flag is set.
    ''' </summary>
    Public Function GetStringFromResType(ByVal ResType As CscResultType) As String
        If ResType And CscResultType.cscResAttributeReclassification Then
            Return m_oResMgr.GetString("A reclassification was made in script")
        ElseIf ResType And CscResultType.cscResAttributeRedirection Then
            Return m_oResMgr.GetString("Classification result was redirected")
        ElseIf ResType And CscResultType.cscResAttributeDefault Then
            Return m_oResMgr.GetString("This is the default classification result")
        ElseIf ResType And CscResultType.cscResAttributeSubtree Then
            Return m_oResMgr.GetString("The subtree classification rule was applied to this class")
        ElseIf ResType And CscResultType.cscResAttributeChildOverrulesParent Then
            Return m_oResMgr.GetString("This class was overrules by a child class")
        ElseIf ResType And CscResultType.cscResAttributeParentRepresentsCompetingChildren Then
            Return m_oResMgr.GetString("This class represents competing children")
        ElseIf ResType And 1 Then
            Return m_oResMgr.GetString("This is the final classification result")
        ElseIf ResType And CscResultType.cscResAttributeLocalConstraint Then
            Return m_oResMgr.GetString("This class was excluded because of local instructions")
        ElseIf ResType And CscResultType.cscResAttributeSpreadConstraint Then
            Return m_oResMgr.GetString("This class was excluded because of an excluded parent class")
        Else
            Return m_oResMgr.GetString("Normal classification result")
        End If
    End Function

    ''' <summary>
    ''' Lets other code read strings from this control's resources with the same key lookup.
    ''' </summary>
    Public Function GetStringFromRes(ByVal Res As String) As String
        Return m_oResMgr.GetString(Res)
    End Function


    ''' <summary>
    ''' The graph is cleared here, so Init leaves it empty until a display method calls
    ''' ShowCscResult.
    ''' </summary>
    Private Sub SetupResultGraph()
        Me.CscResultsGraph1.InvalidGraphColor = System.Drawing.SystemColors.ActiveCaption
        Me.CscResultsGraph1.ValidGraphColor = System.Drawing.Color.LimeGreen
        Me.CscResultsGraph1.ValidUnconfidentGraphColor = System.Drawing.Color.Yellow
        Me.CscResultsGraph1.ClearControl()
    End Sub

    ''' <summary>
    ''' The grid takes its background colors from the graph, so SetupResultGraph runs before this in
    ''' Init.
    ''' </summary>
    Private Sub SetupResultGrid()
        With Me.MpsResults
            .BackColor = Me.CscResultsGraph1.BackColor
            .ButtonStyle = 0
            .ColHeaderAppearance = 0
            .TreeLineStyle = 0
            .Cell3D = False
            .RowColHeaderAppearance = 0
            .RowHeaderAppearance = 0
            .CtlBackColor = Me.CscResultsGraph1.BackColor
            .ColHeaderBackColor = Me.CscResultsGraph1.BackColor
            .ShowFocusRectangle = False
            .NoFocusStyle = 2
            .OpenEnded = False
            .AutoRespond = False
        End With
    End Sub

    ''' <summary>
    ''' Column count for the doc-node layout: column 0 holds class names and column 1 the overall
    ''' confidence, and each project view adds one column only when views or hierarchical rules
    ''' apply. For example, ViewCount 3 gives 5 columns, while ViewCount 1 gives 2 without
    ''' hierarchical rules and 3 with them. Row 0, added here, becomes the bold header row.
    ''' </summary>
    Private Sub InitResultGrid(ByVal ViewCount As Integer, ByVal UseHierarchicalRules As Boolean)
        Me.MpsResults.Clear()
        Me.MpsResults.set_ColumnTextStyle(0, 0)
        Me.MpsResults.set_ColumnStyle(0, 0)
        If ViewCount <= 1 Then
            If Not UseHierarchicalRules Then
                Me.MpsResults.Columns = 2
            Else
                Me.MpsResults.Columns = 3
            End If
        Else
            Me.MpsResults.Columns = CType((2 + ViewCount), Short)
        End If
        Me.MpsResults.AddItem(m_oResMgr.GetString("Class Name"))
        Me.MpsResults.set_CellText(0, 1, m_oResMgr.GetString("Confidence"))
        Dim BoldFont As New System.Drawing.Font(System.Windows.Forms.Control.DefaultFont.Name, System.Windows.Forms.Control.DefaultFont.Size, System.Drawing.FontStyle.Bold)
        Dim I As Integer
        For I = 0 To Me.MpsResults.Columns - 1
            Me.MpsResults.set_CellFont(0, CShort(I), BoldFont)
            Me.MpsResults.MakeColumnOptimal(CShort(I))
        Next
    End Sub

    ''' <summary>
    ''' Fills the control from a plain document node. The overall result comes from the tag the
    ''' project uses for class results. With one view and no hierarchical rules, rows follow the
    ''' result's ranking of best classes. Otherwise, rows go by class ID from 1 upward, and each
    ''' view adds a column read from its own result tag. BulkUpdate stays True while the grid is
    ''' filled and is reset on every exit path.
    ''' </summary>
    Public Sub DisplayClassificationResultDocNode(ByVal Doc As CscDocNode, ByVal oProject As CscProject)
        Dim nID As Integer
        Dim i As Integer
        Dim ClassCount As Integer
        Dim ConfLevels As Integer
        Dim ClsChildConf As String
        Dim ClsMultiviewConf As String
        Dim oRes As CscResult
        Dim idx As Integer
        Dim ConfIdx As Integer
        Dim nNewID As Integer
        Dim NewClsRes As String

        Dim ViewCount As Integer = oProject.Views.Count
        Me.MpsResults.BulkUpdate = True

        InitResultGrid(ViewCount, oProject.UseHierarchicalRules)

        oRes = Doc.GetResult(oProject.ClsResultRepTag)
        If Me.CscResultsGraph1.ClassCount <> 3 Then
            Me.CscResultsGraph1.ClassCount = 3
        End If
        If Me.CscResultsGraph1.CscProject IsNot oProject Then
            Me.CscResultsGraph1.CscProject = oProject
        End If
        ' The graph is updated before the Nothing check, so it is handed the result even when
        ' there is none.
        Me.CscResultsGraph1.ShowCscResult(oRes, False)
        If oRes Is Nothing Then
            ClsChildConf = "< " & m_oResMgr.GetString("not classified") & " >"
            Me.txtClassName.Text = ClsChildConf
            ' The early exit must switch bulk update off itself, or the grid would be left in bulk
            ' mode.
            Me.MpsResults.BulkUpdate = False
            Exit Sub
        End If
        If oRes.NumberOfConfidences > 0 Then
            nID = oRes.BestClassId(0)
            ' From here on, any runtime error moves to the next statement. A failed ClassByID
            ' lookup therefore leaves Err set, and the name falls back to "ClassId n", for example
            ' "ClassId 7".
            On Error Resume Next
            ' Loesung: Vorsicht, nID ist existierende Nummer ungleich 0
            If nID > 0 Then
                ClsChildConf = oProject.ClassByID(nID).Name
                If Err.Number Then ClsChildConf = m_oResMgr.GetString("ClassId") & " " & nID
                ClsMultiviewConf = GetResultMessageFromResType(oRes.ResultType(nID), oRes.Confidence(nID))
            Else
                ClsChildConf = "< " & m_oResMgr.GetString("not classified") & " >"
                ClsMultiviewConf = ""
            End If
        Else
            ClsChildConf = "< " & m_oResMgr.GetString("not classified") & " >"
            ClsMultiviewConf = ""
        End If
        Me.txtClassName.Text = ClsChildConf
        Me.lblResultMessage.Text = ClsMultiviewConf


        ConfLevels = oRes.NumberOfConfidences
        If ViewCount = 1 And Not oProject.UseHierarchicalRules Then
            ' One row per confidence level, in the order BestClassId ranks them. Entries whose ID
            ' is 0 or less get no row. Each row's item data is set to its own row index.
            For ConfIdx = 0 To ConfLevels - 1
                nID = oRes.BestClassId(ConfIdx)
                If nID > 0 Then
                    On Error Resume Next
                    ClsChildConf = oProject.ClassByID(nID).Name
                    If Err.Number Then ClsChildConf = m_oResMgr.GetString("ClassId") & " " & nID
                    nNewID = Me.MpsResults.AddItem(ClsChildConf)
                    Me.MpsResults.set_ItemData(nNewID, nNewID)
                    Me.MpsResults.set_CellText(nNewID, 1, oRes.BestConfidence(ConfIdx).ToString("0.0%"))
                End If
            Next
        Else
            ' Rows are filled for class IDs 1 through ClassCount, and each ID's confidence goes
            ' into column 1 of the overall result. Each failed name lookup also raises ClassCount
            ' by one, so the loop runs one ID further.
            idx = 1
            ClassCount = oProject.ClassCount
            ConfIdx = 1
            Do
                nID = ConfIdx
                'Wenn die Klasse keine Bemerkung enthaelt, nimm die Default-Bemerkung
                On Error Resume Next
                ClsChildConf = oProject.ClassByID(nID).Name
                If Err.Number Then
                    ClsChildConf = m_oResMgr.GetString("ClassId") & " " & nID
                    ClassCount = ClassCount + 1
                End If
                nNewID = Me.MpsResults.AddItem(ClsChildConf)
                Me.MpsResults.set_ItemData(nNewID, nNewID)
                Me.MpsResults.set_CellText(nNewID, idx, oRes.Confidence(nID).ToString("0.0%"))
                ConfIdx = ConfIdx + 1
            Loop While ConfIdx <= ClassCount
            Me.MpsResults.MakeColumnOptimal(CShort(1))
            idx = idx + 1
            ' One column per view, starting at column 2. Views are read from index 1 through
            ' ViewCount, and each header cell shows the view's name and type name. Row ConfIdx
            ' takes the confidence of class ID ConfIdx, matching the rows added above. A view with
            ' no result keeps its column empty, and each view column is sized to its content but
            ' held to at most 100 wide.
            If ViewCount > 1 Or oProject.UseHierarchicalRules Then
                For i = 1 To ViewCount
                    Me.MpsResults.set_CellText(0, idx, oProject.Views(i).Name & " (" & oProject.Views(i).TypeDisplayName & ")")
                    NewClsRes = oProject.Views(i).ClsResultRepTag
                    oRes = Doc.GetResult(NewClsRes)
                    If Not oRes Is Nothing Then
                        For ConfIdx = 1 To ClassCount
                            nID = ConfIdx
                            On Error Resume Next
                            Me.MpsResults.set_CellText(ConfIdx, idx, oRes.Confidence(nID).ToString("0.0%"))
                        Next
                    End If
                    Me.MpsResults.MakeColumnOptimal(CShort(idx))
                    If Me.MpsResults.get_ColumnWidth(CShort(idx)) > 100 Then
                        Me.MpsResults.set_ColumnWidth(CShort(idx), 100)
                    End If
                    idx = idx + 1
                Next
            End If
        End If

        Me.MpsResults.MakeColumnOptimal(CType(0, Short))
        Me.MpsResults.BulkUpdate = False
    End Sub

    ''' <summary>
    ''' Grid layout for the XDoc path. Column 0 holds the result-type picture and is fixed at 40
    ''' wide, column 1 holds the class name and column 2 the overall confidence. Each page then
    ''' takes a pair of columns. At most 100 pages are shown, so the grid has at most 203 columns.
    ''' If the XDoc or its CDoc is Nothing, the grid is only cleared.
    ''' </summary>
    Private Sub InitResultGridXDoc(ByVal XDoc As CscXDocument)
        Dim BoldFont As System.Drawing.Font
        Dim PageCount As Integer
        Dim idx2 As Integer
        Dim TotalWidth As Integer
        Dim I As Integer

        Me.MpsResults.Clear()
        If XDoc Is Nothing Then Exit Sub
        If XDoc.CDoc Is Nothing Then Exit Sub


        PageCount = XDoc.CDoc.Pages.Count
        If PageCount > 100 Then
            PageCount = 100
        End If
        Me.MpsResults.Columns = (PageCount * 2) + 3
        Me.MpsResults.set_ColumnTextStyle(0, 1)
        Me.MpsResults.set_ColumnStyle(0, 1)
        Me.MpsResults.set_ColumnWidth(0, 40)

        ' Add an empty row for the Icon
        Me.MpsResults.AddItem("")

        Me.MpsResults.set_CellText(0, 1, m_oResMgr.GetString("Class Name"))
        Me.MpsResults.set_CellText(0, 2, m_oResMgr.GetString("Confidence"))
        Me.MpsResults.set_ColumnTextStyle(2, 2)

        ' Add Page header row.
        For I = 0 To PageCount - 1
            idx2 = 3 + 2 * I
            Me.MpsResults.set_CellText(0, idx2, m_oResMgr.GetString("Pg.") & " " & (I + 1))
            Me.MpsResults.set_ColumnTextStyle(idx2, 2)
            Me.MpsResults.set_CellPicture(0, idx2, Me.picImage.Image)

            idx2 = 3 + 2 * I + 1
            Me.MpsResults.set_CellText(0, idx2, m_oResMgr.GetString("Pg.") & " " & (I + 1))
            Me.MpsResults.set_ColumnTextStyle(3 + 2 * I + 1, 2)
            Me.MpsResults.set_CellPicture(0, idx2, Me.picText.Image)
        Next

        ' Compute the width of each column. The text column contains the ICON
        ' in every row, the confidence coulmns must be wider.
        TotalWidth = 50
        ' This extent is computed from the column widths at this point.
        ' DisplayClassificationResult computes it again once the display code has sized the
        ' columns.
        For I = 0 To Me.MpsResults.Columns - 1
            TotalWidth = TotalWidth + Me.MpsResults.get_ColumnWidth(CShort(I))
        Next
        Me.MpsResults.HorizontalExtent = TotalWidth
        Me.MpsResults.HorizontalOffset = 0

        '' Make some some formatting according to the style guide
        BoldFont = New System.Drawing.Font(System.Windows.Forms.Control.DefaultFont.Name, System.Windows.Forms.Control.DefaultFont.Size, System.Drawing.FontStyle.Bold)
        For I = 0 To Me.MpsResults.Columns - 1
            Me.MpsResults.set_CellFont(0, CShort(I), BoldFont)
        Next
    End Sub

    ''' <summary>
    ''' Fills the control from an XDoc. The class-name box and message come from the first final
    ''' class of the document's result. The graph also gets the document's unconfident flag. Rows
    ''' are added in the project's class-index order, starting at row 1 under the header. Then, for
    ''' each page up to the cap of 100, it fills the pair of page columns with confidences. The
    ''' first column takes the CDoc page's result. The second takes the same page in the first
    ''' representation, if one exists.
    ''' </summary>
    Public Sub DisplayClassificationResultXDoc(ByVal XDoc As CscXDocument, ByVal oProject As CscProject)
        Dim nSinglePageRep As CscXDocRepresentation = Nothing
        Dim nID As Integer
        Dim ClassCount As Integer
        Dim Cls As String
        Dim ClsMultiviewConf As String
        Dim PageCount As Integer
        Dim idx As Integer
        Dim CClass As CscClass
        Dim idx3 As Integer
        Dim oRes As CscResult
        Dim i As Integer

        Me.MpsResults.BulkUpdate = True

        InitResultGridXDoc(XDoc)

        idx = 2
        ClassCount = oProject.ClassCount
        oRes = XDoc.ClassificationResult
        If Me.CscResultsGraph1.ClassCount <> 3 Then
            Me.CscResultsGraph1.ClassCount = 3
        End If
        If Me.CscResultsGraph1.CscProject IsNot oProject Then
            Me.CscResultsGraph1.CscProject = oProject
        End If
        If oRes IsNot Nothing Then
            If oRes.FinalClassCount > 0 Then
                nID = oRes.FinalClassId(0)
                ' Unlike the doc-node path, a missing class is detected by a Nothing return here
                ' rather than by trapping an error.
                CClass = oProject.ClassByID(nID)
                If CClass IsNot Nothing Then
                    Cls = CClass.Name
                Else
                    Cls = m_oResMgr.GetString("ClassId") & " " & nID
                End If
                ClsMultiviewConf = GetResultMessageFromResType(oRes.ResultType(nID), oRes.Confidence(nID))
            Else
                Cls = "< " & m_oResMgr.GetString("not classified") & " >"
                ClsMultiviewConf = ""
            End If
        Else
            Cls = "< " & m_oResMgr.GetString("not classified") & " >"
            ClsMultiviewConf = ""
        End If
        Me.txtClassName.Text = Cls
        Me.lblResultMessage.Text = ClsMultiviewConf
        Me.CscResultsGraph1.ShowCscResult(oRes, XDoc.ClassificationUnconfident)
        For i = 0 To ClassCount - 1
            ' Setup the result row for that class.
            CClass = oProject.ClassByIndex(i)
            nID = CClass.ClassID
            Cls = CClass.Name
            ' Each class row is a level-1 child of the header row, which SortDependents relies on.
            ' Column 2 shows "-" and no picture when the document has no result. Passing
            ' UseDefault False leaves rows whose type has no tested flag without a picture.
            Dim li As Integer = Me.MpsResults.AddItem("")
            Me.MpsResults.set_ItemLevel(li, 1)
            Me.MpsResults.set_CellText(li, 1, Cls)
            Me.MpsResults.set_ItemData(li, li)

            If oRes Is Nothing Then
                Me.MpsResults.set_CellText(li, idx, "-")
                Me.MpsResults.set_CellPicture(li, 0, Nothing)
            Else
                Me.MpsResults.set_CellText(li, idx, oRes.Confidence(nID).ToString("0.0%"))
                Me.MpsResults.set_CellPicture(li, 0, GetPicFromResType(oRes.ResultType(nID), False))
            End If
        Next

        ' idx now points at column 3, the first page column. It is moved forward once per column,
        ' so every page takes exactly two columns, even when a page or representation has no
        ' result.
        idx = idx + 1
        PageCount = XDoc.CDoc.Pages.Count
        If XDoc.Representations.Count > 0 Then
            nSinglePageRep = XDoc.Representations.ItemByIndex(0)
        End If
        If PageCount > 100 Then
            PageCount = 100
        End If
        ' Add one column with page images and text for every page.
        Dim nPage As Integer
        For nPage = 0 To PageCount - 1
            oRes = CType(XDoc.CDoc.Pages.ItemByIndex(nPage).ClassificationResult, CscResult)
            If oRes IsNot Nothing Then
                For i = 0 To ClassCount - 1
                    nID = oProject.ClassByIndex(i).ClassID
                    ' Setup the confidences for that class.
                    If i + 1 < MpsResults.ListCount Then
                        Me.MpsResults.set_CellText(i + 1, idx, oRes.Confidence(nID).ToString("0.0%"))
                    End If
                Next
            End If
            Me.MpsResults.MakeColumnOptimal(CShort(idx))
            idx = idx + 1
            If Not nSinglePageRep Is Nothing Then
                oRes = CType(nSinglePageRep.Pages.ItemByIndex(nPage).ClassificationResult, CscResult)
                If oRes IsNot Nothing Then
                    For idx3 = 0 To ClassCount - 1
                        nID = oProject.ClassByIndex(idx3).ClassID
                        If idx3 + 1 < Me.MpsResults.ListCount Then
                            Me.MpsResults.set_CellText(idx3 + 1, idx, oRes.Confidence(nID).ToString("0.0%"))
                        End If
                    Next
                End If
            End If
            Me.MpsResults.MakeColumnOptimal(CShort(idx))
            idx = idx + 1
        Next

        ' Layout the first Column (with the class names)
        Me.MpsResults.MakeColumnOptimal(CType(1, Short))

        ' Sort the Class names.
        Me.MpsResults.SortDependents(0, 1, Galtarix.Memphis.TreeGrid.SortTypeConstants.mpsSortNumericLevel)

        Me.MpsResults.BulkUpdate = False
    End Sub

    ''' <summary>
    ''' Chooses the XDoc display when the node has an "XDoc" representation, and the plain doc-node
    ''' display otherwise. The header shows the document name only on the XDoc path. When the XDoc
    ''' file name is empty or ends in "xdoc.xdc" (case-insensitive), the first page's source file
    ''' name is shown instead.
    ''' </summary>
    Public Sub DisplayClassificationResult(ByVal oDoc As CscDocNode, ByVal oProject As CscProject)
        Dim oXDocNode As CscXDocNode = CType(oDoc.GetRepresentation("XDoc"), CscXDocNode)
        If oXDocNode Is Nothing Then
            DisplayClassificationResultDocNode(oDoc, oProject)
            Me.lblHeader.Text = " " & (m_oResMgr.GetString("ClassificationResults"))
        Else
            DisplayClassificationResultXDoc(oXDocNode.XDoc, oProject)
            If Len(oXDocNode.FileName) = 0 OrElse oXDocNode.FileName.ToLower.EndsWith("xdoc.xdc") Then
                Me.lblHeader.Text = " " & String.Format(m_oResMgr.GetString("ClassificationResultsFor"), oXDocNode.XDoc.CDoc.Pages.ItemByIndex(0).SourceFileName)
            Else
                Me.lblHeader.Text = " " & String.Format(m_oResMgr.GetString("ClassificationResultsFor"), oXDocNode.FileName)
            End If
        End If

        ' The horizontal extent is recomputed after the display methods have sized their columns.
        ' It is the sum of all column widths plus 50, and the view scrolls back to the left edge.
        Dim TotalWidth As Integer = 50
        For i As Integer = 0 To Me.MpsResults.Columns - 1
            TotalWidth = TotalWidth + Me.MpsResults.get_ColumnWidth(CShort(i))
        Next
        Me.MpsResults.HorizontalExtent = TotalWidth
        Me.MpsResults.HorizontalOffset = 0
    End Sub

    ''' <summary>
    ''' Applies the graph colors and grid styling. It does not fill any data.
    ''' </summary>
    Public Sub Init()
        SetupResultGraph()
        SetupResultGrid()
    End Sub

    ''' <summary>
    ''' The color arrives as an OLE color integer and is converted with ColorTranslator.FromOle.
    ''' </summary>
    Public Sub SetFrameColor(ByVal c As Integer)
        Me.Panel_Frame.ForeColor = System.Drawing.ColorTranslator.FromOle(c)
    End Sub

    ''' <summary>
    ''' Resets the text box, graph, grid and message. It leaves the header label and the sort state
    ''' unchanged.
    ''' </summary>
    Public Sub Clear()
        Me.txtClassName.Text = "< " & m_oResMgr.GetString("not classified") & " >"
        Me.CscResultsGraph1.ClearControl()
        Me.MpsResults.Clear()
        Me.lblResultMessage.Text = ""
    End Sub

    Private Sub ctlClassificationResults_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The graph gets this control as its parent, and the toolbar's label tool takes its
        ' caption from lblClassifiedTo.
        Me.CscResultsGraph1.ParentCtrl = Me
        Me.utmClsResults.Tools("LabelTool1").SharedProps.Caption = Me.lblClassifiedTo.Text

        Me.lblHeader.Text = " " & (m_oResMgr.GetString("ClassificationResults"))
    End Sub

    Private Sub utmClsResults_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmClsResults.BeforeToolbarListDropdown
        'prevent dropdown of toolbars menu.
        e.Cancel = True
    End Sub

    Private Sub lblHeader_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeader.SystemColorsChanged
        modColorLabel.RefreshUltraLabel(Me.lblHeader)
    End Sub

    Private Sub MpsResults_ItemClick(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) _
        Handles MpsResults.ItemClick
        ' Only clicks on header-row cells in the non-scrollable area change the sort. Clicking the
        ' same column again toggles the direction. A new column starts ascending for columns 0 and
        ' 1 and descending for confidence columns. For example, the first click on column 3 sorts
        ' descending and the second sorts ascending.
        If (e.index = 0) And (e.areaType = Galtarix.Memphis.TreeGrid.AreaTypeConstants.mpsNonScrollableCells) Then
            If e.colNum = m_LastSortColumn Then
                m_LastSortDirectionAscending = Not m_LastSortDirectionAscending
            Else
                If (e.colNum = 0) Or (e.colNum = 1) Then
                    m_LastSortDirectionAscending = True
                Else
                    m_LastSortDirectionAscending = False
                End If
            End If
            ' The direction is stored before sorting because SortCompare reads
            ' m_LastSortDirectionAscending while the grid compares rows.
            m_LastSortColumn = e.colNum
            If (e.colNum = 0) Or (e.colNum = 1) Then
                If m_LastSortDirectionAscending Then
                    Me.MpsResults.SortDependents(0, 1, Galtarix.Memphis.TreeGrid.SortTypeConstants.mpsSortNumericLevel)
                Else
                    Me.MpsResults.SortDependents(0, 1, Galtarix.Memphis.TreeGrid.SortTypeConstants.mpsSortNumericLevelReverse)
                End If
            Else
                ' Confidence columns use the numeric sort, and the comparison result comes from
                ' MpsResults_SortCompare. Columns 0 and 1 instead use the level sort or its
                ' reverse.
                Me.MpsResults.SortDependents(0, CShort(m_LastSortColumn), Galtarix.Memphis.TreeGrid.SortTypeConstants.mpsSortNumeric)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Compares two confidence cells as numbers. Ascending order gives 1 when the first value is
    ''' larger, -1 when it is smaller and 0 when they are equal; descending order swaps the signs.
    ''' For example, "45.0%" against "7.5%" compares 45.0 with 7.5 and gives 1 when ascending.
    ''' </summary>
    Private Sub MpsResults_SortCompare(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_SortCompareEvent) _
        Handles MpsResults.SortCompare
        Dim sValue As String
        Dim valA As Double = 0.0
        Dim valB As Double = 0.0
        Try
            If Len(e.stringVal1) > 3 Then
                sValue = e.stringVal1.Substring(0, e.stringVal1.Length - 1)
                valA = Double.Parse(sValue)
            End If
            If Len(e.stringVal2) > 3 Then
                sValue = e.stringVal2.Substring(0, e.stringVal2.Length - 1)
                valB = Double.Parse(sValue)
            End If
            ' The strings come from ToString("0.0%"), and the last character is cut before
            ' parsing. So "12.3%" becomes "12.3" and parses as 12.3, and "12.7%" parses as 12.7.
            ' Strings of three characters or fewer, such as "-" or "", count as 0. An exception
            ' leaves retVal unset.
            If Me.m_LastSortDirectionAscending Then
                If valA > valB Then
                    e.retVal = 1
                ElseIf valA < valB Then
                    e.retVal = -1
                Else
                    e.retVal = 0
                End If
            Else
                If valA > valB Then
                    e.retVal = -1
                ElseIf valA < valB Then
                    e.retVal = 1
                Else
                    e.retVal = 0
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The class-name box keeps whatever room remains beside the message label, but at least 200.
    ''' For example, a width of 700 with a 150-wide label gives 350, and a width of 400 gives 200.
    ''' Any layout exception is swallowed so that resizing never fails.
    ''' </summary>
    Private Sub ctlClassificationResults_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            Me.txtClassName.Width = Math.Max(200, Me.Width - lblResultMessage.Width - 200)
            Me.utmClsResults.RefreshMerge()
        Catch ex As Exception
        End Try
    End Sub

End Class
