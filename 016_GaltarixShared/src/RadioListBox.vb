''' <summary>
''' A list box whose items are drawn as radio buttons: the selected item is the checked one.
''' </summary>
Public Class RadioListBox
    Inherits ListBox

    Public Sub New()
        ' Without owner drawing, the list box would never call OnDrawItem for its items.
        DrawMode = DrawMode.OwnerDrawFixed
    End Sub

    Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
        e.DrawBackground()
        ' The index can be -1 when there are no items; only the background is drawn then.
        If e.Index >= 0 AndAlso e.Index < Items.Count Then
            Dim glyph As Size = RadioButtonRenderer.GetGlyphSize(e.Graphics, VisualStyles.RadioButtonState.UncheckedNormal)
            Dim state As VisualStyles.RadioButtonState = If(e.Index = SelectedIndex, VisualStyles.RadioButtonState.CheckedNormal, VisualStyles.RadioButtonState.UncheckedNormal)
            ' Centres the glyph in the row: a 16-pixel row with a 13-pixel glyph puts it 1 pixel
            ' down.
            RadioButtonRenderer.DrawRadioButton(e.Graphics, New Point(e.Bounds.Left + 1, e.Bounds.Top + (e.Bounds.Height - glyph.Height) \ 2), state)
            TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), Font, New Point(e.Bounds.Left + glyph.Width + 4, e.Bounds.Top), ForeColor)
        End If
        ' The base call still raises DrawItem for outside handlers.
        MyBase.OnDrawItem(e)
    End Sub
End Class
