Imports Galtarix.Cascade.AdvZoneLoc

Namespace Anchoring
    ''' <summary>
    ''' The anchor zone that the anchor properties dialog edits, with the page it lies on.
    ''' </summary>
    Public Class AnchorZoneWrapper
        Public Sub New(anchorZone As CscAdvZoneLocAnchorZone)
            Me.AnchorZone = anchorZone
        End Sub

        Public ReadOnly Property AnchorZone As CscAdvZoneLocAnchorZone

        ''' <summary>The zone's page; -1 stands for the last page of the document.</summary>
        Public ReadOnly Property PageIndex As Integer
            Get
                Return AnchorZone.Page
            End Get
        End Property
    End Class
End Namespace
