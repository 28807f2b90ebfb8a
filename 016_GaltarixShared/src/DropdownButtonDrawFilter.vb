Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors

Public Class DropdownButtonDrawFilter
    Implements IUIElementDrawFilter

#Region "IUIElementDrawFilter Interface Implementation"

    ' Returning back the elements that need to be drawn using the 
    ' filter class.
    Public Function GetPhasesToFilter(ByRef drawParams As UIElementDrawParams) As DrawPhase Implements IUIElementDrawFilter.GetPhasesToFilter
        If TypeOf drawParams.Element Is SplitButtonUIElement Or TypeOf drawParams.Element Is SplitButtonDropDownUIElement Then
            Return DrawPhase.AfterDrawElement
        End If
        Return DrawPhase.None
    End Function

    ' Responsible for drawing and filtering the elements that are to be drawn. 
    ' Drawing just the DropDown button element and retaining others.
    Public Function DrawElement(ByVal drawPhase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean Implements IUIElementDrawFilter.DrawElement

        If DrawPhase.AfterDrawElement = drawPhase Then

            Dim e As ButtonUIElementBase = CType(drawParams.Element, ButtonUIElementBase)

            If Nothing IsNot e Then
                Dim btn As UltraDropDownButton = CType(drawParams.ControlElement.Control, UltraDropDownButton)

                Dim state As UIElementButtonState = e.ButtonState

                ' as we draw this button with two styles, adjust for the differences here 
                ' for the display style
                Dim right As Boolean = btn.Style = SplitButtonDisplayStyle.Normal

                ' we only need to draw the dropdown if its not in the down state
                If Not btn.IsDroppedDown And Not e.IsMouseOver Then
                    Dim doDraw As Boolean = True
                    If right Then
                        Dim f As ButtonUIElementBase
                        If TypeOf drawParams.Element Is SplitButtonUIElement Then
                            f = CType(drawParams.Element.Parent.GetDescendant(GetType(SplitButtonDropDownUIElement)), ButtonUIElementBase)
                        Else
                            f = CType(drawParams.Element.Parent.GetDescendant(GetType(SplitButtonUIElement)), ButtonUIElementBase)
                        End If

                        ' then check the parts for pressed states
                        If Not e.IsMouseDown AndAlso Not f.IsMouseDown Then
                            ' if neither part is pressed, draw the element hot tracking
                            state = state Or UIElementButtonState.HotTracked
                        Else
                            ' if one of them is down, then lets not draw the hot tracking 
                            doDraw = False
                        End If
                    End If

                    If doDraw Then

                        XPThemes.ToolBar.DrawToolbarButton(right, ((Not right) Or TypeOf drawParams.Element Is SplitButtonDropDownUIElement), state, _
                                                           drawParams, drawParams.Element.Rect, drawParams.InvalidRect)

                    End If
                End If

            End If

        End If

        Return False
    End Function

#End Region

End Class
