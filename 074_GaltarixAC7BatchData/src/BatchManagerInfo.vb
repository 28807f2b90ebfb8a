''' <summary>
''' Information about the connected user.
''' </summary>
Public Class BatchManagerInfo
   ' Used to determine the logged in windows user
   Private m_sWindowsUserName As String = String.Empty
   ' Used as the display name for action processing
   Private m_sUserName As String = String.Empty
   ' Used as the user name for stamp processing
   Private m_sUserID As String = String.Empty

   ''' <summary>
   ''' All three names start as String.Empty rather than Nothing, so readers get an empty string
   ''' until a setter runs.
   ''' </summary>
   Public ReadOnly Property UserName() As String
      <System.Diagnostics.DebuggerStepThrough()> Get
         Return m_sUserName
      End Get
   End Property

   ''' <summary>
   ''' The setters are Friend, so only this assembly can change the names. Other callers can only
   ''' read them.
   ''' </summary>
   Friend Sub SetUserName(ByVal sValue As String)
      m_sUserName = sValue
   End Sub

   Public ReadOnly Property UserID() As String
      <System.Diagnostics.DebuggerStepThrough()> Get
         Return m_sUserID
      End Get
   End Property

   Friend Sub SetUserID(ByVal sValue As String)
      m_sUserID = sValue
   End Sub

   Public ReadOnly Property WindowsUserName() As String
      <System.Diagnostics.DebuggerStepThrough()> Get
         Return m_sWindowsUserName
      End Get
   End Property

   Friend Sub SetWindowsUserName(ByVal sValue As String)
      m_sWindowsUserName = sValue
   End Sub
End Class
