' Shows a selection dialog for the alternatives of a locator field and returns the form's integer
' result. Captions live in shared fields, so the same values are seen by the DialogCaption and
' GroupBoxCaption properties and by later calls. Help clicks on the form are re-raised as
' HelpCalled.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports System.Resources
Imports Application = System.Windows.Forms.Application
Public Class LocatorAlternatives
    Private Shared m_sDialogCaption As String
    Private Shared m_sGroupBoxCaption As String

    ''' <summary>
    ''' Occurs when the help button of the the form is clicked
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Event HelpCalled(ByVal helpID As Integer)

    'Documentation is Shown in clsLocaterAlternatives.bas
    Public Shared Property DialogCaption() As String
        Get
            Return m_sDialogCaption
        End Get
        Set(ByVal Value As String)
            m_sDialogCaption = Value
        End Set
    End Property

    'Documentation is Shown in clsLocaterAlternatives.bas
    Public Shared Property GroupBoxCaption() As String
        Get
            Return m_sGroupBoxCaption
        End Get
        Set(ByVal Value As String)
            m_sGroupBoxCaption = Value
        End Set
    End Property

    Private Shared Sub HelpHandler()
        ' The form's help event is re-raised as the shared HelpCalled with fixed ID 4011, so
        ' callers subscribe on the class rather than on each new form.
        RaiseEvent HelpCalled(4011)
    End Sub


    'Documentation is Shown in clsLocaterAlternatives.bas
    Public Shared Function ShowDialog(ByVal LocatorField As CscXDocField, _
                                        ByVal pDialogCaption As String, _
                                        ByVal pGroupCaption As String) As Integer
        Dim frm As frmLocAlternatives = New frmLocAlternatives()

        'Raise the help event again, script users wants to use it.
        AddHandler frm.HelpCalled, AddressOf HelpHandler

        Try
            ' A non-empty parameter overwrites the shared caption, which then stays in effect for
            ' later calls that pass empty strings.
            If (pDialogCaption <> String.Empty) Then
                m_sDialogCaption = pDialogCaption
            End If
            If (pGroupCaption <> String.Empty) Then
                m_sGroupBoxCaption = pGroupCaption
            End If


            ' Resource defaults apply only when neither a parameter nor an earlier call set a
            ' caption; the default is then stored as well.
            If (Len(m_sDialogCaption) = 0) Then
                m_sDialogCaption = My.Resources.clsLocatorAlternatives_lng.DefaultCaption
            End If

            If (Len(m_sGroupBoxCaption) = 0) Then
                m_sGroupBoxCaption = My.Resources.clsLocatorAlternatives_lng.DefaultGroupCaption
            End If

            frm.Caption = m_sDialogCaption
            frm.CaptionGroupBox = m_sGroupBoxCaption

            ShowDialog = frm.ShowSelectionDialog(LocatorField)
        Catch e As Exception
            ' After an exception, the message box is shown and the function returns 0, because its
            ' result was never assigned.
            MsgBox(e.Message)
        End Try
    End Function

End Class
