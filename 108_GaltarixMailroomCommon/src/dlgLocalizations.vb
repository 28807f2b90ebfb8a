' A modal dialog that edits one CscLocalizations object in place: a text box for its default name
' and a grid with one row for each project language and its translation. Start takes two snapshots
' of the localizations into RowEntry lists, fills the grid and shows the form, then returns True
' only when the dialog ends with OK after a real change. Each committed grid edit or default-name
' change is written straight into the localizations; the updated list is then re-read, every grid
' row is rebuilt and the rows are recoloured. Cancelling after changes can put back the Start
' snapshot through InternalRestoreLocalizations. The window's position, size and first two column
' widths are kept in the registry between sessions.
Imports System.Collections.Generic
Imports Galtarix.Cascade.Project
Imports Galtarix.Transformation.Shared
Imports Galtarix.Transformation.Shared.TotalAgility
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Galtarix.Shared
Imports Registry = Galtarix.Transformation.Shared.Registry

''' <summary>Edit localizations of project elements.</summary>
Public Class dlgLocalizations

    ''' <summary>
    ''' Fixed copy of one language's state at the moment InternalInitTranslation ran: whether it was
    ''' the default, whether it was defined, and the text GetLocalization returned for it then.
    ''' </summary>
    Private Class RowEntry
        Private m_sTranslation As String = ""
        Private m_sLanguageID As String = ""
        Private m_bIsDefault As Boolean = False
        Private m_bIsDefined As Boolean = False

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

        Public Sub New(ByVal bIsDefault As Boolean, ByVal bIsDefined As Boolean, ByVal sLanguageID As String, ByVal sTranslation As String)
            m_bIsDefault = bIsDefault
            m_bIsDefined = bIsDefined
            m_sLanguageID = sLanguageID
            m_sTranslation = sTranslation
        End Sub
    End Class

    ''' <summary>
    ''' Column positions in the order InitGUI adds the columns and InitLanguageRow fills the array;
    ''' several handlers use the literals 1 and 2 for the same ID and translation columns.
    ''' </summary>
    Private Const nCOLLANGUAGE As Integer = 0
    Private Const nCOLLANGUAGEID As Integer = 1
    Private Const nCOLTRANSLATION As Integer = 2
    Private Const LOCALIZATIONSTABLE As String = "Localizations"
    Private Const REGSECTIONSETTINGS As String = "Settings"
    ''' <summary>
    ''' Help context number passed to modHelp.ShowWebHelp.
    ''' </summary>
    Private Const CONTEXTID As Integer = 42

    ''' <summary>
    ''' True only while InitGUI runs inside Start, so the default-name exit handler ignores events
    ''' raised while the form is being filled.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Read by Start for its return value and by FormClosing to decide whether to ask before
    ''' cancelling.
    ''' </summary>
    Private m_bChanged As Boolean = False
    ''' <summary>
    ''' Taken once in Start and never refreshed, so it always holds the state to restore on cancel;
    ''' m_UpdatedTranslations is re-read after every accepted edit and used to rebuild the rows.
    ''' </summary>
    Private m_InitialTranslations As List(Of RowEntry) = New List(Of RowEntry)
    Private m_UpdatedTranslations As List(Of RowEntry) = New List(Of RowEntry)
    Private m_oLocalizations As CscLocalizations
    Private m_oProject As CscProject
    ''' <summary>
    ''' Default name as it was at Start, written back by InternalRestoreLocalizations.
    ''' </summary>
    Private m_sDefaultName As String
    Private m_sMsgBoxTitle As String
    Private m_sDlgCaption As String
    Private m_sDefaultLabelText As String
    ''' <summary>
    ''' When set, the grid is hidden and a new default name must also pass KtaNameCheck.
    ''' </summary>
    Private _isBarracuda As Boolean

#Region "Public methods and properties"

    Public Sub New(ByVal isBarracuda As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        'colorize
        Colorize.RefreshUltraWinGrid(Me.Grid)
        _isBarracuda = isBarracuda
    End Sub

    Public Sub New()
        Me.New(False)
    End Sub

    ''' <summary>
    ''' Must be called instead of ShowDialog because InitGUI and the handlers rely on the fields set
    ''' here. The result can be True even after the user pressed Cancel: answering No in the closing
    ''' prompt turns the dialog result into OK while keeping the edits.
    ''' </summary>
    Public Function Start(ByVal Owner As IWin32Window, ByVal oProject As CscProject, ByVal oLocalizations As CscLocalizations, ByVal sMsgBoxTitle As String, ByVal sDlgCaption As String, ByVal sDefaultLabelText As String) As Boolean
        Dim DlgResult As DialogResult

        m_oLocalizations = oLocalizations
        m_sDefaultName = m_oLocalizations.Default
        m_oProject = oProject
        m_sMsgBoxTitle = sMsgBoxTitle
        m_sDlgCaption = sDlgCaption
        ' Colons are stripped before the label text goes into the header format, so "Name:" is
        ' inserted as "Name".
        m_sDefaultLabelText = String.Format(dlgLocalizationsResources.dlgLocalizations_lng.GroupBox_Header, Replace(sDefaultLabelText, ":", ""))

        ' Both lists start from the same current state, and this has to happen before InitGUI,
        ' which fills the grid from m_InitialTranslations.
        InternalInitTranslation(m_InitialTranslations)
        InternalInitTranslation(m_UpdatedTranslations)

        m_bDuringLoad = True
        InitGUI()
        m_bDuringLoad = False

        DlgResult = Me.ShowDialog(Owner)
        If DlgResult = System.Windows.Forms.DialogResult.OK AndAlso m_bChanged Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Clears the list and adds one entry for each project language, in the project's language
    ''' order; with no languages the list, and so the grid, stays empty.
    ''' </summary>
    Private Sub InternalInitTranslation(ByVal Translations As List(Of RowEntry))
        Translations.Clear()
        For j As Integer = 0 To m_oProject.LanguagesCount - 1
            Dim SelLang As String = m_oProject.GetLanguage(j)
            Dim bIsDefault As Boolean = m_oLocalizations.IsDefault(SelLang)
            Dim bIsDefined As Boolean = m_oLocalizations.IsDefined(SelLang)
            Dim sTranslation As String = m_oLocalizations.GetLocalization(SelLang, True)
            Dim RowEntryData As New RowEntry(bIsDefault, bIsDefined, SelLang, sTranslation)
            Translations.Add(RowEntryData)
        Next
    End Sub

    Private Sub InitGUI()
        Me.Text = m_sDlgCaption
        Me.txtProjectInternalName.Text = m_oLocalizations.Default
        Me.gbxDefault.Text = m_sDefaultLabelText

        ' With the grid hidden, the form loses the grid's height and gets equal minimum and
        ' maximum sizes, so it cannot be resized; for example, a minimum height of 300 and a grid
        ' 200 high give a fixed height of 100.
        If _isBarracuda Then
            MinimumSize = New Size(MinimumSize.Width, (MinimumSize.Height - Me.Grid.Height))
            MaximumSize = MinimumSize
            Me.Height = Me.Height - Grid.Height
            Grid.Visible = False
            Grid.Enabled = False
        End If

        ' Define columns of data set
        Dim oDS As New DataSet()
        oDS.Tables.Add(LOCALIZATIONSTABLE)
        Dim oColumns As DataColumnCollection = oDS.Tables(LOCALIZATIONSTABLE).Columns
        oColumns.Add(dlgLocalizationsResources.dlgLocalizations_lng.Language, Type.GetType("System.String"), "")
        oColumns.Add(dlgLocalizationsResources.dlgLocalizations_lng.LanguageID, Type.GetType("System.String"), "")
        oColumns.Add(dlgLocalizationsResources.dlgLocalizations_lng.Translation, Type.GetType("System.String"), "")

        ' The data source is bound before rows are added, so the grid shows rows that are added to
        ' the table later; BeginUpdate and EndUpdate only hold back repainting while this happens.
        Grid.DataSource = oDS

        ' Fill grid
        Me.Grid.BeginUpdate()
        For i As Integer = 0 To m_InitialTranslations.Count - 1
            Dim RowEntryData As RowEntry = m_InitialTranslations(i)
            Dim NewRow() As String = InitLanguageRow(RowEntryData)
            oDS.Tables(LOCALIZATIONSTABLE).Rows.Add(NewRow)
        Next

        Me.Grid.EndUpdate()
        Grid.UpdateData()
        UpdateColoring()
    End Sub


    ''' <summary>
    ''' The translation is read live from m_oLocalizations rather than taken from the entry's
    ''' Translation, so a row always shows the current text even when its entry is older.
    ''' </summary>
    Private Function InitLanguageRow(ByVal oRowEntry As RowEntry) As String()
        Dim NewRow(2) As String
        NewRow(nCOLLANGUAGE) = modMain.GetLangDisplayName(oRowEntry.LanguageID)
        NewRow(nCOLLANGUAGEID) = oRowEntry.LanguageID
        NewRow(nCOLTRANSLATION) = m_oLocalizations.GetLocalization(oRowEntry.LanguageID, True)
        Return NewRow
    End Function
    
    ''' <summary>
    ''' For the default language, or a language that is not defined, the translation cell is emptied
    ''' and turned black before editing starts, so the user types into a blank cell instead of the
    ''' text that is shown for it.
    ''' </summary>
    Private Sub Grid_BeforeEnterEditMode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Grid.BeforeEnterEditMode
        Dim bIsDefault As Boolean
        Dim bIsDefined As Boolean

        If Me.Grid.ActiveRow Is Nothing Then Exit Sub

        Dim sLanguageID As String = Me.Grid.ActiveRow.Cells(1).Text
        bIsDefault = m_oLocalizations.IsDefault(sLanguageID)
        bIsDefined = m_oLocalizations.IsDefined(sLanguageID)

        If bIsDefault Or Not bIsDefined Then
            Me.Grid.ActiveRow.Cells(2).Appearance.ForeColor = System.Drawing.Color.Black
            Me.Grid.ActiveRow.Cells(2).Value = ""
        End If
    End Sub

    ''' <summary>
    ''' The language and ID columns are read-only. Their widths come from the registry, where the
    ''' "-1" fallback means none was saved; any stored value from 0 up is applied.
    ''' </summary>
    Private Sub Grid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Grid.InitializeLayout
        e.Layout.Bands(0).Columns(0).CellActivation = Activation.Disabled
        Dim lWidth As Integer = CInt(Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.ColLang", "-1"))
        If lWidth > -1 Then e.Layout.Bands(0).Columns(0).Width = lWidth
        e.Layout.Bands(0).Columns(1).CellActivation = Activation.Disabled
        lWidth = CInt(Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.ColLangID", "-1"))
        If lWidth > -1 Then e.Layout.Bands(0).Columns(1).Width = lWidth

        e.Layout.Bands(0).Columns(2).CellActivation = Activation.AllowEdit

        ' Resize columns to fill available space
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.Grid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.[Select] ' needed to disable sorting
    End Sub

    ''' <summary>
    ''' Commits a translation edit. The old defined state and text are read first so the change
    ''' check further down can compare against them. A cancelled edit writes nothing, but the rows
    ''' are still rebuilt from the model, which puts back the displayed text. If writing fails, the
    ''' error is shown and leaving edit mode is cancelled, so the cell stays open.
    ''' </summary>
    Private Sub Grid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles Grid.BeforeExitEditMode
        If Grid.ActiveCell.Column.Index = nCOLTRANSLATION Then
            Dim sLanguageID As String = Me.Grid.ActiveRow.Cells(1).Text
            Dim bWasDefined As Boolean = m_oLocalizations.IsDefined(sLanguageID)
            Dim sOldText As String = m_oLocalizations.GetLocalization(sLanguageID, True)
            Try
                If Not e.CancellingEditOperation Then
                    m_oLocalizations.AddLocalization(Grid.ActiveCell.Text, sLanguageID)
                    InternalInitTranslation(m_UpdatedTranslations)
                End If
                ' Every row is rebuilt, not just the edited one, and UpdateColoring is run again
                ' afterwards.
                Dim oDS As DataSet = Grid.DataSource

                oDS.Tables(LOCALIZATIONSTABLE).Rows.Clear()
                For i As Integer = 0 To m_UpdatedTranslations.Count - 1
                    Dim RowEntryData As RowEntry = m_UpdatedTranslations(i)
                    Dim NewRow() As String = InitLanguageRow(RowEntryData)
                    oDS.Tables(LOCALIZATIONSTABLE).Rows.Add(NewRow)
                Next

                UpdateColoring()
                ' Once set, the flag stays True; cancelled edits and edits that leave the localization
                ' as it was never set it.
                If Not m_bChanged Then m_bChanged = Not e.CancellingEditOperation AndAlso (bWasDefined <> m_oLocalizations.IsDefined(sLanguageID) OrElse sOldText <> m_oLocalizations.GetLocalization(sLanguageID, True))

            Catch
                ' Err.Description holds the message of the exception caught here.
                MessageBox.Show(Err.Description, m_sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the Start snapshot back: first the default name, then each language. Entries that
    ''' were the default or undefined at Start are written as an empty string, and all other entries
    ''' get their saved translation.
    ''' </summary>
    Private Sub InternalRestoreLocalizations()
        m_oLocalizations.Default = m_sDefaultName
        For j As Integer = 0 To m_InitialTranslations.Count - 1
            Dim RowEntry As RowEntry = m_InitialTranslations(j)
            If RowEntry.IsDefault OrElse Not RowEntry.IsDefined Then
                m_oLocalizations.AddLocalization("", RowEntry.LanguageID)
            Else
                m_oLocalizations.AddLocalization(RowEntry.Translation, RowEntry.LanguageID)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs when the default-name box is left. Input made during load is ignored, an empty name is
    ''' refused, and a name that equals the current default changes nothing. For Barracuda, a name
    ''' that fails the check is reverted and the box stays open. Any other new name becomes the
    ''' default, the rows are rebuilt and m_bChanged is set, even if the name is later typed back.
    ''' </summary>
    Private Sub txtProjectInternalName_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.BeforeExitEditModeEventArgs) Handles txtProjectInternalName.BeforeExitEditMode
        If m_bDuringLoad Then Exit Sub
        If txtProjectInternalName.Text = "" Then
            MessageBox.Show(dlgLocalizationsResources.dlgLocalizations_lng.DefaultNameMustNotBeEmpty, m_sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        ElseIf txtProjectInternalName.Text <> m_oLocalizations.Default Then
            If _isBarracuda AndAlso Not KtaNameCheck(txtProjectInternalName.Text) Then
                txtProjectInternalName.Text = m_oLocalizations.Default
                e.Cancel = True
                Exit Sub
            End If

            m_oLocalizations.Default = txtProjectInternalName.Text
            InternalInitTranslation(m_UpdatedTranslations)
            Dim oDS As DataSet = Grid.DataSource
            oDS.Tables(LOCALIZATIONSTABLE).Rows.Clear()
            For i As Integer = 0 To m_UpdatedTranslations.Count - 1
                Dim RowEntryData As RowEntry = m_UpdatedTranslations(i)
                Dim NewRow() As String = InitLanguageRow(RowEntryData)
                oDS.Tables(LOCALIZATIONSTABLE).Rows.Add(NewRow)
            Next
            UpdateColoring()
            m_bChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The error message is shown here on failure, so callers only have to revert and cancel.
    ''' </summary>
    Private Function KtaNameCheck(ByVal nameToCheck As String) As Boolean
        If FieldnameChecker.IsAcceptableName(nameToCheck) Then
            Return True
        End If

        MessageBox.Show(dlgLocalizationsResources.dlgLocalizations_lng.MessageForbiddenCharacters, m_sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    ''' <summary>
    ''' Colours each translation cell by its live state: dark blue for a language that is neither
    ''' default nor defined, black for one that is defined and not the default, and dark grey for
    ''' the default whether it is defined or not. It is called after every rebuild of the rows.
    ''' </summary>
    Private Sub UpdateColoring()
        'this routine works with the UltraGrid display only
        For i As Integer = 0 To Me.Grid.Rows.Count - 1
            ' The language ID is read from the ID column in raw mode, the same value that
            ' InitLanguageRow puts there.
            Dim sLanguageID As String = Me.Grid.Rows(i).Cells(1).GetText(Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw)
            Dim bIsDefault As Boolean = m_oLocalizations.IsDefault(sLanguageID)
            Dim bIsDefined As Boolean = m_oLocalizations.IsDefined(sLanguageID)
            If Not bIsDefault And Not bIsDefined Then
                Me.Grid.Rows(i).Cells(2).Appearance.ForeColor = System.Drawing.Color.DarkBlue
            ElseIf (Not bIsDefault And bIsDefined) Then
                Me.Grid.Rows(i).Cells(2).Appearance.ForeColor = System.Drawing.Color.Black
            Else
                Me.Grid.Rows(i).Cells(2).Appearance.ForeColor = System.Drawing.Color.DarkGray
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enter moves focus to the OK button instead of closing, so the box's exit-edit check still
    ''' runs. Escape closes as Cancel, which goes through the prompt in FormClosing.
    ''' </summary>
    Private Sub txtProjectInternalName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProjectInternalName.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            btnOK.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Escape Then
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' F2 opens the translation cell of the active row, and Delete is swallowed when no cell is
    ''' active. Only when no cell is active do Enter and Escape close the dialog as OK or Cancel;
    ''' otherwise the keys go to the cell.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then
            If Not Me.Grid.ActiveRow Is Nothing Then Me.Grid.ActiveRow.Cells(2).Activate()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Delete Then
            If Me.Grid.ActiveCell Is Nothing Then e.Handled = True
        End If

        If Me.Grid.ActiveCell Is Nothing Then
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Escape Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        End If

    End Sub

    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        If Not Me.Grid.ActiveCell Is Nothing Then
            If Me.Grid.ActiveCell.Column.Index = nCOLTRANSLATION Then
                ' Chr(13) is the Enter character; exiting edit mode here raises
                ' Grid_BeforeExitEditMode, which commits the text.
                If e.KeyChar = Chr(13) Then
                    Grid.PerformAction(UltraGridAction.ExitEditMode, False, False)
                End If
            End If
        End If
    End Sub

    Private Sub dlgLocalizations_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetUserSettings()
    End Sub

    ''' <summary>
    ''' The registry fallback "-1" means no value was saved. Position and size are each applied only
    ''' when both of their numbers are above 0, so a position saved with a coordinate of exactly 0
    ''' is not restored.
    ''' </summary>
    Private Sub GetUserSettings()
        Dim iYPos As Integer
        Dim iXPos As Integer
        Dim iHeight As Integer
        Dim iWidth As Integer
        Dim oP As New System.Drawing.Point
        Dim oS As New System.Drawing.Size()

        iXPos = CInt(Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.XPos", "-1"))
        iYPos = CInt(Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.YPos", "-1"))
        iHeight = CInt(Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.Height", "-1"))
        iWidth = CInt(Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.Width", "-1"))
        If iXPos > 0 And iYPos > 0 Then
            oP.X = iXPos
            oP.Y = iYPos
            Me.Location = oP
        End If
        If iHeight > 0 And iWidth > 0 Then
            oS.Height = iHeight
            oS.Width = iWidth
            Me.Size = oS
        End If
    End Sub

    ''' <summary>
    ''' Any open cell edit is committed first, so that its change is counted in m_bChanged before
    ''' the cancel check. On Cancel with changes, Yes restores the snapshot and closes as Cancel, No
    ''' keeps the edits and closes as OK, and Cancel keeps the form open without saving the layout.
    ''' </summary>
    Private Sub dlgLocalizations_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not Grid.ActiveCell Is Nothing Then
            If Grid.ActiveCell.IsInEditMode Then
                Grid.PerformAction(UltraGridAction.ExitEditMode, False, False)
            End If
        End If

        Select Case Me.DialogResult
            Case System.Windows.Forms.DialogResult.Cancel
                If m_bChanged Then
                    Dim Result As DialogResult = MessageBox.Show(dlgLocalizationsResources.dlgLocalizations_lng.Cancel, m_sMsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    If Result = System.Windows.Forms.DialogResult.Yes Then
                        InternalRestoreLocalizations()
                    ElseIf Result = System.Windows.Forms.DialogResult.No Then
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    ElseIf Result = System.Windows.Forms.DialogResult.Cancel Then
                        e.Cancel = True
                        Return
                    End If
                End If
        End Select
        Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.XPos", Me.Location.X)
        Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.YPos", Me.Location.Y)
        Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.Height", Me.Size.Height)
        Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.Width", Me.Size.Width)
        ' Only the first two column widths are saved, because the translation column is stretched
        ' to fill the remaining space by ExtendLastColumn.
        Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.ColLang", Me.Grid.DisplayLayout.Bands(0).Columns(0).Width)
        Registry.RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0\\Settings", "LocalizationDlg.ColLangID", Me.Grid.DisplayLayout.Bands(0).Columns(1).Width)
    End Sub

    Private Sub dlgLocalizations_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
        Colorize.RefreshUltraWinGrid(Grid)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Reached from both the Help button and the F1 key.
    ''' </summary>
    Private Sub InternalShowHelp()
        modHelp.ShowWebHelp(CONTEXTID, "ProjectBuilder", Galtarix.Shared.modMain.RegHelpKey, Galtarix.Shared.modMain.RegHelpValueName, Galtarix.Shared.modMain.AppTitle)
    End Sub

    Private Sub dlgLocalizations_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

#End Region

End Class
