Namespace Events

    ''' <summary>
    ''' The arguments of the AnnotationProvider's events: the index of the annotation in the viewer.
    ''' </summary>
    Public Class AnnotationEventArgs
        Inherits EventArgs

        Public Property AnnIndex As Integer

    End Class

End Namespace
