' Collects a name and a database type for a new connection and returns them through the
' ConnectionName and ConnectionType properties. The caller must set Project first, because the OK
' handler reads its Connections to reject a name that already exists. On OK, ValidateChildren runs
' both Validating handlers, then the duplicate check runs, then the combo index is mapped to a
' type, and for Oracle the provider component is checked. The F1 key and the Help button both go
' through InternalShowHelp.
#Region " Imports used "

Imports Galtarix.Cascade.Project

#End Region

Public Class dlgNewConnection
    Private HELP_CONTEXT_ID As Integer = 7200
#Region " Auto-implemented Properties "

    Public Property Project As CscProject
    Public Property ConnectionName As String
    Public Property ConnectionType As Galtarix.Cascade.Project.CscSQLCNType

#End Region
#Region " Private Methods "

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click

        ' ValidateChildren fires txtConnName_Validating and cboConnType_Validating; resetting
        ' DialogResult to None keeps the dialog open so the user can correct the marked fields.
        If Not Me.ValidateChildren() Then
            Me.DialogResult = DialogResult.None

            Return
        End If

        If Project.Connections.ItemExists(txtConnName.Text) Then
            MessageBox.Show(dlgNewConnection_lng.ConnectionAlreadyExists, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.DialogResult = DialogResult.None

            Return
        End If

        Me.ConnectionName = txtConnName.Text
        ' The combo's item order must match these cases: index 0 is MSSQL, 1 is DB2 and 2 is
        ' Oracle; any other index leaves ConnectionType at its previous value.
        Select Case cboConnType.SelectedIndex
            Case 0
                Me.ConnectionType = CscSQLCNType.CscSQLCNTypeMSSQL

            Case 1
                Me.ConnectionType = CscSQLCNType.CscSQLCNTypeDB2

            Case 2
                Me.ConnectionType = CscSQLCNType.CscSQLCNTypeOracle
        End Select

        Try
            Dim sBuf As Exception = Nothing
            If Me.ConnectionType = CscSQLCNType.CscSQLCNTypeOracle Then
                If Not Galtarix.Database.Oracle.CheckOracleProviderComponent(sBuf) Then
                    MessageBox.Show(String.Format(My.Resources.dlgDatabaseSqlSettings_lng.OracleProviderIsNotInstalled, sBuf.Message), _
                                    MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Setting Cancel closes the dialog instead of keeping it open, so the caller
                    ' gets Cancel when the Oracle provider check fails.
                    Me.DialogResult = DialogResult.Cancel
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.dlgDatabaseSqlSettings_lng.OracleProviderIsNotInstalled, ex.Message), _
                                    MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.DialogResult = DialogResult.Cancel
        End Try
    End Sub

    Private Sub txtConnName_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtConnName.Validating

        ' A name made only of spaces counts as empty.
        If String.IsNullOrWhiteSpace(Me.txtConnName.Text) Then
            Me.ErrorProvider1.SetError(Me.txtConnName, dlgNewConnection_lng.InvalidDbName)
            e.Cancel = True
        Else
            ' Passing Nothing clears an error icon shown earlier.
            Me.ErrorProvider1.SetError(Me.txtConnName, Nothing)
        End If
    End Sub

    Private Sub cboConnType_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cboConnType.Validating

        If cboConnType.SelectedItem Is Nothing Then
            Me.ErrorProvider1.SetError(Me.cboConnType, dlgNewConnection_lng.NoDbType)
            e.Cancel = True
        Else
            Me.ErrorProvider1.SetError(Me.cboConnType, Nothing)
        End If

    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub dlgNewConnection_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.F1) Then
            InternalShowHelp()
        End If
    End Sub

#End Region

End Class
