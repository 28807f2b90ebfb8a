' Keeps a most-recently-used list of texts for the combo box. StoreCurrentText runs when Text is
' set at run time or Enter is pressed; it moves the current text to the front of m_MRU and
' rebuilds ValueList's items from the first m_CapacityUsed entries. Capacity limits how many
' entries are kept.
Imports System.Windows.Forms

Public Class ComboMRU

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

  Public Overrides Property Text() As String
    Get
      Return MyBase.Text
    End Get
    Set(ByVal Value As String)
      MyBase.Text = Value
      If Not Me.DesignMode Then
        StoreCurrentText()
      End If
    End Set
  End Property

  Private m_Capacity As Integer = 10
  Public Property Capacity() As Integer
    Get
      Return m_Capacity
    End Get
    Set(ByVal value As Integer)
      ' Capacity is clamped to 1..100, so 0 becomes 1 and 250 becomes 100; if the count in use
      ' exceeds the new capacity, it is cut down to match.
      If value < 1 Then
        value = 1
      End If
      If value > 100 Then
        value = 100
      End If
      m_Capacity = value
      ReDim Preserve m_MRU(m_Capacity)
      If m_CapacityUsed > m_Capacity Then
        m_CapacityUsed = m_Capacity
      End If
    End Set
  End Property

  Private m_CapacityUsed As Integer = 0

  Private m_MRU(10) As String

  Private Sub ComboMRU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Enter Then
      StoreCurrentText()
    End If
  End Sub


  Public Sub StoreCurrentText()
    Dim foundAt As Integer = -1
    Dim i As Integer
    For i = 0 To m_CapacityUsed - 1
      If (m_MRU(i) = Text) Then
        foundAt = i
        Exit For
      End If
    Next i
    ' A new text takes a free slot, or when the list is full the oldest entry is shifted off the
    ' end. A repeated text shifts only the entries above it, overwriting its old slot, so
    ' ["b","a","c"] with "c" becomes ["c","b","a"].
    If foundAt = -1 Then
      Dim iStart As Integer
      If m_CapacityUsed < m_Capacity Then
        iStart = m_CapacityUsed
        m_CapacityUsed = m_CapacityUsed + 1
      Else
        iStart = m_CapacityUsed - 1
      End If
      For i = iStart To 1 Step -1
        m_MRU(i) = m_MRU(i - 1)
      Next i
    Else
      For i = foundAt To 1 Step -1
        m_MRU(i) = m_MRU(i - 1)
      Next i
    End If
    m_MRU(0) = Text
    ValueList.ValueListItems.Clear()
    For i = 0 To m_CapacityUsed - 1
      ValueList.ValueListItems.Add(m_MRU(i))
    Next
  End Sub

  Private m_Appname As String
  Private m_Section As String

End Class
