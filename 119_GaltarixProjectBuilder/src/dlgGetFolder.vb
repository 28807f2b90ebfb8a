' Shows a modal dialog that lets the user pick a folder and a document file type, and returns the
' choice as a clsTestFolder, or Nothing on cancel. Callers set Mode and call SetPositionStartup,
' then call GetFolder. GetFolder fills the folder combo from recent folders, trims the file-type
' options to suit the mode, places the dialog against the parent form, shows it and builds the
' result from the controls. The change handlers keep the three source-type checkboxes and the OK
' button in step through OnSourceFileCheckedChanged. The Help button and F1 both pick a help
' context id from the mode.
Option Explicit On 

Imports Galtarix.ProjectExtension.modMain
Imports Galtarix.Mailroom.Common.modMain
Imports Galtarix.OEM
Imports Galtarix.Shared.modHelp
Imports Galtarix.Shared.modTooltip

Public Class dlgGetFolder
    ''' <summary>
    ''' Supplies the localized tooltip titles and messages that dlgGetFolder_Load attaches to the
    ''' controls.
    ''' </summary>
    Private m_oResMgr As New Resources.ResourceManager("Galtarix.ProjectBuilder.dlgGetFolder_lng", GetType(dlgGetFolder).Module.Assembly)
    Private m_InitFolder As String
    ''' <summary>
    ''' m_Left and m_Top hold the requested screen position; GetFolder applies them, shifting the
    ''' dialog when it would pass the parent form's right or bottom edge.
    ''' </summary>
    Private m_Left As Integer
    Private m_Top As Integer
    Private m_Mode As eMode = eMode.modeTestDir
    ''' <summary>
    ''' Help context ids, one per mode, chosen in InternalShowHelp.
    ''' </summary>
    Private nCONTEXTID_TestDir As Integer = 14
    Private nCONTEXTID_MatrixWithXDoc As Integer = 95
    Private nCONTEXTID_MatrixWithoutXDoc As Integer = 96
    Friend Enum eMode
        modeTestDir
        modeMatrixWithXDoc
        modeMatrixWithoutXDoc
    End Enum

    ''' <summary>
    ''' Must be called before GetFolder; otherwise the dialog is placed from 0,0.
    ''' </summary>
    Public Sub SetPositionStartup(ByVal nLeft As Integer, ByVal nTop As Integer)
        m_Left = nLeft
        m_Top = nTop
    End Sub

    ''' <summary>
    ''' Must be set before GetFolder, because the mode is read there once to decide which options
    ''' and controls remain.
    ''' </summary>
    Friend WriteOnly Property Mode() As eMode
        Set(ByVal Value As eMode)
            m_Mode = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns a new clsTestFolder built from the controls after the user confirms, or Nothing on
    ''' Cancel; pRecentFolders is only read here.
    ''' </summary>
    Friend Function GetFolder(ByVal sTitle As String, ByRef pRecentFolders() As clsTestFolder, _
                             ByVal pParentForm As Windows.Forms.Form, _
                             ByVal bUseFoldering As Boolean) As clsTestFolder
        Dim dlg As clsTestFolder
        Dim ret As clsTestFolder
        Dim idx As Integer
        Dim dlgResult As Windows.Forms.DialogResult

        Me.Text = sTitle

        ' Only non-empty paths that exist on disk and are not already in the combo are added, so
        ' duplicate recent entries appear once.
        If Not (pRecentFolders Is Nothing) Then
            For idx = LBound(pRecentFolders) To UBound(pRecentFolders)
                dlg = pRecentFolders(idx)
                If Not dlg Is Nothing Then
                    If Len(dlg.Path) > 0 Then
                        If System.IO.Directory.Exists(dlg.Path) Then
                            If Not PathExists(dlg.Path, 0) Then
                                cboFolder.Items.Add(dlg.Path)
                            End If
                        End If
                    End If
                End If
            Next
        End If

        ' Tags each of the seven options with its file type so GetIndexOf can find an option by
        ' type after removals have shifted positions.
        optFileExt.Items(0).DataValue = clsTestFolder.eFileType.ftAuto
        optFileExt.Items(1).DataValue = clsTestFolder.eFileType.ftXFD
        optFileExt.Items(2).DataValue = clsTestFolder.eFileType.ftXDC
        optFileExt.Items(3).DataValue = clsTestFolder.eFileType.ftTIF
        optFileExt.Items(4).DataValue = clsTestFolder.eFileType.ftTXT
        optFileExt.Items(5).DataValue = clsTestFolder.eFileType.ftPDF
        optFileExt.Items(6).DataValue = clsTestFolder.eFileType.ftSource

        Select Case m_Mode
            Case eMode.modeTestDir
                chkReadRecursiveAsFolders.Visible = bUseFoldering
                ' The index is looked up again before each removal because each RemoveAt shifts
                ' the later items: after ftTIF at 3 goes, ftTXT has moved from 4 to 3. This mode
                ' leaves ftAuto, ftXFD, ftXDC and ftSource.
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftTIF))
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftTXT))
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftPDF))
                Me.Height = 320

            Case eMode.modeMatrixWithoutXDoc
                chkReadRecursiveAsFolders.Visible = False
                chkReadRecursive.Enabled = False
                ' Only ftTIF remains in this mode, so the source-type checkboxes are hidden as
                ' well.
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftAuto))
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftXFD))
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftXDC))
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftPDF))
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftSource))
                chkImageFiles.Visible = False
                chkTextFiles.Visible = False
                chkPdfFiles.Visible = False
                chkReadRecursiveAsFolders.Visible = False
                chkReadRecursive.Enabled = False
                UltraGroupBox1.Visible = False
                ' Widens the group box over the space freed by the hidden group box.
                GroupBox.Width = UltraGroupBox1.Right - GroupBox.Left
                Me.Height = 240

            Case eMode.modeMatrixWithXDoc
                chkReadRecursiveAsFolders.Visible = False
                chkReadRecursive.Enabled = False
                ' Only ftXDC remains in this mode.
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftAuto))
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftXFD))
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftSource))
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftPDF))
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftTXT))
                optFileExt.Items.RemoveAt(GetIndexOf(clsTestFolder.eFileType.ftTIF))
                chkImageFiles.Visible = False
                chkTextFiles.Visible = False
                chkPdfFiles.Visible = False
                chkReadRecursiveAsFolders.Visible = False
                chkReadRecursive.Enabled = False
                UltraGroupBox1.Visible = False
                GroupBox.Width = UltraGroupBox1.Right - GroupBox.Left
                Me.Height = 260
        End Select

        ' Preselects the first listed folder and the first remaining file type.
        cboFolder.SelectedIndex = 0
        optFileExt.CheckedIndex = 0

        ' If the dialog would reach below the parent's bottom edge, its bottom is aligned with
        ' that edge. Example: parent Top 100 and Height 500 give a bottom of 600; m_Top 400 with
        ' Height 320 reaches 720, so Top becomes 280. A negative result falls back to m_Top.
        If m_Top + Me.Height > pParentForm.Top + pParentForm.Height Then
            Me.Top = pParentForm.Top + pParentForm.Height - Me.Height
            If Me.Top < 0 Then Me.Top = m_Top
        Else
            Me.Top = m_Top
        End If

        If m_Left + Me.Width > pParentForm.Left + pParentForm.Width Then
            Me.Left = pParentForm.Left + pParentForm.Width - Me.Width
            If Me.Left < 0 Then Me.Left = m_Left
        Else
            Me.Left = m_Left
        End If

        dlgResult = Me.ShowDialog(pParentForm)

        If dlgResult = Windows.Forms.DialogResult.Cancel Then
            Return Nothing
        Else
            ' Reading subfolders as folders applies only to recursive reading, so it is cleared
            ' when recursion is off.
            If chkReadRecursive.Checked = False Then chkReadRecursiveAsFolders.Checked = False
            ret = New clsTestFolder(chkReadRecursive.Checked, chkReadRecursiveAsFolders.Checked)
            ret.Path = cboFolder.Text
            ' Drops a trailing backslash except on drive roots: "C:\Data\" becomes "C:\Data",
            ' while "C:\" is kept.
            If ret.Path.EndsWith("\") AndAlso Not ret.Path.EndsWith(":\") Then ret.Path = ret.Path.Substring(0, ret.Path.Length - 1)
            ret.DocType = CType(optFileExt.CheckedItem.DataValue, clsTestFolder.eFileType)
            ' ftSource is replaced by an Or of the ticked types; images plus PDF gives ftTIF Or
            ' ftPDF.
            If ret.DocType = clsTestFolder.eFileType.ftSource Then
                ret.DocType = clsTestFolder.eFileType.ftNone
                If chkImageFiles.Checked Then ret.DocType = ret.DocType Or clsTestFolder.eFileType.ftTIF
                If chkTextFiles.Checked Then ret.DocType = ret.DocType Or clsTestFolder.eFileType.ftTXT
                If chkPdfFiles.Checked Then ret.DocType = ret.DocType Or clsTestFolder.eFileType.ftPDF
            End If
            Return ret
        End If
    End Function
    ''' <summary>
    ''' Returns the position of the option tagged with ft, or -1 when that option was removed for
    ''' the current mode.
    ''' </summary>
    Private Function GetIndexOf(ByVal ft As clsTestFolder.eFileType) As Integer
        Dim idx As Integer

        For idx = 0 To optFileExt.Items.Count - 1
            If CInt(optFileExt.Items(idx).DataValue) = CInt(ft) Then
                Return idx
            End If
        Next
        Return -1
    End Function
    'Return true wenn Path in cboFolder bereits vorhanden, ansonsten false
    'und den Index in nIdx, sonst -1
    Private Function PathExists(ByVal p As String, ByRef nIdx As Integer) As Boolean
        Dim i As Integer
        For i = 0 To cboFolder.Items.Count - 1
            ' Compares display text exactly and case-sensitively, so "C:\Data" and "c:\data" count
            ' as different entries.
            If cboFolder.Items(i).DisplayText = p Then
                nIdx = i
                Return True
            End If
        Next
        nIdx = -1
        Return False

    End Function

    ''' <summary>
    ''' Opens the folder browser at the typed folder when it exists. On OK it selects a matching
    ''' combo entry, or appends the chosen path and selects it.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim bAlreadyExists As Boolean
        Dim sldx As Integer
        bAlreadyExists = False
        With Me.FolderBrowserDialog
            .ShowNewFolderButton = False
            If System.IO.Directory.Exists(cboFolder.Text) Then
                .SelectedPath = cboFolder.Text
            Else
                .SelectedPath = ""
            End If
            .Description = Me.Text
            If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            If PathExists(.SelectedPath, sldx) Then
                cboFolder.SelectedIndex = sldx
                bAlreadyExists = True
            End If

            If Not bAlreadyExists Then
                cboFolder.Items.Add(.SelectedPath)
                cboFolder.SelectedIndex = cboFolder.Items.Count - 1
            End If
        End With
    End Sub

    Private Sub optFileExt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFileExt.DoubleClick
        ' Double-clicking a file type acts as OK, but only while OK is enabled, so the checkbox
        ' rule in OnSourceFileCheckedChanged still holds.
        If Not btnOK.Enabled Then Exit Sub
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Chooses the context id from the mode, with test-dir as the fallback, and opens web help
    ''' using the registry path for the OEM section.
    ''' </summary>
    Private Sub InternalShowHelp()
        Dim nContextID As Integer
        If m_Mode = eMode.modeMatrixWithXDoc Then
            nContextID = nCONTEXTID_MatrixWithXDoc
        ElseIf m_Mode = eMode.modeMatrixWithoutXDoc Then
            nContextID = nCONTEXTID_MatrixWithoutXDoc
        Else
            nContextID = nCONTEXTID_TestDir
        End If
        ShowWebHelp(nContextID, "ProjectBuilder", GetWebHelpRegistryPath(m_IOEM.RegSection), _
                    "HelpRootPath", oIApplication.MsgBoxTitle)
    End Sub

    Private Sub dlgGetFolder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 takes the same help path as the Help button.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub dlgGetFolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetTooltip(UltraToolTipManager1, cboFolder, m_oResMgr.GetString("TOOLTIP_Title_Dir"), _
                   m_oResMgr.GetString("TOOLTIP_Message_Dir"), _
                   Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, optFileExt, m_oResMgr.GetString("TOOLTIP_Title_Extension"), _
                   m_oResMgr.GetString("TOOLTIP_Message_Extension"), _
                   Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, chkReadRecursive, m_oResMgr.GetString("TOOLTIP_Title_Recursive"), _
                   m_oResMgr.GetString("TOOLTIP_Message_Recursive"), _
                   Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, chkReadRecursiveAsFolders, m_oResMgr.GetString("TOOLTIP_Title_SubDirs"), _
                   m_oResMgr.GetString("TOOLTIP_Message_SubDirs"), _
                   Infragistics.Win.ToolTipImage.Info)
        ' Runs once at load so the checkboxes and OK match the initially checked option.
        OnSourceFileCheckedChanged()
    End Sub

    Private Sub chkReadRecursive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReadRecursive.CheckedChanged
        ' The subfolder option is usable only while recursive reading is on.
        chkReadRecursiveAsFolders.Enabled = chkReadRecursive.Checked
    End Sub

    Private Sub optFileExt_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFileExt.ValueChanged
        Dim bSourceFileIsChecked As Boolean = (optFileExt.CheckedIndex = GetIndexOf(clsTestFolder.eFileType.ftSource))

        ' Ticks image files when no source type is ticked, so choosing ftSource does not at once
        ' disable OK. Setting the checkbox also fires its CheckedChanged handler, which runs the
        ' same refresh.
        If Not chkImageFiles.Checked And _
            Not chkTextFiles.Checked And _
            Not chkPdfFiles.Checked Then chkImageFiles.Checked = True

        OnSourceFileCheckedChanged()

    End Sub

    ''' <summary>
    ''' Each of the three source-type checkboxes re-evaluates the OK button when toggled.
    ''' </summary>
    Private Sub chkImageFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImageFiles.CheckedChanged
        OnSourceFileCheckedChanged()
    End Sub

    Private Sub chkTextFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTextFiles.CheckedChanged
        OnSourceFileCheckedChanged()
    End Sub

    Private Sub chkPdfFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPdfFiles.CheckedChanged
        OnSourceFileCheckedChanged()
    End Sub

    ''' <summary>
    ''' Enables the three checkboxes only while the ftSource option is checked. In that case OK is
    ''' disabled when none of them is ticked; with any other option OK stays enabled. Where ftSource
    ''' was removed, GetIndexOf gives -1, so the checkboxes stay disabled.
    ''' </summary>
    Private Sub OnSourceFileCheckedChanged()
        Dim bSourceFileIsChecked As Boolean = (optFileExt.CheckedIndex = GetIndexOf(clsTestFolder.eFileType.ftSource))
        Dim bOkEnabled As Boolean = True

        chkImageFiles.Enabled = bSourceFileIsChecked
        chkTextFiles.Enabled = bSourceFileIsChecked
        chkPdfFiles.Enabled = bSourceFileIsChecked

        If bSourceFileIsChecked Then
            If Not chkImageFiles.Checked And _
                Not chkTextFiles.Checked And _
                Not chkPdfFiles.Checked Then
                bOkEnabled = False
            End If
        End If

        btnOK.Enabled = bOkEnabled
    End Sub
End Class
