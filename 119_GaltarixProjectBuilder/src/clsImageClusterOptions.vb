''' <summary>
''' Settings for image clustering. A new instance reads "*.tif" files from a directory, with
''' threshold 0.7, skew tolerance and first page only turned on, and a minimum image count of 2.
''' </summary>
Public Class clsImageClusterOptions
    ''' <summary>
    ''' ImageSourceTestFolder is the first member, so it has value 0 and is what an unassigned field
    ''' of this type holds.
    ''' </summary>
    Public Enum ClusterImageSource
        ImageSourceTestFolder
        ImageSourceDir
    End Enum

    ''' <summary>
    ''' Each field backs exactly one property, and every setter stores the value unchecked, so a
    ''' threshold of 1.5 or a count of -1 is kept as given.
    ''' </summary>
    Private m_ImageSource As ClusterImageSource
    Private m_SourcePath As String
    Private m_SourceFileExt As String
    Private m_ClusterThreshold As Double
    Private m_bUseSkewTolerance As Boolean
    Private m_bFirstPageOnly As Boolean
    Private m_ClusterMinImageCount As Integer

    Public Property ImageSource() As ClusterImageSource
        Get
            Return Me.m_ImageSource
        End Get
        Set(ByVal value As ClusterImageSource)
            Me.m_ImageSource = value
        End Set
    End Property

    Public Property SourcePath() As String
        Get
            Return Me.m_SourcePath
        End Get
        Set(ByVal value As String)
            Me.m_SourcePath = value
        End Set
    End Property

    ''' <summary>
    ''' The default "*.tif" keeps the "*." prefix, so the value is held as a wildcard pattern rather
    ''' than a bare extension.
    ''' </summary>
    Public Property SourceFileExtension() As String
        Get
            Return Me.m_SourceFileExt
        End Get
        Set(ByVal Value As String)
            Me.m_SourceFileExt = Value
        End Set
    End Property

    ''' <summary>
    ''' The threshold is not clamped to any range; the constructor's 0.7 is only a starting value.
    ''' </summary>
    Public Property ClusterThreshold() As Double
        Get
            Return Me.m_ClusterThreshold
        End Get
        Set(ByVal Value As Double)
            Me.m_ClusterThreshold = Value
        End Set
    End Property

    Public Property UseSkewTolerance() As Boolean
        Get
            Return Me.m_bUseSkewTolerance
        End Get
        Set(ByVal value As Boolean)
            Me.m_bUseSkewTolerance = value
        End Set
    End Property

    Public Property UseFirstPageOnly() As Boolean
        Get
            Return Me.m_bFirstPageOnly
        End Get
        Set(ByVal value As Boolean)
            Me.m_bFirstPageOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Zero or negative counts are accepted here just like the default of 2.
    ''' </summary>
    Public Property ClusterMinImageCount() As Integer
        Get
            Return Me.m_ClusterMinImageCount
        End Get
        Set(ByVal value As Integer)
            Me.m_ClusterMinImageCount = value
        End Set
    End Property


    ''' <summary>
    ''' SourcePath gets no default and stays Nothing until a caller assigns it.
    ''' </summary>
    Public Sub New()
        ' Without this line the source would be ImageSourceTestFolder, the enum's zero value; none
        ' of these assignments depends on another, so their order does not matter.
        Me.m_ImageSource = ClusterImageSource.ImageSourceDir
        Me.m_SourceFileExt = "*.tif"
        Me.m_ClusterThreshold = 0.7
        Me.m_bUseSkewTolerance = True
        Me.m_bFirstPageOnly = True
        Me.m_ClusterMinImageCount = 2
    End Sub

End Class
