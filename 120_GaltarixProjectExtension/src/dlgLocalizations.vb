''' <summary>
''' A modal dialog that edits, for each project language, the translation held by a localizations
''' object, and also edits that object's default name. Start snapshots every language's state into
''' two RowEntry lists, builds a three-column grid and shows the form. Each committed edit writes
''' straight into the localizations object, refreshes the updated snapshot, rebuilds the grid rows
''' and recolors them. m_bChanged records whether anything really changed: cancelling with changes
''' asks whether to restore the initial snapshot, and Start reports success only for OK with
''' changes. Window bounds and two column widths persist in the registry, and TotalAgility mode
''' hides the grid.
''' </summary>
Public Class dlgLocalizations

    ''' <summary>
    ''' Read-only snapshot of one language's state at the moment InternalInitTranslation ran, so
    ''' later edits to the localizations object do not alter it.
    ''' </summary>
    Private Class RowEntry

#Region "Private Members"

        Private m_sTranslation As String = ""
        Private m_sLanguageID As String = ""
        Private m_bIsDefault As Boolean = False
        Private m_bIsDefined As Boolean = False

#End Region

#Region "Public Properties"

        Public ReadOnly Property IsDefined() As Boolean
            Get
                Return m_bIsDefined
            End Get
        End Property

        Public ReadOnly Property IsDefault() As Boolean
            Get
                Return m_bIsDefault
            End Get
        End Property

        Public ReadOnly Property LanguageID() As String
            Get
                Return m_sLanguageID
            End Get
        End Property

        Public ReadOnly Property Translation() As String
            Get
                Return m_sTranslation
            End Get
        End Property

#End Region

#Region "Construction/Destruction"

        ''' <summary>New instance.</summary>
        Public Sub New(ByVal bIsDefault As Boolean, ByVal bIsDefined As Boolean, ByVal sLanguageID As String, ByVal sTranslation As String)
            MyBase.New()

            m_bIsDefault = bIsDefault
            m_bIsDefined = bIsDefined
            m_sLanguageID = sLanguageID
            m_sTranslation = sTranslation

        End Sub

#End Region

    End Class

#Region "Private Members"

    ''' <summary>
    ''' True only while InitGUI runs inside Start, so the name box handler ignores text set during
    ''' setup.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Once set to True it is never reset, so a later edit that undoes an earlier one still counts
    ''' as a change.
    ''' </summary>
    Private m_bChanged As Boolean = False
    ''' <summary>
    ''' Taken once in Start; it supplies the first grid rows and is the source
    ''' InternalRestoreLocalizations writes back on cancel.
    ''' </summary>
    Private m_InitialTranslations As New List(Of RowEntry)
    ''' <summary>
    ''' Rebuilt after every committed edit and used to regenerate the grid rows.
    ''' </summary>
    Private m_UpdatedTranslations As New List(Of RowEntry)
    Private m_oLocalizations As Cascade.Project.CscLocalizations
    Private m_oProject As Cascade.Project.CscProject
    ''' <summary>
    ''' Default name at the time Start was called, restored if the user cancels and chooses to
    ''' discard changes.
    ''' </summary>
    Private m_sDefaultName As String
    Private m_sMsgBoxTitle As String
    Private m_sDlgCaption As String
    Private m_sDefaultLabelText As String
    Private _isTotalAgility As Boolean


    ''' <summary>
    ''' These indices must match the order in which InitGUI adds the table columns.
    ''' </summary>
    Private Const nCOLLANGUAGE As Integer = 0 ' Zeigt die Sprache
    Private Const nCOLLANGUAGEID As Integer = 1 ' Zeigt die Sprachkennung
    Private Const nCOLTRANSLATION As Integer = 2 ' Zeigt die Sprachübersetzung
    Private Const LOCALIZATIONSTABLE As String = "Localizations"
    Private Const REGSECTIONSETTINGS As String = "Settings"
    Private Const HELP_CONTEXT_ID As Integer = 42

#End Region

#Region "Construction/Destruction"

    ''' <summary>New instance.</summary>
    Public Sub New(isTotalAgility As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        modColorLabel.RefreshUltraWinGrid(Grid)

        _isTotalAgility = isTotalAgility

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Parameterless form defaults to the non-TotalAgility layout with the grid visible.
    ''' </summary>
    Public Sub New()
        Me.New(False)
    End Sub

    Public Event ShowHelp(ByVal topicId As Integer)

    Public Function Start(ByVal Owner As IWin32Window, ByVal oProject As Cascade.Project.CscProject, ByVal oLocalizations As Cascade.Project.CscLocalizations, ByVal sMsgBoxTitle As String, ByVal sDlgCaption As String, ByVal sDefaultLabelText As String) As Boolean


        m_oLocalizations = oLocalizations
        m_sDefaultName = oLocalizations.Default
        m_oProject = oProject
        m_sMsgBoxTitle = sMsgBoxTitle
        m_sDlgCaption = sDlgCaption
        ' Colons are stripped before formatting, so a label text of "Name:" is inserted into the
        ' group header as "Name".
        m_sDefaultLabelText = String.Format(dlgLocalizations_lng.GroupBox_Header, (Replace(sDefaultLabelText, ":", "")))

        InternalInitTranslation(m_InitialTranslations)
        InternalInitTranslation(m_UpdatedTranslations)
        ' Set after both snapshots are taken and before InitGUI, so filling the name box cannot
        ' trigger a change to the default name.
        m_bDuringLoad = True

        InitGUI()

        m_bDuringLoad = False

        ' A cancelled dialog returns False, and so does an OK close with no real changes.
        Return (ShowDialog(Owner) = System.Windows.Forms.DialogResult.OK) AndAlso m_bChanged

    End Function

    ''' <summary>
    ''' Clears the list and adds one entry per project language in project order, reading the live
    ''' localizations object; with zero languages the list stays empty and the grid gets no rows.
    ''' </summary>
    Private Sub InternalInitTranslation(ByVal Translations As List(Of RowEntry))
        Dim sLang As String

        Translations.Clear()

        For nIndex As Integer = 0 To m_oProject.LanguagesCount - 1

            sLang = m_oProject.GetLanguage(nIndex)
            Dim bIsDefault As Boolean = m_oLocalizations.IsDefault(sLang)
            Dim bIsDefined As Boolean = m_oLocalizations.IsDefined(sLang)
            Dim sTrans As String = m_oLocalizations.GetLocalization(sLang, True)

            Dim oRowEntry As New RowEntry(bIsDefault, bIsDefined, sLang, sTrans)
            Translations.Add(oRowEntry)

        Next nIndex

    End Sub


    Private Sub InitGUI()

        Text = m_sDlgCaption
        txtProjectInternalName.Text = m_oLocalizations.Default
        gbxDefault.Text = m_sDefaultLabelText

        'Make the dialog smaller
        If _isTotalAgility Then
            ' The minimum is lowered before the height so the shrink is not clamped, and pinning
            ' the maximum to the minimum stops the user resizing the form back to show the grid.
            MinimumSize = New Size(MinimumSize.Width, MinimumSize.Height - Grid.Height)
            MaximumSize = MinimumSize
            Height = Height - Grid.Height 'Hide the Grid 
            Grid.Visible = False
            Grid.Enabled = False
        End If

        Dim DS As New DataSet

        ' Columns are added as display name, language ID and translation, matching nCOLLANGUAGE,
        ' nCOLLANGUAGEID and nCOLTRANSLATION.
        DS.Tables.Add(LOCALIZATIONSTABLE)
        With DS.Tables(LOCALIZATIONSTABLE).Columns
            .Add(dlgLocalizations_lng.Language, Type.GetType("System.String"), "")
            .Add(dlgLocalizations_lng.LanguageID, Type.GetType("System.String"), "")
            .Add(dlgLocalizations_lng.Translation, Type.GetType("System.String"), "")
        End With
        Grid.DataSource = DS

        Grid.BeginUpdate()

        For index As Integer = 0 To m_InitialTranslations.Count - 1
            Dim oRowEntry As RowEntry = m_InitialTranslations(index)


            Dim sValues As String() = InitLanguageRow(oRowEntry)
            DS.Tables(LOCALIZATIONSTABLE).Rows.Add(sValues)

        Next index

        Grid.EndUpdate()
        ' Coloring runs after the rows are committed because UpdateColoring walks Grid.Rows rather
        ' than the snapshot.
        Grid.UpdateData()
        UpdateColoring()

    End Sub

    ''' <summary>
    ''' The translation cell is read live from the localizations object rather than from
    ''' oRowEntry.Translation, so the row shows the object's state at call time.
    ''' </summary>
    Private Function InitLanguageRow(ByVal oRowEntry As RowEntry) As String()

        Return New String() {modMain.GetLangDisplayName(oRowEntry.LanguageID), oRowEntry.LanguageID,
            m_oLocalizations.GetLocalization(oRowEntry.LanguageID, True)}
    End Function

    ''' <summary>
    ''' Even default and undefined rows show text from GetLocalization(..., True); clearing that
    ''' cell first means the user types a real translation from an empty cell in black.
    ''' </summary>
    Private Sub Grid_BeforeEnterEditMode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Grid.BeforeEnterEditMode

        If Not Grid.ActiveRow Is Nothing Then
            Dim sLang As String
            Dim bDefined, bIsDefault As Boolean
            sLang = Grid.ActiveRow.Cells(nCOLLANGUAGEID).Text
            bIsDefault = m_oLocalizations.IsDefault(sLang)
            bDefined = m_oLocalizations.IsDefined(sLang)

            ' delete the text for the default localization and for undefined localizations
            If bIsDefault Or Not (bDefined) Then
                Grid.ActiveRow.Cells(nCOLTRANSLATION).Appearance.ForeColor = Color.Black
                Grid.ActiveRow.Cells(nCOLTRANSLATION).Value = ""
            End If
        End If

    End Sub

    Private Sub Grid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Grid.InitializeLayout

        Dim nCol As Integer

        ' column 0: Language
        e.Layout.Bands(0).Columns(nCOLLANGUAGE).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        'Retrieve the width if saved
        nCol = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.ColLang", "-1"))
        If nCol > -1 Then
            e.Layout.Bands(0).Columns(nCOLLANGUAGE).Width = nCol
        End If


        ' column 1: Language-ID
        e.Layout.Bands(0).Columns(nCOLLANGUAGEID).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        'Retrieve the width if saved
        nCol = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.ColLangID", "-1"))
        If nCol > -1 Then
            e.Layout.Bands(0).Columns(nCOLLANGUAGEID).Width = nCol
        End If

        'column 2 ' translation
        e.Layout.Bands(0).Columns(nCOLTRANSLATION).CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit


        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        ' Clicking a header selects rather than sorts, so the row order stays the project's
        ' language order.
        Grid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
    End Sub

    ''' <summary>
    ''' Only the translation column is committed here. The defined state and text are captured
    ''' before writing so the change flag can compare before and after. If the write throws, the
    ''' error is shown and e.Cancel keeps the cell in edit mode.
    ''' </summary>
    Private Sub Grid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles Grid.BeforeExitEditMode

        ' Index 2 is the same column as nCOLTRANSLATION.
        If Grid.ActiveCell.Column.Index = 2 Then
            Dim sLang As String = Grid.ActiveRow.Cells(nCOLLANGUAGEID).Text
            Dim bWasDefined As Boolean = m_oLocalizations.IsDefined(sLang)
            Dim sOldText As String = m_oLocalizations.GetLocalization(sLang, True)

            Try
                ' only add changes to localizations object if edit operation is not cancelled
                If Not e.CancellingEditOperation Then
                    m_oLocalizations.AddLocalization(Grid.ActiveCell.Text, sLang)
                    InternalInitTranslation(m_UpdatedTranslations)
                End If

                ' replace grid row by new one from m_UpdatedTranslations
                Dim DS As DataSet = CType(Grid.DataSource, DataSet)
                ' All rows are rebuilt, even for a cancelled edit, so the grid again mirrors the
                ' localizations object.
                DS.Tables(LOCALIZATIONSTABLE).Rows.Clear()
                For index As Integer = 0 To m_UpdatedTranslations.Count - 1
                    Dim sValues As String() = InitLanguageRow(m_UpdatedTranslations(index))
                    DS.Tables(LOCALIZATIONSTABLE).Rows.Add(sValues)

                Next index

                UpdateColoring()

                If Not m_bChanged Then
                    ' Set m_bChanged if edit operation is not cancelled
                    ' and the localization really differs afterwards
                    m_bChanged = Not e.CancellingEditOperation AndAlso (bWasDefined <> m_oLocalizations.IsDefined(sLang) OrElse sOldText <> m_oLocalizations.GetLocalization(sLang, True))
                End If
            Catch
                MessageBox.Show(Err.Description, m_sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes the Start snapshot back: default and undefined languages get an empty string, and the
    ''' others get their saved translation.
    ''' </summary>
    Private Sub InternalRestoreLocalizations()

        m_oLocalizations.Default = m_sDefaultName

        For index As Integer = 0 To m_InitialTranslations.Count - 1
            Dim oRowEntry As RowEntry = m_InitialTranslations(index)
            If oRowEntry.IsDefault OrElse Not oRowEntry.IsDefined Then
                m_oLocalizations.AddLocalization("", oRowEntry.LanguageID)
            Else
                m_oLocalizations.AddLocalization(oRowEntry.Translation, oRowEntry.LanguageID)
            End If

        Next index
    End Sub

    ''' <summary>
    ''' An empty name is refused and the editor stays open. In TotalAgility mode an unacceptable
    ''' name reverts to the current default. Any accepted different name updates the object,
    ''' rebuilds the rows (some may depend on the default) and marks the dialog changed.
    ''' </summary>
    Private Sub txtProjectInternalName_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.BeforeExitEditModeEventArgs) Handles txtProjectInternalName.BeforeExitEditMode

        ' only update m_oLocalizations.Default and Grid.DataSet if the oLocalizations was not changed during
        ' form opening AND if m_oLocalizations.Default differs from text entered in txtProjectInternalName

        If Not m_bDuringLoad Then
            If txtProjectInternalName.Text = "" Then
                MessageBox.Show(dlgLocalizations_lng.DefaultNameMustNotBeEmpty, m_sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
                Exit Sub
            End If

            If txtProjectInternalName.Text <> m_oLocalizations.Default Then
                If _isTotalAgility Then
                    If Not KtaNameCheck(txtProjectInternalName.Text) Then
                        txtProjectInternalName.Text = m_oLocalizations.Default
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                m_oLocalizations.Default = txtProjectInternalName.Text

                InternalInitTranslation(m_UpdatedTranslations)
                Dim DS As DataSet = CType(Grid.DataSource, DataSet)
                DS.Tables(LOCALIZATIONSTABLE).Rows.Clear()
                For index As Integer = 0 To m_UpdatedTranslations.Count - 1
                    Dim sValues As String() = InitLanguageRow(m_UpdatedTranslations(index))
                    DS.Tables(LOCALIZATIONSTABLE).Rows.Add(sValues)

                Next index

                UpdateColoring()

                m_bChanged = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the error message itself, so callers only need to handle the False result.
    ''' </summary>
    Private Function KtaNameCheck(nameToCheck As String) As Boolean
        If Galtarix.Transformation.Shared.TotalAgility.FieldnameChecker.IsAcceptableName(nameToCheck) Then
            Return True
        Else
            MessageBox.Show(dlgLocalizations_lng.MessageForbiddenCharacters, m_sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Color follows the live object: dark blue for undefined non-default languages, black for
    ''' defined non-default ones, and dark gray for the default language.
    ''' </summary>
    Private Sub UpdateColoring()
        Dim sLang As String
        Dim bDefined, bIsDefault As Boolean

        For i As Integer = 0 To Grid.Rows.Count - 1
            ' Raw mask mode reads the stored language ID without display formatting, so it matches
            ' the ID the localizations object uses.
            sLang = Grid.Rows(i).Cells(nCOLLANGUAGEID).GetText(Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw)
            bIsDefault = m_oLocalizations.IsDefault(sLang)
            bDefined = m_oLocalizations.IsDefined(sLang)
            If Not bIsDefault And Not bDefined Then
                Grid.Rows(i).Cells(nCOLTRANSLATION).Appearance.ForeColor = Color.DarkBlue
            ElseIf Not bIsDefault And bDefined Then
                Grid.Rows(i).Cells(nCOLTRANSLATION).Appearance.ForeColor = Color.Black
            Else
                Grid.Rows(i).Cells(nCOLTRANSLATION).Appearance.ForeColor = Color.DarkGray
            End If
        Next i
    End Sub


    Private Sub txtProjectInternalName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProjectInternalName.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' set focus to "OK" button --> closing dialog
            btnOK.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Closing with Cancel goes through the FormClosing prompt if anything changed.
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Close()
        End If

    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Grid.KeyDown

        ' F2 jumps from anywhere in the active row to its translation cell.
        If e.KeyCode = Keys.F2 Then
            If Not Grid.ActiveRow Is Nothing Then
                Grid.ActiveRow.Cells(nCOLTRANSLATION).Activate()
            End If
        Else
            If e.KeyCode = Keys.Delete Then
                ' Delete is swallowed when no cell is active, so whole rows cannot be removed.
                If Grid.ActiveCell Is Nothing Then
                    e.Handled = True
                End If
            End If
        End If


        If Grid.ActiveCell Is Nothing Then ' we should not close the dialog if the user presses the Enter key to end cell editing 

            If e.KeyCode = Keys.Enter Then
                ' set to OK button --> closing dialog
                DialogResult = System.Windows.Forms.DialogResult.OK
                Close()
            ElseIf e.KeyCode = Keys.Escape Then
                DialogResult = System.Windows.Forms.DialogResult.Cancel
                Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter in the translation cell ends edit mode, which runs Grid_BeforeExitEditMode and commits
    ''' the text.
    ''' </summary>
    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Grid.KeyPress
        If Not Grid.ActiveCell Is Nothing AndAlso Grid.ActiveCell.Column.Index = 2 Then
            If e.KeyChar = ChrW(Keys.Enter) Then
                Grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            End If
        End If
    End Sub

    Private Sub dlgLocalizations_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GetUserSettings()

    End Sub

    ''' <summary>
    ''' Values that are missing ("-1"), zero or negative leave the designer default; position and
    ''' size are each applied only if both of their coordinates are positive.
    ''' </summary>
    Private Sub GetUserSettings()
        Dim npLoc As New Point
        Dim npSize As New Size
        Dim x, y, h, w As Integer
        x = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.XPos", "-1"))
        y = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.YPos", "-1"))
        h = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.Height", "-1"))
        w = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.Width", "-1"))
        If x > 0 And y > 0 Then
            npLoc.X = x
            npLoc.Y = y
            Me.Location = npLoc
        End If
        If h > 0 And w > 0 Then
            npSize.Height = h
            npSize.Width = w
            Me.Size = npSize
        End If
    End Sub

    ''' <summary>
    ''' Any open cell edit is committed first so it counts toward m_bChanged before the cancel
    ''' prompt.
    ''' </summary>
    Private Sub dlgLocalizations_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Not Grid.ActiveCell Is Nothing AndAlso Grid.ActiveCell.IsInEditMode Then
            Grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
        End If

        If (DialogResult = System.Windows.Forms.DialogResult.Cancel) And m_bChanged Then
            Dim DR As System.Windows.Forms.DialogResult
            DR = MessageBox.Show(dlgLocalizations_lng.Cancel, m_sMsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            ' Yes discards changes by restoring the snapshot and keeps the Cancel result; No keeps
            ' the changes by turning the close into OK, so Start returns True; Cancel keeps the
            ' form open.
            If DR = System.Windows.Forms.DialogResult.Yes Then
                InternalRestoreLocalizations()
            ElseIf DR = System.Windows.Forms.DialogResult.No Then
                DialogResult = System.Windows.Forms.DialogResult.OK
            ElseIf DR = System.Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                ' Leaving here also skips saving the window settings, because the form stays open.
                Exit Sub
            End If
        End If
        ' Bounds and column widths are saved on every close that goes ahead, whatever the result.
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.XPos", CStr(Me.Location.X))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.YPos", CStr(Me.Location.Y))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.Height", CStr(Me.Size.Height))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.Width", CStr(Me.Size.Width))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.ColLang", CStr(Me.Grid.DisplayLayout.Bands(0).Columns(nCOLLANGUAGE).Width))
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0" & "\\" & REGSECTIONSETTINGS, "LocalizationDlg.ColLangID", CStr(Me.Grid.DisplayLayout.Bands(0).Columns(nCOLLANGUAGEID).Width))
    End Sub

    ''' <summary>
    ''' The same grid refresh as in the constructor runs again when system colors change.
    ''' </summary>
    Private Sub dlgLocalizations_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SystemColorsChanged
        modColorLabel.RefreshUltraWinGrid(Grid)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()

        'Check if the event has been defined
        RaiseEvent ShowHelp(HELP_CONTEXT_ID)

    End Sub

    Private Sub dlgLocalizations_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If

    End Sub

#End Region

End Class
