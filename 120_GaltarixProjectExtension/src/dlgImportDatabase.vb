' Shows a modal progress dialog that runs either a database import or a dictionary import. A Start
' method stores the object to import and opens the dialog, and the first Activated event runs that
' import on the UI thread. Progress events from the import object update the label and call
' DoEvents, so the window repaints and a Cancel click can still be handled. The Cancel click only
' sets a flag, which the per-line handlers pass back to the import through their ByRef argument.
' When the import returns or throws, the dialog closes itself.
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

Public Class dlgImportDatabase
    Private WithEvents m_oDatabase As CscDatabase
    Private WithEvents m_oDictionary As CscDictionary
    ''' <summary>
    ''' Set by the Cancel button and read by the per-line handlers; after a database import it also
    ''' decides whether the file at DatabasePath is deleted.
    ''' </summary>
    Private m_bCancel As Boolean
    ''' <summary>
    ''' Guards Activated against running twice, because DoEvents during the import can raise
    ''' Activated again when the window regains focus.
    ''' </summary>
    Private m_bInUse As Boolean
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' ShowDialog blocks until Activated has run the import and closed the form. Clearing the field
    ''' afterwards matters because Activated picks the database branch whenever it is set.
    ''' </summary>
    Public Sub StartDatabaseImport(ByVal Owner As System.Windows.Forms.IWin32Window, ByVal oDatabase As CscDatabase)
        m_bInUse = False
        m_bCancel = False
        m_oDatabase = oDatabase
        ShowDialog(Owner)
        If m_bCancel = True Then
            Try
                System.IO.File.Delete(m_oDatabase.DatabasePath)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgBoxTitle)
            End Try
        End If
        m_oDatabase = Nothing
    End Sub

    ''' <summary>
    ''' Follows the same flow for a dictionary, but nothing is deleted on cancel.
    ''' </summary>
    Public Sub StartDictionaryImport(ByVal Owner As System.Windows.Forms.IWin32Window, ByVal oDictionary As CscDictionary)
        m_bInUse = False
        m_bCancel = False
        m_oDictionary = oDictionary
        ShowDialog(Owner)
        m_oDictionary = Nothing
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_bCancel = True
    End Sub

    Private Sub dlgImportDatabase_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim sMsg As String

        If m_bInUse = True Then
            Exit Sub
        End If
        m_bInUse = True
        ' When the database field is set, the database import runs and the dictionary field is
        ' ignored.
        If Not m_oDatabase Is Nothing Then
            'Import Database
            lblMessage.Text = dlgImportDatabase_lng.Start_import
            Me.Text = dlgImportDatabase_lng.Import_Database
            ' Lets the new label and title paint before the import blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()
            Try
                m_oDatabase.ImportDatabase(True)
            Catch Ex As Exception
                ' Puts back the default cursor before the error box appears.
                Cursor = System.Windows.Forms.Cursors.Default

                sMsg = String.Format(dlgImportDatabase_lng.DatabaseImportError___0_, Ex.Message)
                ' Falls back to the general error text when the exception message is empty.
                If String.IsNullOrEmpty(Ex.Message) Then
                    sMsg = String.Format(dlgImportDatabase_lng.DatabaseImportError___0_, dlgImportDatabase_lng.DatabaseGeneralException)
                End If
                System.Windows.Forms.MessageBox.Show(sMsg, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            'Import Dictionary
            lblMessage.Text = dlgImportDatabase_lng.Start_dictionary_import
            Me.Text = dlgImportDatabase_lng.Import_Dictionary
            System.Windows.Forms.Application.DoEvents()
            Try
                m_oDictionary.ImportDictionary()
            Catch Ex As Exception
                Cursor = System.Windows.Forms.Cursors.Default
                System.Windows.Forms.MessageBox.Show(Ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If
        ' Closing ends ShowDialog, so the calling Start method resumes.
        Me.Close()
        m_bInUse = False
    End Sub

    Private Sub m_oDatabase_OnCopyImportFile(ByVal FileName As String) Handles m_oDatabase.OnCopyImportFile
        lblMessage.Text = dlgImportDatabase_lng.Copy_text_file & ": " & vbCrLf & FileName
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Raised once per imported line. Copying the flag into pCancel is the only way a Cancel click
    ''' reaches the import loop.
    ''' </summary>
    Private Sub m_oDatabase_OnImportDatabase(ByVal LineIndex As Integer, ByRef pCancel As Boolean) Handles m_oDatabase.OnImportDatabase
        Dim sMsg As String
        sMsg = String.Format(dlgImportDatabase_lng.Import_database_line___0_, LineIndex)
        lblMessage.Text = sMsg
        If m_bCancel = True Then
            pCancel = True
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub m_oDictionary_OnCopyImportFile(ByVal FileName As String) Handles m_oDictionary.OnCopyImportFile
        lblMessage.Text = dlgImportDatabase_lng.Copy_text_file & ": " & vbCrLf & FileName
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Handles dictionary progress the same way as database progress.
    ''' </summary>
    Private Sub m_oDictionary_OnImportDictionary(ByVal LineIndex As Integer, ByRef pCancel As Boolean) Handles m_oDictionary.OnImportDictionary
        Dim sMsg As String
        sMsg = String.Format(dlgImportDatabase_lng.Import_dictionary_line___0_, LineIndex)
        lblMessage.Text = sMsg
        If m_bCancel = True Then
            pCancel = True
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
