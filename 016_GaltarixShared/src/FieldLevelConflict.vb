'''
''' Information about a conflict in a document set
'''
''' <summary>
''' Plain data holder for one clashing field between two documents. Every member is public and
''' read/write, so XmlSerializer can round-trip it.
''' </summary>
Public Class FieldLevelConflict

   ''' <summary>
   ''' Each backing field starts as Nothing and keeps exactly what was assigned. No setter in this
   ''' class trims text, strips directories or checks values.
   ''' </summary>
   Private m_FieldName As String
   Private m_FileName1 As String
   Private m_FileName2 As String
   Private m_Subfolder1 As String
   Private m_Subfolder2 As String
   Private m_Path1 As String
   Private m_Path2 As String
   Private m_ConflictFileName As String

   ''' <summary>
   ''' Path1 and Path2 are independent of FileName1/2 and Subfolder1/2. Nothing here derives one
   ''' from the other, so a caller that changes a file name must update the matching path itself.
   ''' </summary>
   Public Property Path1() As String
      Get
         Return m_Path1
      End Get
      Set(ByVal value As String)
         m_Path1 = value
      End Set
   End Property

   Public Property Path2() As String
      Get
         Return m_Path2
      End Get
      Set(ByVal value As String)
         m_Path2 = value
      End Set
   End Property

   Public Property FieldName() As String
      Get
         Return m_FieldName
      End Get
      Set(ByVal value As String)
         m_FieldName = value
      End Set
   End Property

   Public Property FileName1() As String
      Get
         Return m_FileName1
      End Get
      Set(ByVal value As String)
         m_FileName1 = value
      End Set
   End Property


   Public Property FileName2() As String
      Get
         Return m_FileName2
      End Get
      Set(ByVal value As String)
         m_FileName2 = value
      End Set
   End Property

   Public Property Subfolder1() As String
      Get
         Return m_Subfolder1
      End Get
      Set(ByVal value As String)
         m_Subfolder1 = value
      End Set
   End Property

   Public Property Subfolder2() As String
      Get
         Return m_Subfolder2
      End Get
      Set(ByVal value As String)
         m_Subfolder2 = value
      End Set
   End Property

   Public Property ConflictFileName As String
      Get
         Return m_ConflictFileName
      End Get
      Set(ByVal value As String)
         m_ConflictFileName = value
      End Set
   End Property

   ''' <summary>
   ''' The four resolution flags are separate public fields, and each defaults to False. Setting one
   ''' neither sets nor clears the others, so Resolved is not implied by the more specific flags.
   ''' </summary>
   Public Resolved As Boolean = False
   Public ResolvedByCorrection As Boolean = False
   Public ResolvedByDeletion As Boolean = False
   Public ResolvedIndirect As Boolean = False

   ''' <summary>
   ''' Id is a free string. This class enforces no uniqueness or format on it.
   ''' </summary>
   Private m_Id As String
   Public Property Id() As String
      Get
         Return m_Id
      End Get
      Set(ByVal Value As String)
         m_Id = Value
      End Set
   End Property

End Class
