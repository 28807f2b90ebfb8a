Imports Galtarix.Locator.AdvZone.Converter
Imports Galtarix.Cascade.AdvZoneLoc

Public Class DeleteZoneController

    Private _deleteSubFields As Boolean = False
    Private _cancelDeletion As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Get the flag that indicates whether the user wants to delete the sub fields
    ''' </summary>
    Public ReadOnly Property DeleteSubFields() As Boolean
        Get
            Return _deleteSubFields
        End Get
    End Property

    Public Property CancelDeletion() As Boolean
        Get
            Return _cancelDeletion
        End Get
        Set(ByVal newValue As Boolean)
            _cancelDeletion = newValue
        End Set
    End Property

    ''' <summary>
    ''' With given delete user Input value to cancel deletion or delete subfields.
    ''' </summary>
    Public Sub UpdateDeleteSubFields(ByVal result As System.Windows.Forms.DialogResult)
        ' Every result other than No, including Cancel, sets sub-field deletion on; cancelling is
        ' recorded only through CancelDeletion.
        If result = Windows.Forms.DialogResult.No Then
            _deleteSubFields = False
        Else
            _deleteSubFields = True
        End If
    End Sub

    ''' <summary>
    ''' Generating the deletion message content
    ''' </summary>
    ''' <param name="anchorZones">List of anchor zones</param>
    ''' <param name="advZones">List of advanced zones</param>
    Public Function GetDeletionMessage(ByVal anchorZones As List(Of CscAdvZoneLocAnchorZone), ByVal advZones As List(Of CscAdvZoneLocZone)) As String
        ' Both lists must be non-null.
        Dim numberOfAnchorZones As Integer = anchorZones.Count
        Dim numberOfNEZones As Integer = 0
        Dim numberOfVotingZones As Integer = 0
        Dim numberOfGroupZones As Integer = 0

        ' Counting the zones by type
        For Each advZone As CscAdvZoneLocZone In advZones
            ' The checks run in order, so each zone is counted once, and a zone that is both a
            ' parent and a group counts as voting. For example, three zones with one parent give
            ' one voting and two normal.
            If AdvancedZoneConverter.IsParentZone(advZone) Then
                numberOfVotingZones += 1
            ElseIf AdvancedZoneConverter.IsGroupZone(advZone) Then
                numberOfGroupZones += 1
            Else
                numberOfNEZones += 1
            End If
        Next

        ' With both lists empty, the message still holds this heading and a blank line.
        Dim message As String = My.Resources.DeleteZoneController_lng.MessagePart_DeleteZones & vbCrLf & vbCrLf

        ' The general counting of types
        If numberOfNEZones > 0 Then
            message += String.Format(My.Resources.DeleteZoneController_lng.MessagePart_NormalZones & vbCrLf, numberOfNEZones)
        End If
        If numberOfVotingZones > 0 Then
            message += String.Format(My.Resources.DeleteZoneController_lng.MessagePart_VotingZones & vbCrLf, numberOfVotingZones)
        End If

        If numberOfGroupZones > 0 Then
            message += String.Format(My.Resources.DeleteZoneController_lng.MessagePart_GroupZones & vbCrLf, numberOfGroupZones)
        End If

        If numberOfAnchorZones > 0 Then
            message += String.Format(My.Resources.DeleteZoneController_lng.MessagePart_AnchorZones & vbCrLf, numberOfAnchorZones)
        End If

        ' The sub-field note appears only when advanced zones are deleted, not for anchor-only
        ' deletions.
        If (advZones.Count > 0) Then
            message += vbCrLf & My.Resources.DeleteZoneController_lng.MessagePart_SubFields
        End If
        Return message
    End Function

End Class
