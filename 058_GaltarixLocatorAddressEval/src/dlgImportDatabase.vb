' Runs a database import on a CscAddressEvaluator inside a modal dialog and shows its progress.
' StartDatabaseImport resets the flags, stores the evaluator and shows the dialog, and the first
' Activated event then runs the import synchronously and closes the dialog. While importing, the
' evaluator raises OnImportDatabase, where the label is updated and the Cancel button's flag is
' passed back.
Imports Galtarix.Cascade.AddrEvaluator

Public Class dlgImportDatabase


    Private WithEvents m_oAddressEval As CscAddressEvaluator
    Private m_bCancel As Boolean
    Private m_bInUse As Boolean

    Public Function StartDatabaseImport(ByVal Owner As System.Windows.Forms.IWin32Window, _
                                        ByVal oAddressEval As CscAddressEvaluator) As Boolean

        m_bInUse = False
        m_bCancel = False
        m_oAddressEval = oAddressEval
        Me.ShowDialog(Owner)
        ' True means the user cancelled or the import failed.
        Return m_bCancel

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_bCancel = True
    End Sub

    Private Sub dlgImportDatabase_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' Activated can fire again while DoEvents pumps messages, so this flag stops a nested
        ' import.
        If (Not m_bInUse) Then

            m_bInUse = True
            If (Not m_oAddressEval Is Nothing) Then

                Me.lblMessage.Text = "Start import"
                Me.Text = "Import Database"
                ' Lets the label and caption paint before the blocking import call.
                Application.DoEvents()

                Try
                    m_oAddressEval.ImportDatabase(m_oAddressEval.DatabaseName)
                Catch ex As Exception
                    Cursor = Cursors.Default
                    m_bCancel = True
                    Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, Me, Galtarix.Shared.modMain.AppTitle, "")
                End Try
            End If
            Me.Close()

            m_bInUse = False
        End If

    End Sub

    Private Sub m_oAddressEval_OnImportDatabase(ByVal LineIndex As Integer, _
                                                ByRef pCancel As Boolean) Handles m_oAddressEval.OnImportDatabase

        Dim sMessage As String

        sMessage = String.Format("Import database line: {0}", LineIndex)
        Me.lblMessage.Text = sMessage

        If (m_bCancel) Then
            pCancel = True
        End If
        ' Pumping messages here is what lets a Cancel click set m_bCancel mid-import.
        Application.DoEvents()

    End Sub

End Class
