Imports Galtarix.Transformation.Interfaces

''' <summary>
''' The values that the WPF designer's panes keep for a document (IDocument.Metadata), also for the designer's own
''' XDoc documents.
''' </summary>
Partial Friend Class XDocDocument

    Private ReadOnly m_Metadata As New Galtarix.Transformation.MetadataDictionary()

    Public ReadOnly Property Metadata As Galtarix.Transformation.MetadataDictionary Implements IDocument.Metadata
        Get
            Return m_Metadata
        End Get
    End Property
End Class
