' Keeps a two-stack undo/redo history of edits to verification items. Each entry snapshots an
' item's text before and after an edit, its Verified flag, position, size, page and a cursor
' position. Push records a new edit and empties the redo side. Undo and Redo move one entry
' between the stacks and write its stored state back onto the live item, which is held by
' reference and changed in place. Every method that changes a stack raises StackChanged, so
' listeners can re-query CanUndo and CanRedo.
Option Explicit On

Friend Class UndoStack
    ''' <summary>
    ''' The top of m_UndoStack is the most recent edit, and the top of m_RedoStack is the most
    ''' recently undone one.
    ''' </summary>
    Private m_UndoStack As Stack

    Private m_RedoStack As Stack

    ''' <summary>
    ''' Only UndoText and RedoText differ between the two directions; the geometry, page and
    ''' Verified values are captured once at Push and written back by both ApplyUndo and ApplyRedo.
    ''' </summary>
    Private Class UndoItem
        Dim m_Left As Integer
        Dim m_Top As Integer
        Dim m_Width As Integer
        Dim m_Height As Integer
        Dim m_Page As Integer
        Dim m_UndoText As String
        Dim m_RedoText As String
        Dim m_VerificationItem As Cascade.XDoc.ICscXDocVerificationItem
        Dim m_bVerified As Boolean
        ''' <summary>
        ''' Each apply shifts this value, so it alternates between two values as the entry moves
        ''' between the stacks.
        ''' </summary>
        Dim m_CursorPosition As Integer

        Public Property CursorPosition() As Integer
            Get
                Return m_CursorPosition
            End Get
            Set(ByVal Value As Integer)
                m_CursorPosition = Value
            End Set
        End Property

        Public Property Left() As Integer
            Get
                Return m_Left
            End Get
            Set(ByVal Value As Integer)
                m_Left = Value
            End Set
        End Property

        Public Property Top() As Integer
            Get
                Return m_Top
            End Get
            Set(ByVal Value As Integer)
                m_Top = Value
            End Set
        End Property

        Public Property Width() As Integer
            Get
                Return m_Width
            End Get
            Set(ByVal Value As Integer)
                m_Width = Value
            End Set
        End Property

        Public Property Height() As Integer
            Get
                Return m_Height
            End Get
            Set(ByVal Value As Integer)
                m_Height = Value
            End Set
        End Property

        Public Property Page() As Integer
            Get
                Return m_Page
            End Get
            Set(ByVal Value As Integer)
                m_Page = Value
            End Set
        End Property

        Public Property UndoText() As String
            Get
                Return m_UndoText
            End Get
            Set(ByVal Value As String)
                m_UndoText = Value
            End Set
        End Property

        Public Property RedoText() As String
            Get
                Return m_RedoText
            End Get
            Set(ByVal Value As String)
                m_RedoText = Value
            End Set
        End Property

        Public Property Verified() As Boolean
            Get
                Return m_bVerified
            End Get
            Set(ByVal Value As Boolean)
                m_bVerified = Value
            End Set
        End Property

        Public Property VerificationItem() As Cascade.XDoc.ICscXDocVerificationItem
            Get
                Return m_VerificationItem
            End Get
            Set(ByVal Value As Cascade.XDoc.ICscXDocVerificationItem)
                m_VerificationItem = Value
            End Set
        End Property

    End Class

    Public Sub New()
        m_UndoStack = New Stack
        m_RedoStack = New Stack
    End Sub

	Public Event StackChanged()

	''' <summary>
	''' oVerItem must not be Nothing, because its properties are read at once. Clearing the redo
	''' stack after the push makes a new edit end any chain of redos.
	''' </summary>
	Public Sub Push(ByVal oVerItem As Cascade.XDoc.ICscXDocVerificationItem, ByVal UndoText As String, ByVal RedoText As String, ByVal CursorPosition As Integer)
        Dim oUI As New UndoItem
        oUI.CursorPosition = CursorPosition
        oUI.UndoText = UndoText
        oUI.RedoText = RedoText
		oUI.Verified = oVerItem.Verified
		oUI.VerificationItem = oVerItem
		oUI.Left = oVerItem.Left
		oUI.Top = oVerItem.Top
		oUI.Width = oVerItem.Width
		oUI.Height = oVerItem.Height
		oUI.Page = oVerItem.PageIndex
        m_UndoStack.Push(oUI)
        m_RedoStack.Clear()
        RaiseEvent StackChanged()
    End Sub

    ''' <summary>
    ''' Removes every entry whose item is a table cell in row RowIndex; non-cell items and cells of
    ''' other rows stay. Popping everything into oTmpStack reverses the order, and popping it back
    ''' restores it, so the surviving entries keep their sequence. The redo history is dropped
    ''' whole, not filtered.
    ''' </summary>
    Public Sub DeleteCells(ByVal RowIndex As Integer)
        Dim oTmpStack As Stack
        oTmpStack = New Stack
        Dim oUI As UndoItem
        Dim bDelete As Boolean
        Do While m_UndoStack.Count > 0
            oUI = CType(m_UndoStack.Pop, UndoItem)
            bDelete = False
            If (oUI.VerificationItem.IsCell) Then
                Dim Cell As Cascade.XDoc.CscXDocTableCell
                Cell = CType(oUI.VerificationItem, Cascade.XDoc.CscXDocTableCell)
                If (Cell.RowIndex = RowIndex) Then
                    bDelete = True
                End If
            End If
            If (Not (bDelete)) Then
                oTmpStack.Push(oUI)
            End If
        Loop
        m_UndoStack.Clear()
        Do While oTmpStack.Count > 0
            oUI = CType(oTmpStack.Pop, UndoItem)
            m_UndoStack.Push(oUI)
        Loop
        m_RedoStack.Clear()
        RaiseEvent StackChanged()
    End Sub

    ''' <summary>
    ''' Returns Nothing, raises no event and leaves OldCursorPosition untouched when the stack is
    ''' empty. OldCursorPosition is read before ApplyUndo shifts the stored cursor.
    ''' </summary>
    Public Function Undo(ByRef OldCursorPosition As Integer) As Cascade.XDoc.ICscXDocVerificationItem
        If m_UndoStack.Count = 0 Then
            Return Nothing
        End If
        Dim oUI As UndoItem
        oUI = CType(m_UndoStack.Pop(), UndoItem)
        m_RedoStack.Push(oUI)
        OldCursorPosition = oUI.CursorPosition
        ApplyUndo(oUI)
        RaiseEvent StackChanged()
        Return oUI.VerificationItem
    End Function

    Private Sub ApplyUndo(ByVal oUI As UndoItem)
        Dim nLengthDifference As Integer
        ' This must be measured before the text is overwritten. Example: stored cursor 5, current
        ' text "abcd" (4) and UndoText "ab" (2) give -2, so the stored cursor becomes 7, which
        ' Redo later returns.
        nLengthDifference = oUI.UndoText.Length - oUI.VerificationItem.Text.Length

        oUI.VerificationItem.Text = oUI.UndoText
        oUI.VerificationItem.Verified = oUI.Verified
        oUI.VerificationItem.Left = oUI.Left
        oUI.VerificationItem.Top = oUI.Top
        oUI.VerificationItem.Width = oUI.Width
        oUI.VerificationItem.Height = oUI.Height
        oUI.VerificationItem.PageIndex = oUI.Page
        oUI.CursorPosition = oUI.CursorPosition - nLengthDifference
    End Sub

    Private Sub ApplyRedo(ByVal oUI As UndoItem)
        Dim nLengthDifference As Integer
        ' Continuing the ApplyUndo example, RedoText "abcd" (4) against the current "ab" (2) gives
        ' 2, so the stored cursor goes from 7 back to 5.
        nLengthDifference = oUI.RedoText.Length - oUI.VerificationItem.Text.Length

        oUI.VerificationItem.Text = oUI.RedoText
        oUI.VerificationItem.Verified = oUI.Verified
        oUI.VerificationItem.Left = oUI.Left
        oUI.VerificationItem.Top = oUI.Top
        oUI.VerificationItem.Width = oUI.Width
        oUI.VerificationItem.Height = oUI.Height
        oUI.VerificationItem.PageIndex = oUI.Page
        oUI.CursorPosition = oUI.CursorPosition - nLengthDifference
    End Sub

    ''' <summary>
    ''' Both ByRef outputs are read before ApplyRedo runs; RedoVerified is the flag captured at
    ''' Push, the same value ApplyRedo writes to the item.
    ''' </summary>
    Public Function Redo(ByRef RedoCursorPosition As Integer, ByRef RedoVerified As Boolean) As Cascade.XDoc.ICscXDocVerificationItem
        If m_RedoStack.Count = 0 Then
            Return Nothing
        End If
        Dim oUI As UndoItem
        oUI = CType(m_RedoStack.Pop(), UndoItem)
        m_UndoStack.Push(oUI)
        RedoCursorPosition = oUI.CursorPosition
        RedoVerified = oUI.Verified
        ApplyRedo(oUI)
        RaiseEvent StackChanged()
        Return oUI.VerificationItem
    End Function

    Public Function CanUndo() As Boolean
        Return m_UndoStack.Count > 0
    End Function

    Public Function CanRedo() As Boolean
        Return m_RedoStack.Count > 0
    End Function

    ''' <summary>
    ''' Clear and ClearRedo raise StackChanged even when nothing was stored; ClearRedo keeps the
    ''' undo side.
    ''' </summary>
    Public Sub Clear()
        m_UndoStack.Clear()
        m_RedoStack.Clear()
        RaiseEvent StackChanged()
    End Sub

    Public Sub ClearRedo()
        m_RedoStack.Clear()
        RaiseEvent StackChanged()
    End Sub
End Class
