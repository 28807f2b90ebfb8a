''' <summary>
''' A filter to routes the <see cref="System.Windows.Forms.Message"/> that comes to the source window
''' to the target window <see cref="System.Windows.Forms.NativeWindow"/>. 
''' </summary>
''' <remarks>
''' When creating a new instance, assign the target window for the messages.
''' When a specified message arrives at the source window, 
''' the <see cref="System.Windows.Forms.Message"/> will be forwarded to the target window.
''' </remarks>
Public Class MessageRouter
    Inherits System.Windows.Forms.NativeWindow
    Implements IDisposable

    Private m_hwndTarget As IntPtr
    Private m_routeCondition As MessageRouter.RouteCondition
    Private m_messages As List(Of Integer)

    Public Delegate Function RouteCondition() As Boolean
    ''' <summary>
    ''' Create a message router.
    ''' </summary>
    ''' <param name="hwndSource">Handle of the source window</param>
    ''' <param name="hwndTarget">Handle of the target window</param>
    ''' <param name="messages">Messages to be routed</param>
    ''' <param name="routeCondition">Condition under which the message will be routed</param>
    Public Sub New(ByVal hwndSource As IntPtr, ByVal hwndTarget As IntPtr, ByVal messages As IEnumerable(Of Integer), ByVal routeCondition As RouteCondition)
        m_hwndTarget = hwndTarget
        m_routeCondition = routeCondition
        ' Copied, so later changes to the caller's sequence do not change which messages are
        ' routed.
        m_messages = New List(Of Integer)(messages)
        ' Subclasses the source window: all its messages pass through WndProc until ReleaseHandle
        ' is called.
        AssignHandle(hwndSource)
    End Sub

    ''' <summary>
    ''' Override the WndProc to intercept the message and route it
    ''' </summary>
    ''' <param name="m">Message to be checked</param>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The condition is evaluated only for listed messages, and on every such message. A routed
        ' message never reaches the source window, and its sender receives a zero result, because
        ' m.Result is not set.
        If m_messages.Contains(m.Msg) AndAlso m_routeCondition.Invoke Then
            ' It is a message that needs to be routed
            '  Route the message to the target
            SendMessage(m_hwndTarget, m.Msg, m.WParam, m.LParam)
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    ''' <summary>
    ''' Restores the source window's original procedure; the window itself is not destroyed.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ReleaseHandle()
    End Sub

    ''' <summary>
    ''' Use this call to send a Windows message to a window.  It is used here for routing 
    ''' the message to the target window.
    ''' </summary>
    ''' <param name="hWnd">Handle of window where we want to send the message.</param>
    ''' <param name="Msg">Windows Message (ex. WM_CHAR)</param>
    ''' <param name="wParam">Windows Message's wParam value.</param>
    ''' <param name="lParam">Windows Message's lParam value.</param>
    Private Declare Auto Function SendMessage Lib "user32.dll" _
        (ByVal hWnd As IntPtr, ByVal Msg As Int32, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
End Class
