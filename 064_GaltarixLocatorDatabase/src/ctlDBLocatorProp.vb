' Edits the settings of a database locator that belongs to a project's locator definition.
' Initialize copies the locator method's values into sliders, text boxes, combos and radio
' buttons. Some handlers then write choices straight back to the locator method, while Apply
' copies the remaining control values and hands the method back to the definition. Initialize must
' run first, because the handlers and Apply use the fields it sets. The _duringLoad flag stops
' programmatic fills from counting as edits, and each user edit raises Changed so the host can
' react.
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.DBLoc
Imports Galtarix.Shared

Public Class ctlDBLocatorProp
  Inherits UserControl
  ''' <summary>
  ''' Project whose Databases collection fills both combos and resolves names to database objects.
  ''' </summary>
  Private _cscProject As CscProject
  Private _cscLocatorDef As CscLocatorDef
  ''' <summary>
  ''' The definition's locator method, edited in place by the combo and radio handlers and by Apply.
  ''' </summary>
  Private _cscDatabaseLoc As CscDatabaseLocator

  ''' <summary>
  ''' Starts True, so events raised while the designer builds the control and before Initialize
  ''' finishes are ignored. The scroll handlers also set it briefly so the paired text box does not
  ''' echo the value back.
  ''' </summary>
  Private _duringLoad As Boolean = True
  ''' <summary>
  ''' Set by SetModified. Apply writes only while it is True and clears it after all writes succeed.
  ''' </summary>
  Private _changed As Boolean = False
  ''' <summary>
  ''' Lets rbOptForPerf_CheckedChanged flip the other radio button without re-entering itself.
  ''' </summary>
  Private _automaticChanges As Boolean = False
  Public Event Changed()
  ''' <summary>
  ''' Carries the newly selected database's type, or CscUndefinedType when the name is cleared.
  ''' </summary>
  Public Event DatabaseChanged(databaseType As CscDatabaseType)

  ''' <summary>
  ''' Create a new instance of the UC
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()

    ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
    InitializeComponent()

    ' The transparent BackColor below is only accepted when SupportsTransparentBackColor is set;
    ' otherwise WinForms rejects it.
    SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
    BackColor = Color.Transparent

  End Sub
  ''' <summary>
  ''' Initialize the UC with the LocatorDef
  ''' </summary>
  ''' <param name="oProj"></param>
  ''' <param name="oLocDef"></param>
  ''' <remarks></remarks>
  Public Sub Initialize(oProj As CscProject, oLocDef As CscLocatorDef)
    ' Set again so events raised while values are filled are not treated as edits.
    ' FillDatabaseCombo and FillOwnAddressCombo still call SetModified directly when they clear a
    ' stale name.
    _duringLoad = True
    _cscProject = oProj
    _cscLocatorDef = oLocDef
    ' DirectCast throws if the locator method is not a CscDatabaseLocator, so this control only
    ' works with that locator type.
    _cscDatabaseLoc = DirectCast(oLocDef.LocatorMethod, CscDatabaseLocator)
    SetTooltip(UltraToolTipManager, tbPenalty, My.Resources.ctlDBLocatorProp_lng.TOOLTIP_Title_Penalty, My.Resources.ctlDBLocatorProp_lng.TOOLTIP_Message_Penalty, CType(3, Infragistics.Win.ToolTipImage))
    SetTooltip(UltraToolTipManager, MaxNumeralConcatenationDistanceEditor, My.Resources.ctlDBLocatorProp_lng.TOOLTIP_Title_ConcatDistance, My.Resources.ctlDBLocatorProp_lng.TOOLTIP_Message_ConcatDistance, CType(3, Infragistics.Win.ToolTipImage))
    UltraToolTipManager.AutoPopDelay = &H7530
    InitFromLocatorDef()
    _duringLoad = False
  End Sub
  ''' <summary>
  ''' Apply changes
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub Apply()
    Try
      ' Nothing is written unless an edit or a stale-name cleanup has called SetModified.
      If _changed Then
        Dim DBName As String = ""
        ' Index 0 is the NoDatabase placeholder, so choosing it stores an empty name.
        If Me.comboboxDatabaseForLocator.SelectedIndex > 0 Then
          DBName = Me.comboboxDatabaseForLocator.Text
        End If
        _cscDatabaseLoc.DatabaseName = DBName
        _cscDatabaseLoc.MaxAlternatives = CInt(Me.nudMaxAlternatives.Value)
        ' The sliders hold whole percents from 0 to 100, while the locator stores fractions. For
        ' example, slider 75 is stored as 0.75.
        _cscDatabaseLoc.MinConfidence = tbMinConf.Value / 100.0
        _cscDatabaseLoc.EmptyFieldPenalty = tbPenalty.Value / 100.0
        _cscDatabaseLoc.MaxNumeralConcatenationDistance = CDbl(MaxNumeralConcatenationDistanceEditor.Value)
        ' Hands the edited method back so the definition takes on the new values.
        _cscLocatorDef.AssignLocatorMethod(_cscDatabaseLoc)
        _changed = False
        RaiseEvent Changed()
      End If
    Catch ex As Exception
      ' On failure _changed is still True, because it is cleared only after every write, so the
      ' next Apply tries again.
      dlgErrorMessage.ShowErrorEx(ex, "", "")
    End Try
  End Sub
  ''' <summary>
  ''' Initialize the UC based on the LocatorDef
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub InitFromLocatorDef()
    Dim currentDatabase As CscDatabase

    ' Ranges are set before any Value is assigned, because a TrackBar rejects values outside its
    ' range.
    Me.tbMinConf.Minimum = 0
    Me.tbMinConf.Maximum = 100
    Me.tbPenalty.Minimum = 0
    Me.tbPenalty.Maximum = 100

    ' Stored counts above 100 are shown as 100. For example, 250 is displayed as 100, and Apply
    ' writes 100 back if anything else is edited.
    nudMaxAlternatives.Value = Math.Min(_cscDatabaseLoc.MaxAlternatives, 100)
    Me.tbMinConf.Value = CInt(_cscDatabaseLoc.MinConfidence * 100.0)
    ' The slider gets CInt's rounded whole number, while the text box shows the unrounded
    ' percentage.
    txtMinConf.Text = (_cscDatabaseLoc.MinConfidence * 100.0).ToString()
    Me.tbPenalty.Value = CInt(_cscDatabaseLoc.EmptyFieldPenalty * 100.0)
    txtPenalty.Text = (_cscDatabaseLoc.EmptyFieldPenalty * 100.0).ToString()
    MaxNumeralConcatenationDistanceEditor.Value = Math.Min(_cscDatabaseLoc.MaxNumeralConcatenationDistance, 100.0)
    ' The database combo is filled first because FillDatabaseCombo may clear DatabaseName, and
    ' FillOwnAddressCombo leaves out whatever DatabaseName holds afterwards.
    FillDatabaseCombo()
    FillOwnAddressCombo()
    currentDatabase = Nothing
    ' A name that is empty or missing from the project leaves currentDatabase as Nothing, which
    ' enables every option.
    If Not String.IsNullOrEmpty(_cscDatabaseLoc.DatabaseName) AndAlso
       _cscProject.Databases.ItemExists(_cscDatabaseLoc.DatabaseName) Then
      currentDatabase = _cscProject.Databases.ItemByName(_cscDatabaseLoc.DatabaseName)
    End If
    EnableDatabaseTypeDependent(currentDatabase)
    ' Both buttons are set explicitly, and the shared handler ignores them because _duringLoad is
    ' still True.
    rbOptForAcc.Checked = _cscDatabaseLoc.OptimizeForPrecision
    rbOptForPerf.Checked = Not _cscDatabaseLoc.OptimizeForPrecision
  End Sub

  ''' <summary>
  ''' With the associative search type, the own-records, penalty, optimization and
  ''' concatenation-distance controls are disabled. Max alternatives and min confidence stay enabled
  ''' for every type. Optimization is also disabled for a database whose CareVersion is eCARE_1.
  ''' </summary>
  Private Sub EnableDatabaseTypeDependent(currentDatabase As CscDatabase)
    Dim databaseType As CscDatabaseType

    databaseType = CscDatabaseType.CscUndefinedType
    If currentDatabase IsNot Nothing Then
      databaseType = currentDatabase.DatabaseType
    End If

    Dim bShow As Boolean
    bShow = (databaseType <> CscDatabaseType.CscAssociativeSearchType)
    lblOwnDatabase.Enabled = bShow
    cmbOwnRecords.Enabled = bShow

    lblMaxAlternatives.Enabled = True
    nudMaxAlternatives.Enabled = True

    lblMinConfidence.Enabled = True
    tbMinConf.Enabled = True
    txtMinConf.Enabled = True

    bShow = (databaseType <> CscDatabaseType.CscAssociativeSearchType)
    lblPenaltyForEmptyFields.Enabled = bShow
    tbPenalty.Enabled = bShow
    txtPenalty.Enabled = bShow

    bShow = (databaseType <> CscDatabaseType.CscAssociativeSearchType)
    If bShow AndAlso currentDatabase IsNot Nothing Then
      bShow = (currentDatabase.CareVersion <> CscCareVersion.eCARE_1)
    End If
    lblOptimization.Enabled = bShow
    rbOptForAcc.Enabled = bShow
    rbOptForPerf.Enabled = bShow

    bShow = (databaseType <> CscDatabaseType.CscAssociativeSearchType)
    lblMaxDistanceForNumberConcatenation.Enabled = bShow
    MaxNumeralConcatenationDistanceEditor.Enabled = bShow

  End Sub
  ''' <summary>
  ''' Fill the Database Combo
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub FillDatabaseCombo()
    Dim x As Integer
    Dim i As Integer
    Dim OwnRecordsDBName As String
    Dim val As String

    Me.comboboxDatabaseForLocator.Items.Clear()
    Me.comboboxDatabaseForLocator.Items.Add(My.Resources.ctlDBLocatorProp_lng.NoDatabase)

    ' SQL-type databases are never offered as locator databases.
    For i = 0 To _cscProject.Databases.Count - 1
      If _cscProject.Databases(i).DatabaseType <> CscDatabaseType.CscSQLType Then
        val = _cscProject.Databases(i).Name
        Me.comboboxDatabaseForLocator.Items.Add(val)
      End If
    Next i

    OwnRecordsDBName = _cscDatabaseLoc.DatabaseName
    x = comboboxDatabaseForLocator.FindStringExact(OwnRecordsDBName)
    ' x > 0 rejects both a miss and a match on the placeholder at index 0.
    If x > 0 Then
      Me.comboboxDatabaseForLocator.SelectedIndex = x
    Else
      Me.comboboxDatabaseForLocator.SelectedIndex = 0
      'Clear database name in the Method only in case when it is changed
      If Len(OwnRecordsDBName) > 0 Then
        _cscDatabaseLoc.DatabaseName = ""
        SetModified()
        RaiseEvent DatabaseChanged(CscDatabaseType.CscUndefinedType)
      End If
    End If

  End Sub
  ''' <summary>
  ''' Fill the Own Addresses Combo
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub FillOwnAddressCombo()
    Dim i As Integer
    Dim x As Integer
    Dim strDescription As String
    Dim CurrentDB As String = _cscDatabaseLoc.DatabaseName
    Dim OwnRecordsDBName As String = _cscDatabaseLoc.OwnRecordsDBName

    Me.cmbOwnRecords.Items.Clear()
    Me.cmbOwnRecords.Items.Add(My.Resources.ctlDBLocatorProp_lng.NoDatabase)

    For i = 0 To _cscProject.Databases.Count - 1
      If _cscProject.Databases(i).DatabaseType <> CscDatabaseType.CscSQLType Then
        strDescription = _cscProject.Databases(i).Name
        ' The current locator database is left out, so the own-records database can't be the same
        ' one.
        If strDescription <> CurrentDB Then
          Me.cmbOwnRecords.Items.Add(strDescription)
        End If
      End If

    Next i

    ' A stored own-records name is cleared when it is not listed, for example when it equals the
    ' current locator database.
    x = cmbOwnRecords.FindStringExact(OwnRecordsDBName)

    If x > 0 Then
      Me.cmbOwnRecords.SelectedIndex = x
    Else
      Me.cmbOwnRecords.SelectedIndex = 0
      If Len(OwnRecordsDBName) > 0 Then
        _cscDatabaseLoc.OwnRecordsDBName = ""
        SetModified()
      End If
    End If
  End Sub
  ''' <summary>
  ''' something has changed
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub SetModified()
    ' Has no _duringLoad check of its own, so callers must check it themselves.
    _changed = True
    RaiseEvent Changed()
  End Sub

  ''' <summary>
  ''' the minimal confidence slider has changed
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub tbMinConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinConf.Scroll
    ' _duringLoad is raised around the text update, so txtMinConf_TextChanged takes its else
    ' branch instead of setting the slider again.
    If Not _duringLoad Then
      _duringLoad = True
      txtMinConf.Text = tbMinConf.Value.ToString
      ErrorProvider1.SetError(txtMinConf, "")
      SetModified()
      _duringLoad = False
    End If
  End Sub
  ''' <summary>
  ''' The text for minimal confidence has changed
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub txtMinConf_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtMinConf.TextChanged
    If Not _duringLoad Then
      Try
        Dim nAccuracy As Double
        Dim bIsValid As Boolean = True

        nAccuracy = Convert.ToDouble(txtMinConf.Text)
        If nAccuracy < 0.0 Or nAccuracy > 100.0 Then
          bIsValid = False
          ErrorProvider1.SetError(txtMinConf, My.Resources.ctlDBLocatorProp_lng.InvalidConfidence)
        End If

        If bIsValid Then
          ErrorProvider1.SetError(txtMinConf, "")
          ' Convert.ToInt32 rounds half to even, so 42.5 becomes 42 and 43.5 becomes 44.
          tbMinConf.Value = Convert.ToInt32(nAccuracy)
          SetModified()
        End If
      Catch ex As Exception
        ErrorProvider1.SetError(txtMinConf, My.Resources.ctlDBLocatorProp_lng.InvalidConfidence)
      End Try
    Else
      ' Reached when the slider wrote the text, so any earlier error is cleared.
      ErrorProvider1.SetError(txtMinConf, "")
    End If
  End Sub
  ''' <summary>
  ''' The penalty slider has changed
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub tbPenalty_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPenalty.Scroll
    If Not _duringLoad Then
      _duringLoad = True
      ' Mirrors tbMinConf_Scroll: the guard stops txtPenalty_TextChanged from feeding the value
      ' back to the slider.
      txtPenalty.Text = tbPenalty.Value.ToString
      ErrorProvider1.SetError(txtPenalty, "")
      SetModified()
      _duringLoad = False
    End If
  End Sub
  ''' <summary>
  ''' The penalty text has changed
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub txtPenalty_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPenalty.TextChanged
    If Not _duringLoad Then
      Try
        Dim nAccuracy As Double
        Dim bIsValid As Boolean = True

        ' Uses the same 0–100 check and rounding as the confidence text box.
        nAccuracy = Convert.ToDouble(txtPenalty.Text)
        If nAccuracy < 0.0 Or nAccuracy > 100.0 Then
          bIsValid = False
          ErrorProvider1.SetError(txtPenalty, My.Resources.ctlDBLocatorProp_lng.InvalidPenalty)
        End If

        If bIsValid Then
          ErrorProvider1.SetError(txtPenalty, "")
          tbPenalty.Value = Convert.ToInt32(nAccuracy)
          SetModified()
        End If
      Catch ex As Exception
        ErrorProvider1.SetError(txtPenalty, My.Resources.ctlDBLocatorProp_lng.InvalidPenalty)
      End Try
    Else
      ErrorProvider1.SetError(txtPenalty, "")
    End If
  End Sub
  ''' <summary>
  ''' The max alternatives has changed
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub nudMaxAlternatives_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudMaxAlternatives.ValueChanged
    If Not _duringLoad Then
      ' The value itself is read only in Apply.
      SetModified()
    End If
  End Sub
  ''' <summary>
  ''' The text of the db combo has changed
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmbDatabase_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comboboxDatabaseForLocator.TextChanged
    If Not _duringLoad Then
      ' Only marks the control modified, because Apply reads the combo's Text.
      SetModified()
    End If
  End Sub
  ''' <summary>
  ''' The selection of the db combo has changed
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmbDatabase_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comboboxDatabaseForLocator.SelectionChanged
    Dim saveCursor As Cursor = Me.Cursor
    Me.Cursor = Cursors.WaitCursor
    ' The previous name is kept so that only a real change triggers the refill and events.
    Dim currentDB As String = _cscDatabaseLoc.DatabaseName
    Dim currentDatabase As CscDatabase = Nothing

    Try
      If Not _duringLoad Then
        Dim databaseType As CscDatabaseType = CscDatabaseType.CscUndefinedType
        ' The placeholder is recognised by its text, not by its index.
        If Me.comboboxDatabaseForLocator.Text = My.Resources.ctlDBLocatorProp_lng.NoDatabase Then
          _cscDatabaseLoc.DatabaseName = String.Empty
        Else
          _cscDatabaseLoc.DatabaseName = Me.comboboxDatabaseForLocator.Text
          currentDatabase = _cscProject.Databases.ItemByName(_cscDatabaseLoc.DatabaseName)
          databaseType = currentDatabase.DatabaseType
        End If

        ' Reselecting the same database does nothing. A new one refills the own-records combo so
        ' that the new locator database is left out of it.
        If _cscDatabaseLoc.DatabaseName <> currentDB Then
          FillOwnAddressCombo()
          SetModified()
          RaiseEvent DatabaseChanged(databaseType)
          RaiseEvent Changed()
        End If
      End If
    Catch ex As Exception
      System.Windows.Forms.MessageBox.Show(ex.Message, Parent.Text, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
      ' After an error the combo is reset to the placeholder text.
      Me.comboboxDatabaseForLocator.Text = My.Resources.ctlDBLocatorProp_lng.NoDatabase
    Finally
      ' Runs even after an error, enabling controls for whichever database was resolved, or for
      ' Nothing if none was.
      EnableDatabaseTypeDependent(currentDatabase)
      Me.Cursor = saveCursor
    End Try
  End Sub
  ''' <summary>
  ''' The selection of the own db combo has changed
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmbOwnRecords_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbOwnRecords.SelectionChanged
    Dim saveCursor As Cursor = Me.Cursor
    Me.Cursor = Cursors.WaitCursor

    Try
      If Not _duringLoad Then
        If Me.cmbOwnRecords.Text = My.Resources.ctlDBLocatorProp_lng.NoDatabase Then
          _cscDatabaseLoc.OwnRecordsDBName = ""
        Else
          ' The own-records name is stored immediately rather than in Apply.
          _cscDatabaseLoc.OwnRecordsDBName = Me.cmbOwnRecords.Text
        End If
        SetModified()
      End If
    Catch ex As Exception
      System.Windows.Forms.MessageBox.Show(ex.Message, Parent.Text, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
      Me.cmbOwnRecords.Text = My.Resources.ctlDBLocatorProp_lng.NoDatabase
    Finally
      Me.Cursor = saveCursor
    End Try
  End Sub

  ''' <summary>
  '''  Open the database dialog
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub btnShowDbSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowDbSettings.Click
    pApplicationWindow.ShowDatabaseDialog()
    ' Only the locator database combo is rebuilt after the dialog, in case the project's databases
    ' changed.
    FillDatabaseCombo()
  End Sub
  ''' <summary>
  ''' The selection of the Numeral Cocatenation Distance Editor has changed
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub MaxNumeralConcatenationDistanceEditor_ValueChanged(sender As Object, e As EventArgs) Handles MaxNumeralConcatenationDistanceEditor.ValueChanged
    If Not _duringLoad Then SetModified()
  End Sub
  ''' <summary>
  ''' The State of the rbOptForPerf has changed
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub rbOptForPerf_CheckedChanged(sender As Object, e As EventArgs) Handles rbOptForPerf.CheckedChanged, rbOptForAcc.CheckedChanged
    ' Both radio buttons share this handler, which returns at once for its own nested changes.
    If _duringLoad Or _automaticChanges Then Return
    ' When precision is checked, performance is cleared. In every other case performance is forced
    ' on, so one option always stays selected.
    If rbOptForAcc.Checked Then
      _automaticChanges = True
      rbOptForPerf.Checked = False
      _automaticChanges = False
      ' The null check covers the handler running before Initialize has set the locator.
      If _cscDatabaseLoc IsNot Nothing Then
        _cscDatabaseLoc.OptimizeForPrecision = True
      End If
    Else
      _automaticChanges = True
      rbOptForPerf.Checked = True
      _automaticChanges = False
      If _cscDatabaseLoc IsNot Nothing Then
        _cscDatabaseLoc.OptimizeForPrecision = False
      End If
    End If
    SetModified()
  End Sub
End Class
