' Edits the import settings of a flat text database object in a modal dialog. The settings are the
' import source and credentials, the delimiter and removal characters, the import options, the
' field names and types, and the search/replace substitution pairs. Both Show functions load the
' object into the controls through InitDialogFromObject, show the dialog, and then release the
' object. Edits reach the object only through SaveChanges, which runs from OK or from the save
' prompt on closing. Change handlers set shared flags: m_bChanged drives the save prompt,
' m_bMustReimport and m_bSettingsChanged decide what ShowDatabaseSettings returns, and the field
' and pair flags choose which parts SaveChanges rewrites. Changing the source, the delimiters or
' the caption option re-detects the field layout on a scratch database object and rebuilds the
' field grid, with a preview of sample rows.
Imports System.ComponentModel
Imports System.IO
Imports Inf = Infragistics.Win
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.RecSearch
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Shared
Imports Galtarix.Mailroom.Common


Public Class dlgDatabaseSettings

    ''' <summary>
    ''' InitializeComponent must run first because LocalizeControls looks up toolbar tools by key,
    ''' and those tools exist only after the designer code has built them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LocalizeControls()
    End Sub

    ''' <summary>
    ''' Returns True whenever the user confirms with OK, whatever was edited, unlike
    ''' ShowDatabaseSettings.
    ''' </summary>
    Public Function ShowNewDatabase(ByVal owner As IWin32Window, _
        ByVal oDatabase As CscDatabase) As Boolean

        m_oDatabase = oDatabase

        'Initialize dialog with data from current database object
        InitDialogFromObject()

        'Initialize caption with database name
        Me.Text = String.Format(My.Resources.dlgDatabaseSettings_lng.DialogCaption, m_oDatabase.Name)

        Dim dlgResult As DialogResult = Me.ShowDialog(owner)

        ' The dialog holds the database object only while it is shown, so each call must pass the
        ' object again.
        m_oDatabase = Nothing

        Return DialogResult.OK = dlgResult
    End Function

    ''' <summary>
    ''' Returns True only when the dialog ends with OK and SaveChanges found a real difference or an
    ''' edit that needs a reimport was made. For example, toggling only auto update sets no reimport
    ''' flag, but SaveChanges sees AutoUpdate differ and sets m_bSettingsChanged, so the result is
    ''' True.
    ''' </summary>
    Public Function ShowDatabaseSettings(ByVal owner As IWin32Window, ByVal oDatabase As CscDatabase) As Boolean
        Dim bRet As Boolean = False

        m_oDatabase = oDatabase
        InitDialogFromObject()

        'Initialize caption with database name
        Me.Text = String.Format(My.Resources.dlgDatabaseSettings_lng.DialogCaption, m_oDatabase.Name)

        Dim dlgResult As DialogResult = Me.ShowDialog(owner)
        If DialogResult.OK = dlgResult Then
            If m_bSettingsChanged Or m_bMustReimport Then
                bRet = True
            End If
        End If

        m_oDatabase = Nothing
        Return bRet
    End Function

#Region "private"

    ''' <summary>
    ''' Database being edited; set only for the duration of a Show call.
    ''' </summary>
    Private m_oDatabase As CscDatabase
    Private m_bSettingsChanged As Boolean = False
    ''' <summary>
    ''' Set while controls are filled by code, so that change handlers neither mark edits nor
    ''' re-detect fields.
    ''' </summary>
    Private m_bDuringInit As Boolean
    Private m_bFieldCountChanged As Boolean
    Private m_bFieldNameChanged As Boolean
    Private m_bSubPairsChanged As Boolean
    Private m_bMustReimport As Boolean
    ''' <summary>
    ''' Grid column last clicked in the field list; 0 after a fill with fields, -1 with none. The
    ''' context menu and rename act on it.
    ''' </summary>
    Private m_SelectedFieldIndex As Integer
    ''' <summary>
    ''' Set while the popup state buttons are synced to a field's type, so ToolClick ignores those
    ''' programmatic changes.
    ''' </summary>
    Private m_bUpdatingMenu As Boolean
    ''' <summary>
    ''' One entry per field column: True means search text field, False means plain text field
    ''' (shown as "not present on document").
    ''' </summary>
    Private m_FieldTypes() As Boolean

    Private Const lCONTEXTID As Integer = 2006

    ''' <summary>
    ''' Toggled between ascending and undefined by header clicks on the substitution list.
    ''' </summary>
    Private m_eSortMpsSubPairList As SortTypeConstants = SortTypeConstants.mpsSortAscending
    ''' <summary>
    ''' Cleared by the OK and Cancel buttons so that the Closing handler does not prompt.
    ''' </summary>
    Private m_bAskOnExit As Boolean = True
    Private m_bChanged As Boolean = False
    ''' <summary>
    ''' Ensures the field count warning is shown at most once per dialog instance.
    ''' </summary>
    Private m_bWarningDisplayed As Boolean = False
    ''' <summary>
    ''' Local copy of a web-hosted import file, reused on later refreshes and deleted when the form
    ''' closes.
    ''' </summary>
    Private _tempImportedFile As String = String.Empty

    ''' <summary>
    ''' Writes the control values back to the database object. Plain settings are compared before
    ''' they are assigned, so m_bSettingsChanged marks only real differences. Fields and
    ''' substitution pairs are rewritten only when their own dirty flags are set.
    ''' </summary>
    Private Sub SaveChanges()

        Dim i As Integer
        Dim sField As String
        Dim sCSVFile As String = ResourceSelector1.Uri.OriginalString

        ' Assigned only on change, so an unchanged import filename is not set again.
        If sCSVFile <> m_oDatabase.ImportFilename Then
            'The import file has changed now                    
            m_oDatabase.ImportFilename = sCSVFile
        End If
        m_oDatabase.Credentials = ResourceSelector1.CscCredentials

        ' The algorithm version choice and the credentials are not part of this comparison; their
        ' handlers set m_bMustReimport instead where they apply.
        If (m_oDatabase.DelimiterChars <> txtFieldDelimiter.Text) Or
           (m_oDatabase.AdditionalDelimiterChars <> txtAdditionalDel.Text) Or
           (m_oDatabase.RemoveChars <> txtDelChars.Text) Or
           (m_oDatabase.IgnoreCase <> chkConvToLCase.Checked) Or
           (m_oDatabase.FirstLineIsCaption <> chkFirstLineHasCaption.Checked) Or
           (m_oDatabase.AutoUpdate <> chkAutoUpdate.Checked) Or
           (m_oDatabase.KeepInMemory <> chkKeepDBInMemory.Checked) Then
            m_bSettingsChanged = True
        End If

        m_oDatabase.DelimiterChars = txtFieldDelimiter.Text
        m_oDatabase.AdditionalDelimiterChars = txtAdditionalDel.Text
        m_oDatabase.RemoveChars = txtDelChars.Text

        m_oDatabase.IgnoreCase = chkConvToLCase.Checked
        m_oDatabase.FirstLineIsCaption = chkFirstLineHasCaption.Checked
        m_oDatabase.AutoUpdate = chkAutoUpdate.Checked
        m_oDatabase.KeepInMemory = chkKeepDBInMemory.Checked
        m_oDatabase.KeepPreviousFuzzyDatabaseVersion = rbAlgorithmVersion50.Checked

        ' Field definitions are rewritten only after the grid was rebuilt or a name or type was
        ' edited. With zero fields, ReDim to -1 in FillFieldList leaves an empty array, so the
        ' existing definitions stay untouched.
        If (m_bFieldCountChanged Or m_bFieldNameChanged) AndAlso m_FieldTypes.Length > 0 Then

            'The 'field count' is equal to the number of columns in the treegrid
            m_oDatabase.FieldCount = MpsFieldList.Columns

            For i = 0 To MpsFieldList.Columns - 1
                ' Row 0 of the grid holds the field names; the types come from m_FieldTypes, not
                ' from the pictures in row 1.
                m_oDatabase.set_FieldName(i, MpsFieldList.CellText(0, i))
                If m_FieldTypes(i) = True Then
                    m_oDatabase.set_FieldType(i, CscDatabaseFieldType.cscDatabaseSearchTextField)
                Else
                    m_oDatabase.set_FieldType(i, CscDatabaseFieldType.cscDatabaseTextField)
                End If
            Next

            m_bSettingsChanged = True
            m_bFieldCountChanged = False
            m_bFieldNameChanged = False
        End If

        ' Pairs are replaced as a whole: all are removed from the highest index down, so the
        ' remaining indices stay valid, and then re-added in the grid's current row order, which a
        ' header-click sort may have changed.
        If m_bSubPairsChanged Then
            For i = m_oDatabase.SubstitutionPairCount - 1 To 0 Step -1
                m_oDatabase.RemoveSubstitutionPair(i)
            Next i

            Dim sKey As String
            For i = 0 To MpsSubPairList.ListCount - 1
                sField = MpsSubPairList.CellText(i, 0)
                sKey = MpsSubPairList.CellText(i, 1)
                m_oDatabase.AddSubstitutionPair(sField, sKey)
            Next i
            m_bSubPairsChanged = False
            m_bSettingsChanged = True
        End If
        ' Clears the unsaved-edit flag so a later close does not prompt again.
        m_bChanged = False
    End Sub

    ''' <summary>
    ''' Returns False without touching the object when the delimiters are not unique or no import
    ''' source is chosen, so callers can keep the dialog open.
    ''' </summary>
    Private Function TryToSaveChanges() As Boolean
        If Not ValidateDelimChars() Then Return False

        If ResourceSelector1.Uri Is Nothing Then
            MessageBox.Show(My.Resources.dlgDatabaseSettings_lng.NeedImportFile, oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        SaveChanges()
        Return True
    End Function
    ''' <summary>
    ''' Initialize dialog contents from current database object
    ''' </summary>
    Private Sub InitDialogFromObject()
        ' Must be set before any control is assigned, because each assignment below can raise a
        ' change handler.
        m_bDuringInit = True

        m_bFieldCountChanged = False
        m_bFieldNameChanged = False
        m_bSubPairsChanged = False

        ResourceSelector1.FileFilter = My.Resources.dlgDatabaseSettings_lng.FileFilter
        ' An empty import filename maps to no Uri. Windows authentication is chosen when there is
        ' no credentials object or when it requests that mode.
        ResourceSelector1.SetUriAndCredentials(If(String.IsNullOrEmpty(m_oDatabase.ImportFilename), Nothing, New Uri(m_oDatabase.ImportFilename)),
                                               m_oDatabase.Credentials.ToNetworkCredential(),
                                               m_oDatabase.Credentials Is Nothing OrElse m_oDatabase.Credentials.UseWindowsAuthentication)
        txtFieldDelimiter.Text = m_oDatabase.DelimiterChars
        txtAdditionalDel.Text = m_oDatabase.AdditionalDelimiterChars
        txtDelChars.Text = m_oDatabase.RemoveChars

        chkConvToLCase.Checked = m_oDatabase.IgnoreCase
        chkFirstLineHasCaption.Checked = m_oDatabase.FirstLineIsCaption
        chkAutoUpdate.Checked = m_oDatabase.AutoUpdate
        chkKeepDBInMemory.Checked = m_oDatabase.KeepInMemory
        rbAlgorithmVersion50.Checked = m_oDatabase.KeepPreviousFuzzyDatabaseVersion
        ' Both radio buttons are set explicitly so exactly one is checked whatever the designer
        ' default was.
        rbAlgorithmVersion55AndAbove.Checked = Not m_oDatabase.KeepPreviousFuzzyDatabaseVersion

        FillFieldList(m_oDatabase)
        ' MpsSubPairList_CaretChange, called from FillSubPairList, clears m_bDuringInit when it
        ' finishes, so filling the pair list has to stay the last loading step before the flag is
        ' reset here.
        FillSubPairList()
        m_bDuringInit = False
    End Sub

    ''' <summary>
    ''' Appends up to 20 sample rows from the text file below the two fixed rows of the field grid.
    ''' It returns without a preview when the path does not name an existing file. Read and open
    ''' errors are reported to the user, not thrown.
    ''' </summary>
    Private Sub DisplayDatabaseHeader(ByVal Filename As String)
        If Not File.Exists(Filename) Then Return

        Dim i As Integer

        Dim Text As CscTextReader = Nothing
        Try
            Text = New CscTextReaderClass
            Dim Filter As New CscRecordFilterClass

            ' The preview keeps the file's original case whatever the lowercase option says.
            Text.ConvertToLower = False
            Try
                Text.Open(Filename)
            Catch err As Exception
                Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(err, "", "", False)
                Return
            End Try

            Filter.ConvertToLower = False
            ' Empty fields are kept so values stay under their own columns. Only the main field
            ' delimiter is used here; the additional delimiters and removal characters do not
            ' affect the preview.
            Filter.KeepEmptyFields = True
            Filter.RemoveChars = ""
            Filter.DelimiterChars = txtFieldDelimiter.Text
            Filter.HandleQuotes = True

            ' The caption line is read and discarded so that it does not appear as a data row; the
            ' field names are already in row 0.
            If chkFirstLineHasCaption.Checked Then Dim caption As String = Text.ReadNextLine

            Dim j As Integer
            ' Reads at most 20 lines; empty lines are skipped but still count toward the 20.
            For j = 0 To 19

                Dim s As String = Text.ReadNextLine
                If Len(s) > 0 Then
                    Dim SplitLine() As String = Filter.SplitLine(s)
                    Dim fieldCnt As Integer

                    fieldCnt = SplitLine.GetLength(0)
                    ' Values beyond the grid's column count are dropped. For example, a line that
                    ' splits into 7 values in a 5-column grid shows only the first 5; a line with
                    ' fewer values leaves the remaining cells blank.
                    If MpsFieldList.Columns < fieldCnt Then
                        fieldCnt = MpsFieldList.Columns
                    End If
                    If fieldCnt > 0 Then
                        ' AddItem fills column 0 and returns the new row index; the other columns
                        ' are set by index.
                        Dim rowNum As Integer = MpsFieldList.AddItem(SplitLine(0))
                        For i = 1 To fieldCnt - 1
                            MpsFieldList.CellText(rowNum, i) = SplitLine(i)
                        Next
                    End If
                End If
            Next j
        Catch err As Exception
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(err, "", "", False)
        Finally
            ' Runs on every path, including the early Return after a failed open, so the reader is
            ' always closed once created.
            If Text IsNot Nothing Then Text.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the field grid from the given database. That database is either the one being
    ''' edited or the scratch object from InternalDetectFields. Field names go in row 0, clickable
    ''' type pictures in row 1, and preview rows below them. Column widths are fitted to the
    ''' content.
    ''' </summary>
    Private Sub FillFieldList(ByVal oDatabase As CscDatabase)
        MpsFieldList.Clear()

        Dim i As Integer
        Dim fieldCount As Integer = oDatabase.FieldCount
        ' More than 255 fields asks the user first. Answering No clears the import source and
        ' returns with the grid left empty.
        If fieldCount > 255 Then
            Dim result As DialogResult
            result = MessageBox.Show(My.Resources.dlgDatabaseSettings_lng.WarnManyColumns, oIApplication.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = DialogResult.No Then
                ResourceSelector1.SetUriAndCredentials(Nothing, ResourceSelector1.Credentials, True)
                Return
            End If
        End If
        MpsFieldList.Columns = oDatabase.FieldCount
        MpsFieldList.OpenEnded = False
        MpsFieldList.ColHeaderAppearance = Galtarix.Memphis.TreeGrid.HeaderAppearanceConstants.mpsBox
        MpsFieldList.ShowFocusRectangle = False
        ' Light gray selection color; FromOle converts the RGB value built by the VB helper into a
        ' Color.
        MpsFieldList.SelectBackColor = ColorTranslator.FromOle(RGB(200, 200, 200))
        MpsFieldList.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.mpsNone

        'There's no 'picture radio button' type in MpsTreeGrid, so we must use 'picture checkbox'
        MpsFieldList.AddItem("")
        ' The two fixed rows: row 0 holds editable field names and row 1 holds the type picture
        ' that clicks toggle.
        MpsFieldList.AddItem("")

        fieldCount = oDatabase.FieldCount
        ' Sized to the field count; zero fields gives an empty array.
        ReDim m_FieldTypes(fieldCount - 1)
        Dim sFieldName As String
        For i = 0 To fieldCount - 1
            ' Header caption uses the zero-based index, so the third column is labeled with 2.
            sFieldName = String.Format(My.Resources.dlgDatabaseSettings_lng.Field & " {0}", i)
            MpsFieldList.ColumnText(i) = sFieldName
            MpsFieldList.ColumnButtonRemainUp(i) = True
            MpsFieldList.CellText(0, i) = oDatabase.FieldName(i)
            ' The grid takes cell colors as UInteger, hence the CUInt around the Integer from RGB.
            MpsFieldList.CellBackColor(0, i) = CUInt(RGB(200, 200, 200))
            MpsFieldList.CellForeColor(0, i) = CUInt(RGB(255, 255, 255))

            ' Any type other than the plain text field is treated as a search field.
            If oDatabase.FieldType(i) = CscDatabaseFieldType.cscDatabaseTextField Then
                m_FieldTypes(i) = False
                MpsFieldList.CellPicture(1, i) = picCheckOff.Image
            Else
                m_FieldTypes(i) = True
                MpsFieldList.CellPicture(1, i) = picCheckOn.Image
            End If
        Next i

        'Display the file in the treeview for inspection
        If String.IsNullOrEmpty(oDatabase.TextFilename) Then
            Dim uri As Uri = ResourceSelector1.Uri
            Dim filename As String
            If uri.IsWeb() Then
                Try
                    If Not String.IsNullOrEmpty(_tempImportedFile) Then
                        CopyFromUriTo(uri, ResourceSelector1.Credentials, _tempImportedFile)
                    Else
                        _tempImportedFile = GetLocalTempCopyOf(uri, ResourceSelector1.Credentials)
                    End If
                Catch ex2 As Exception
                    MsgBox(ex2.Message, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
                End Try
                filename = _tempImportedFile
            Else
                filename = If(uri Is Nothing, Nothing, uri.OriginalString)
            End If
            DisplayDatabaseHeader(filename)
        Else
            DisplayDatabaseHeader(oDatabase.TextFilename)
        End If

        Dim totalWidth As Integer
        Dim colWidth As Integer

        ' Widths are computed after the preview rows are added so the sample data counts toward
        ' each optimal width; their sum becomes the scrollable extent.
        For i = 0 To fieldCount - 1
            colWidth = CInt(MpsFieldList.CalcOptimalColumnWidth(i))
            MpsFieldList.ColumnWidth(i) = colWidth
            totalWidth += colWidth
        Next i

        MpsFieldList.HorizontalExtent = totalWidth

        If oDatabase.FieldCount > 0 Then
            m_SelectedFieldIndex = 0
        Else
            m_SelectedFieldIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the two-column substitution list from the database's pairs in index order. It then
    ''' loads the first pair into the edit boxes and updates the button states.
    ''' </summary>
    Private Sub FillSubPairList()
        Dim Search As String = Nothing
        Dim Replace As String = Nothing

        MpsSubPairList.Clear()

        ' Open-ended so the grid can take rows added by the Add and Import buttons.
        MpsSubPairList.OpenEnded = True
        MpsSubPairList.Columns = 2
        MpsSubPairList.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.mpsNone
        MpsSubPairList.ColHeaderAppearance = Galtarix.Memphis.TreeGrid.HeaderAppearanceConstants.mpsBox
        MpsSubPairList.NoFocusStyle = Galtarix.Memphis.TreeGrid.NoFocusStyleConstants.mpsNoFocusHot

        MpsSubPairList.ColumnText(0) = My.Resources.dlgDatabaseSettings_lng.DBSearchText
        MpsSubPairList.ColumnText(1) = My.Resources.dlgDatabaseSettings_lng.DBReplaceText

        Dim iCount As Integer = m_oDatabase.SubstitutionPairCount

        For i As Integer = 0 To iCount - 1
            m_oDatabase.GetSubstitutionPair(i, Search, Replace)

            Dim rowNum As Integer = MpsSubPairList.AddItem(Search)
            MpsSubPairList.CellText(rowNum, 1) = Replace
        Next i

        MpsSubPairList.ColumnWidth(0) = txtSearch.Width

        If MpsSubPairList.ListCount > 0 Then
            ' Calls the caret handler directly to copy row 0 into the search and replace boxes, as
            ' if the user had moved to it.
            MpsSubPairList_CaretChange(Nothing, New _IMpsTreeGridEvents_CaretChangeEvent(0))

            MpsSubPairList.Selected(0) = True
        End If
        UpdateSubPairButtons()
    End Sub

    ''' <summary>
    ''' A new import source re-detects the field layout and marks that a reimport is needed; during
    ''' loading the selector's change is ignored.
    ''' </summary>
    Private Sub HandleResourceUpdate() Handles ResourceSelector1.ResourceChanged
        If m_bDuringInit Then Return

        InternalDetectFields()
        m_bMustReimport = True
        m_bChanged = True
    End Sub

    ''' <summary>
    ''' Only captions are localized; the tool keys stay fixed because ToolClick and the field list
    ''' handler look tools up by these keys.
    ''' </summary>
    Private Sub LocalizeControls()
        With UltraToolbarsManager1
            .Tools("Default Field Type").SharedProps.Caption = My.Resources.dlgDatabaseSettings_lng.DefaultFieldType
            .Tools("Not present on document").SharedProps.Caption = My.Resources.dlgDatabaseSettings_lng.NotPresentOnDocument
            .Tools("Rename Field").SharedProps.Caption = My.Resources.dlgDatabaseSettings_lng.RenameField
        End With
    End Sub

    ''' <summary>
    ''' Adds a pair from the edit boxes. An empty search text is refused, and so is a search text
    ''' contained in the replacement. A search text that already exists overwrites that row's
    ''' replacement after confirmation; otherwise a new row is appended and selected.
    ''' </summary>
    Private Sub btnAddSub_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnAddSub.Click
        Dim rowNum As Integer

        If txtSearch.Text.Length = 0 Then
            MsgBox(My.Resources.dlgDatabaseSettings_lng.No_empty_strings_allowed, MsgBoxStyle.Information, oIApplication.MsgBoxTitle)
            Return
        End If

        If Not CheckSubPair(txtSearch.Text, txtReplace.Text) Then
            MsgBox(My.Resources.dlgDatabaseSettings_lng.Search_text_must_not_be_part, MsgBoxStyle.Information, oIApplication.MsgBoxTitle)
            Return
        End If

        ' Exact match on the search column, so a search text already in the list is updated in
        ' place rather than added twice.
        If MpsSubPairList.FindStringExact(0, 0, txtSearch.Text) > -1 Then
            If MsgBox(My.Resources.dlgDatabaseSettings_lng.Do_you_want_to_replace_the_existing_entry_, _
                MsgBoxStyle.YesNo, oIApplication.MsgBoxTitle) = MsgBoxResult.No Then
                Return
            Else
                rowNum = MpsSubPairList.FindStringExact(0, 0, txtSearch.Text)
            End If
        Else
            rowNum = MpsSubPairList.AddItem(txtSearch.Text)
        End If

        MpsSubPairList.CellText(rowNum, 1) = txtReplace.Text
        MpsSubPairList.ListIndex = rowNum
        MpsSubPairList.Selected(rowNum) = True

        m_bSubPairsChanged = True
        m_bChanged = True
        UpdateSubPairButtons()
    End Sub


    ''' <summary>
    ''' Removes the current row after confirmation and then reselects whichever row the grid reports
    ''' as current, if any.
    ''' </summary>
    Private Sub btnDeleteSub_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnDeleteSub.Click

        If MpsSubPairList.ListIndex < 0 Then Return

        If MsgBox(My.Resources.dlgDatabaseSettings_lng.Do_you_want_to_delete_the_selected_search_text_, MsgBoxStyle.YesNo, oIApplication.MsgBoxTitle) = MsgBoxResult.Yes Then
            MpsSubPairList.RemoveItem(MpsSubPairList.ListIndex)
            If MpsSubPairList.ListCount > 0 AndAlso MpsSubPairList.ListIndex >= 0 Then
                MpsSubPairList.Selected(MpsSubPairList.ListIndex) = True
            End If

            m_bSubPairsChanged = True
            m_bChanged = True

            UpdateSubPairButtons()
        End If

    End Sub

    ''' <summary>
    ''' Overwrites both columns of the current row with the edit boxes, after the same containment
    ''' check as Add.
    ''' </summary>
    Private Sub btnModify_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnModify.Click

        If MpsSubPairList.ListCount = 0 Then Return

        If Not CheckSubPair(txtSearch.Text, txtReplace.Text) Then
            MsgBox(My.Resources.dlgDatabaseSettings_lng.Search_text_must_not_be_part, MsgBoxStyle.Information, oIApplication.MsgBoxTitle)
        Else
            MpsSubPairList.CellText(MpsSubPairList.ListIndex, 0) = txtSearch.Text
            MpsSubPairList.CellText(MpsSubPairList.ListIndex, 1) = txtReplace.Text

            m_bSubPairsChanged = True
            m_bChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the pair at the caret into the edit boxes. m_bDuringInit is raised so that the text
    ''' change does not start txtSearch_TextChanged's lookup again.
    ''' </summary>
    Private Sub MpsSubPairList_CaretChange( _
        ByVal sender As Object, _
        ByVal e As _IMpsTreeGridEvents_CaretChangeEvent) Handles MpsSubPairList.CaretChange

        If e.index < 0 Then Return

        m_bDuringInit = True

        txtSearch.Text = MpsSubPairList.CellText(e.index, 0)
        txtReplace.Text = MpsSubPairList.CellText(e.index, 1)

        m_bDuringInit = False

    End Sub

    ''' <summary>
    ''' Each left click on a header toggles column 0 between ascending and undefined order;
    ''' SaveChanges stores the pairs in the order shown.
    ''' </summary>
    Private Sub MpsSubPairList_ItemClick( _
        ByVal sender As System.Object, _
        ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles MpsSubPairList.ItemClick
        If (e.areaType = Galtarix.Memphis.TreeGrid.AreaTypeConstants.mpsArea_Header) And (e.button = Galtarix.Memphis.TreeGrid.ButtonConstants.mpsLeftButton) Then
            If m_eSortMpsSubPairList = SortTypeConstants.mpsSortAscending Then
                MpsSubPairList.SortDependents(-1, 0, SortTypeConstants.mpsSortUndefined)
                m_eSortMpsSubPairList = SortTypeConstants.mpsSortUndefined
            Else
                MpsSubPairList.SortDependents(-1, 0, SortTypeConstants.mpsSortAscending)
                m_eSortMpsSubPairList = SortTypeConstants.mpsSortAscending
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any click on a column records it as the selected field. A right click opens the field type
    ''' menu with its state buttons matching that field's type. A left click on a row 1 cell toggles
    ''' the type and its picture directly.
    ''' </summary>
    Private Sub MpsFieldList_ItemClick( _
        ByVal sender As System.Object, _
        ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles MpsFieldList.ItemClick
        If e.colNum >= 0 Then m_SelectedFieldIndex = e.colNum
        ' m_bUpdatingMenu is raised around the Checked assignments because they can raise
        ' ToolClick, which would otherwise change the type.
        If e.button = Galtarix.Memphis.TreeGrid.ButtonConstants.mpsRightButton And m_SelectedFieldIndex >= 0 Then
            Dim FieldTypeCheck As Inf.UltraWinToolbars.StateButtonTool = UltraToolbarsManager1.Tools("Default Field Type")
            Dim FieldTypeNotPresent As Inf.UltraWinToolbars.StateButtonTool = UltraToolbarsManager1.Tools("Not present on document")
            m_bUpdatingMenu = True
            If m_FieldTypes(m_SelectedFieldIndex) = True Then
                FieldTypeCheck.Checked = True
                FieldTypeNotPresent.Checked = False
            Else
                FieldTypeCheck.Checked = False
                FieldTypeNotPresent.Checked = True
            End If
            m_bUpdatingMenu = False
            UltraToolbarsManager1.ShowPopup("CMenuFieldType")
        ElseIf e.button = Galtarix.Memphis.TreeGrid.ButtonConstants.mpsLeftButton And e.index = 1 And e.areaType = Galtarix.Memphis.TreeGrid.AreaTypeConstants.mpsArea_Cell And e.colNum >= 0 Then
            'Set the field type (Default Field Type or Not present on document) when clicking on a check box
            If m_FieldTypes(e.colNum) = True Then
                m_FieldTypes(e.colNum) = False
                MpsFieldList.CellPicture(1, e.colNum) = picCheckOff.Image
            Else
                m_FieldTypes(e.colNum) = True
                MpsFieldList.CellPicture(1, e.colNum) = picCheckOn.Image
            End If
            ' Type changes set m_bFieldNameChanged because SaveChanges writes field types only
            ' inside its field-rewrite block.
            m_bFieldNameChanged = True
            m_bChanged = True
        End If
    End Sub

    ''' <summary>
    ''' A second click on a name cell in row 0 starts editing it; other rows, such as the type row,
    ''' are not editable.
    ''' </summary>
    Private Sub MpsFieldList_ItemClickAgain(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles MpsFieldList.ItemClickAgain
        If e.button = Galtarix.Memphis.TreeGrid.ButtonConstants.mpsLeftButton And e.index = 0 Then
            MpsFieldList.StartEdit(e.index, e.colNum)
        End If
    End Sub

    ''' <summary>
    ''' Rejects empty names and names already used by another column; on rejection the edit is
    ''' cancelled and the old name stays. For example, with fields "Name" and "City", renaming
    ''' column 1 to "Name" matches column 0 and is cancelled.
    ''' </summary>
    Private Sub MpsFieldList_AfterEdit(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles MpsFieldList.AfterEdit
        Dim i As Integer
        If Len(e.newString) = 0 Then
            MsgBox(My.Resources.dlgDatabaseSettings_lng.Field_names_must_not_be_empty, MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            e.cancel = True
            Return
        End If

        'The name didn't change, so just return
        If e.newString = MpsFieldList.CellText(0, e.colNum) Then Return

        'We have a new string to handle, so now check for duplicates
        For i = 0 To MpsFieldList.Columns - 1
            ' The column being edited is identified by m_SelectedFieldIndex, which ItemClick sets
            ' before the edit starts.
            If i <> m_SelectedFieldIndex Then
                If e.newString = MpsFieldList.CellText(0, i) Then
                    MsgBox(My.Resources.dlgDatabaseSettings_lng.Field_name_already_exists_, MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
                    e.cancel = True
                    Return
                End If
            End If
        Next i

        m_bFieldNameChanged = True
        m_bChanged = True
    End Sub

    ''' <summary>
    ''' Handles the field type popup: the two state buttons set the selected field's type and
    ''' picture, and "Rename Field" opens its name cell for editing. Clicks on the popup itself do
    ''' nothing.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As System.Object, ByVal e As Inf.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        If m_bUpdatingMenu = True Then Return
        With e.Tool.Key
            If .Equals("CMenuFieldType") Then
            ElseIf .Equals("Default Field Type") Then
                m_FieldTypes(m_SelectedFieldIndex) = True
                MpsFieldList.CellPicture(1, m_SelectedFieldIndex) = picCheckOn.Image

                m_bFieldNameChanged = True
                m_bChanged = True
            ElseIf .Equals("Not present on document") Then
                m_FieldTypes(m_SelectedFieldIndex) = False
                MpsFieldList.CellPicture(1, m_SelectedFieldIndex) = picCheckOff.Image

                m_bFieldNameChanged = True
                m_bChanged = True
            ElseIf .Equals("Rename Field") Then
                MpsFieldList.StartEdit(0, m_SelectedFieldIndex)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Case conversion does not change the field layout, so only a reimport is flagged and no
    ''' detection runs.
    ''' </summary>
    Private Sub chkConvToLCase_CheckedChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles chkConvToLCase.CheckedChanged

        If m_bDuringInit Then Return

        m_bMustReimport = True
        m_bChanged = True
    End Sub

    ''' <summary>
    ''' The caption option decides where field names come from, so the fields are re-detected.
    ''' </summary>
    Private Sub chkFirstLineHasCaption_CheckedChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles chkFirstLineHasCaption.CheckedChanged


        If m_bDuringInit Then Return

        InternalDetectFields()
        m_bMustReimport = True
        m_bChanged = True

    End Sub

    ''' <summary>
    ''' Every keystroke re-detects the fields, which may show the field count warning or the file
    ''' type question.
    ''' </summary>
    Private Sub txtFieldDelimiter_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles txtFieldDelimiter.TextChanged

        If m_bDuringInit Then Return

        InternalDetectFields()
        m_bMustReimport = True
        m_bChanged = True
    End Sub

    ''' <summary>
    ''' Re-detection runs here too, though field count detection uses only the main field delimiter.
    ''' </summary>
    Private Sub txtAdditionalDel_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles txtAdditionalDel.TextChanged

        If m_bDuringInit Then Return

        InternalDetectFields()
        m_bMustReimport = True
        m_bChanged = True
    End Sub

    ''' <summary>
    ''' Same re-detection and reimport flag as the delimiter boxes.
    ''' </summary>
    Private Sub txtDelChars_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles txtDelChars.TextChanged

        If m_bDuringInit Then Return

        InternalDetectFields()
        m_bMustReimport = True
        m_bChanged = True
    End Sub

    ''' <summary>
    ''' Typing a search text that already exists selects that row and loads its replacement, so Add
    ''' would then ask to overwrite it.
    ''' </summary>
    Private Sub txtSearch_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles txtSearch.TextChanged

        Dim rowNum As Integer

        If m_bDuringInit Then Return

        rowNum = MpsSubPairList.FindStringExact(0, 0, txtSearch.Text)
        If rowNum > -1 Then
            MpsSubPairList_CaretChange(txtSearch, New Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(rowNum))
            MpsSubPairList.Selected(rowNum) = True
            MpsSubPairList.ListIndex = rowNum
        End If

    End Sub

    ''' <summary>
    ''' An empty field delimiter blocks OK; VB compares a string equal to Nothing when it is empty.
    ''' On a successful save the result is set to OK and the close prompt is skipped.
    ''' </summary>
    Private Sub btnOK_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnOK.Click

        If txtFieldDelimiter.Text = Nothing Then
            Dim response As MsgBoxResult
            response = MsgBox(My.Resources.dlgDatabaseSettings_lng.noDelimiterDefined, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
            Return
        End If

        If Not TryToSaveChanges() Then Return

        m_bAskOnExit = False
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the prompt flag so that closing discards the edits without asking; the object was
    ''' never changed because SaveChanges did not run.
    ''' </summary>
    Private Sub btnCancel_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnCancel.Click
        m_bAskOnExit = False
    End Sub

    Private Sub dlgDatabaseSettings_KeyDown( _
        ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' F1 opens the same web help as the Help button.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnHelp.Click

        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Asks about unsaved edits when the dialog is closed other than by OK or Cancel. Cancel keeps
    ''' it open, and Yes saves and sets the OK result. A failed save also keeps it open. No closes
    ''' without writing to the object.
    ''' </summary>
    Private Sub dlgDatabaseSettings_Closing( _
        ByVal sender As System.Object, _
        ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        If m_bAskOnExit Then
            If m_bChanged Then
                Dim result As MsgBoxResult
                result = MsgBox(My.Resources.dlgDatabaseSettings_lng.Do_you_want_to_save_changes_, MsgBoxStyle.YesNoCancel, oIApplication.MsgBoxTitle)
                If result = MsgBoxResult.Cancel Then
                    e.Cancel = True
                    Return
                ElseIf result = MsgBoxResult.Yes Then
                    If TryToSaveChanges() Then
                        Me.DialogResult = DialogResult.OK
                    Else
                        e.Cancel = True
                        Return
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub chkKeepDBInMemory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepDBInMemory.CheckedChanged
        If m_bDuringInit Then Return

        m_bMustReimport = True
        m_bChanged = True
    End Sub

    ''' <summary>
    ''' The selector is synced before the loading guard so it also reflects the value loaded from
    ''' the database. No reimport is flagged; the comparison in SaveChanges picks up this change.
    ''' </summary>
    Private Sub chkAutoUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoUpdate.CheckedChanged

        ResourceSelector1.AutoUpdateChecked = chkAutoUpdate.Checked

        If m_bDuringInit Then Return

        m_bChanged = True

        ' display error when importing a zip file that contains more than one file
        ResourceSelector1.CheckForImportFileErrors()

    End Sub

    ''' <summary>
    ''' Both radio handlers fire on a switch and set the same flags, so the result does not depend
    ''' on which one runs first.
    ''' </summary>
    Private Sub rbAlgorithmVersion50_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAlgorithmVersion50.CheckedChanged
        If Not m_bDuringInit Then
            m_bChanged = True
            m_bMustReimport = True
        End If
    End Sub

    Private Sub rbAlgorithmVersion55AndAbove_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAlgorithmVersion55AndAbove.CheckedChanged
        If Not m_bDuringInit Then
            m_bChanged = True
            m_bMustReimport = True
        End If
    End Sub

    ''' <summary>
    ''' Detects the field layout of the selected source on a scratch database object, so the edited
    ''' object stays unchanged until saved. If the count matches the current one, types are carried
    ''' over, and names are too unless the first line supplies captions. After a file integrity
    ''' check, the grid is rebuilt from the scratch object or the source is cleared.
    ''' </summary>
    Private Sub InternalDetectFields()

        If ResourceSelector1.Uri Is Nothing Then Return
        Try
            ' Detect fields of current database
            Dim oDatabase As New CscDatabase
            oDatabase.Name = m_oDatabase.Name
            oDatabase.DatabaseType = CscDatabaseType.cscDatabaseFlat
            oDatabase.ImportFilename = ResourceSelector1.Uri.OriginalString
            oDatabase.Credentials = ResourceSelector1.CscCredentials
            oDatabase.FirstLineIsCaption = chkFirstLineHasCaption.Checked

            Dim iNewFieldCount As Integer = oDatabase.DetectFieldCount(txtFieldDelimiter.Text)
            ' For example, 5 detected fields against 5 existing keep the old types; 6 against 5
            ' warns once and uses the detected defaults.
            If iNewFieldCount = m_oDatabase.FieldCount Then
                'The field count didn't change, so we'll keep the previous field types
                For Idx As Integer = 0 To iNewFieldCount - 1
                    ' restore previous field types
                    oDatabase.set_FieldType(Idx, m_oDatabase.FieldType(Idx))
                    ' With a caption line the detected names come from the file, so the old names
                    ' are kept only without one.
                    If Not chkFirstLineHasCaption.Checked Then
                        oDatabase.set_FieldName(Idx, m_oDatabase.FieldName(Idx))
                    End If
                Next
            Else
                ' field count has changed: warn user
                If m_oDatabase.FieldCount > 0 And m_bWarningDisplayed = False Then
                    MsgBox(My.Resources.dlgDatabaseSettings_lng.FieldCountChanged, MsgBoxStyle.Information, oIApplication.MsgBoxTitle)
                    m_bWarningDisplayed = True
                End If
            End If

            ' check whether there is a gz compressed txt file
            Dim bFileIsOK As Boolean = ResourceSelector1.CheckFileIntegrity(ResourceSelector1.Uri, ResourceSelector1.Credentials)
            ' A failed check is not final: the user may choose to continue anyway.
            Dim bContinue As Boolean = bFileIsOK

            If Not bFileIsOK Then
                ' the file could not be decompressed, so it is most probably not a gz file
                Dim result As DialogResult = MessageBox.Show(My.Resources.dlgDatabaseSettings_lng.WarnWrongFileType, oIApplication.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = DialogResult.No Then
                    bContinue = False
                Else
                    bContinue = True
                End If
            End If
            ' only update with new URI if bContinue flag is true
            If bContinue Then
                m_bFieldCountChanged = True
                ' Marks the count as changed so SaveChanges rewrites all field definitions from
                ' the new grid.
                FillFieldList(oDatabase)
            Else
                ' Declining clears the source, leaving the grid as it was before detection.
                ResourceSelector1.SetUriAndCredentials(Nothing, ResourceSelector1.Credentials, True)
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MessageBox.Show(Err.Description, oIApplication.MsgBoxTitle)
            Exit Sub
        End Try
    End Sub

#Region "   Helper functions"

    ''' <summary>
    ''' Delete, Modify and Export are enabled only when the pair list has rows.
    ''' </summary>
    Private Sub UpdateSubPairButtons()
        Dim e As Boolean

        e = MpsSubPairList.ListCount > 0

        btnDeleteSub.Enabled = e
        btnModify.Enabled = e
        btnExport.Enabled = e
    End Sub

    ''' <summary>
    ''' Returns False when the search text occurs in the replacement, ignoring case. For example,
    ''' search "st" with replacement "Street" finds "St" at position 1 and is rejected.
    ''' </summary>
    Private Function CheckSubPair(ByVal sSearch As String, ByVal sReplace As String) As Boolean

        Dim posSearch As Integer = InStr(sReplace, sSearch, CompareMethod.Text)

        If posSearch > 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Requires every character across the removal, additional delimiter and field delimiter boxes
    ''' to occur only once, comparing case-sensitively. For example, ";" as both field and
    ''' additional delimiter is reported, and so is ";;" within one box. The first repeated
    ''' character is shown.
    ''' </summary>
    Private Function ValidateDelimChars() As Boolean

        Dim sTemp As String
        Dim [cChar] As String
        Dim sCumulatedChars As String = ""

        'Check if Delimiters and Remove chars are unique

        'Create a string with all characters
        sTemp = txtDelChars.Text + txtAdditionalDel.Text + txtFieldDelimiter.Text

        For i As Integer = 0 To sTemp.Length - 1
            [cChar] = sTemp(i)
            If InStr(sCumulatedChars, [cChar], CompareMethod.Binary) > 0 Then
                MsgBox(String.Format(My.Resources.dlgDatabaseSettings_lng.The_character_is_already_used, [cChar]), MsgBoxStyle.OkOnly, Nothing)
                Return False
            End If
            'Add the evaluated character
            sCumulatedChars = sCumulatedChars + [cChar]
        Next

        Return True
    End Function

    ''' <summary>
    ''' Opens web help for this dialog's context id using the module, registry path and value name
    ''' provided by the application object.
    ''' </summary>
    Private Sub InternalShowHelp()
        With oIApplication
            ShowWebHelp(lCONTEXTID, .WebHelp_Modulename, Global.Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(.WebHelp_RegRoot), .WebHelp_ValueName, .MsgBoxTitle)
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Replaces the pair list with the contents of a chosen file, after confirming when the list is
    ''' not empty. Each line is split on the same delimiter character that Export writes. Both parts
    ''' are lowercased, and parts after the second are ignored. A line without the delimiter aborts
    ''' the whole import and leaves the list empty, without marking the pairs as changed.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim Response As MsgBoxResult
        Dim Filename As String
        Dim Search As String
        Dim Replace As String
        Dim SDL_File As StreamReader

        Dim delimChar As String

        Dim rowNum As Integer

        ' Delete potentially existing database entries
        If MpsSubPairList.ListCount <> 0 Then
            Response = MsgBox(My.Resources.dlgDatabaseSettings_lng.TitleImportDBSubstitutionList, MsgBoxStyle.YesNoCancel, oIApplication.MsgBoxTitle)
            ' Only Yes continues; No and Cancel both keep the current list.
            If Response <> MsgBoxResult.Yes Then Return
        End If

        With OpenFileDialog1
            .Title = My.Resources.dlgDatabaseSettings_lng.ImportDBSubstitutionList_
            .Filter = My.Resources.dlgDatabaseSettings_lng.Filter
            .FileName = "*.sdl"

            If .ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            Filename = .FileName
        End With

        SDL_File = File.OpenText(Filename)

        MpsSubPairList.Clear()

        'Read records from the text file until it is exhausted.
        delimChar = Chr(&HD4)   'Actually this delimiter is a special char in standard codepage

        Dim line As String = SDL_File.ReadLine
        Do Until line Is Nothing

            ' Check if the line contains the delimiter character
            If InStr(line, delimChar, CompareMethod.Binary) <= 0 Then
                MsgBox(My.Resources.dlgDatabaseSettings_lng.InvalidSDLFile, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
                MpsSubPairList.Clear()
                SDL_File.Close()
                Return
            End If

            ' Handling first  SDL column
            Search = LCase(Split(line, delimChar)(0))

            ' Handling second SDL column
            Replace = LCase(Split(line, delimChar)(1))

            rowNum = MpsSubPairList.AddItem(Search)
            MpsSubPairList.CellText(rowNum, 1) = Replace

            line = SDL_File.ReadLine
        Loop

        SDL_File.Close()

        m_bSubPairsChanged = True
        m_bChanged = True
        UpdateSubPairButtons()
    End Sub

    ''' <summary>
    ''' Writes each pair as one line: search text, delimiter character, replacement, in the grid's
    ''' current order. The extension is appended when the chosen name does not end with it.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim i As Integer
        Dim Filename As String
        Dim SDL_File As StreamWriter
        Dim delimChar As String

        With SaveFileDialog1
            .Title = My.Resources.dlgDatabaseSettings_lng.TitleExportDBSubstitutionList
            .Filter = My.Resources.dlgDatabaseSettings_lng.Filter
            .FileName = "*.sdl"

            If .ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            Filename = .FileName
        End With
        If Not Filename.EndsWith(".sdl") Then
            Filename += ".sdl"
        End If

        'Create a file and start writing from it.
        SDL_File = File.CreateText(Filename)

        ' Same delimiter character as btnImport_Click reads.
        delimChar = Chr(&HD4)   'Actually this delimiter is a special char in standard codepage

        For i = 0 To MpsSubPairList.ListCount - 1
            SDL_File.WriteLine(MpsSubPairList.CellText(i, 0) & delimChar & MpsSubPairList.CellText(i, 1))
        Next

        SDL_File.Close()
    End Sub

    ''' <summary>
    ''' Removes the temp copy of a web source; the path is empty when no web source was previewed.
    ''' </summary>
    Private Sub dlgDatabaseSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        DeleteFile(_tempImportedFile)
    End Sub

    Private Sub HandleResourceUpdate(sender As Object, e As EventArgs) Handles ResourceSelector1.ResourceChanged
    End Sub


#End Region

End Class
