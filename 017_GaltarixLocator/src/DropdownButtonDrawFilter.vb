''' <summary>
''' Paints the background of both halves of an Infragistics split drop-down button with the themed
''' toolbar-button look, before the control draws its own back color. GetPhasesToFilter admits only
''' the main and drop-down parts, and only for the BeforeDrawBackColor phase, so DrawElement only
''' acts on those elements. DrawElement paints only while the menu is closed and the pointer is not
''' over that part. It always returns False, so the control's normal drawing still follows.
''' </summary>
Class DropdownButtonDrawFilter
    Implements Infragistics.Win.IUIElementDrawFilter

#Region "IUIElementDrawFilter Members"

    Public Function GetPhasesToFilter(ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Infragistics.Win.DrawPhase Implements Infragistics.Win.IUIElementDrawFilter.GetPhasesToFilter

        ' Both halves are filtered so they are painted the same way; every other element gets None
        ' and is left alone.
        If TypeOf drawParams.Element Is Infragistics.Win.Misc.SplitButtonUIElement _
            Or TypeOf drawParams.Element Is Infragistics.Win.Misc.SplitButtonDropDownUIElement Then
            Return Infragistics.Win.DrawPhase.BeforeDrawBackColor
        End If

        Return Infragistics.Win.DrawPhase.None

    End Function

    Public Function DrawElement(ByVal drawPhase As Infragistics.Win.DrawPhase, ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Boolean Implements Infragistics.Win.IUIElementDrawFilter.DrawElement

        If drawPhase = Infragistics.Win.DrawPhase.BeforeDrawBackColor Then

            Dim uiElement As Infragistics.Win.ButtonUIElementBase = CType(drawParams.Element, Infragistics.Win.ButtonUIElementBase)

            If uiElement Is Nothing Then
            Else

                Dim splitDropDownButton As Infragistics.Win.Misc.UltraDropDownButton
                Dim buttonState As Infragistics.Win.UIElementButtonState

                ' The hosting control is assumed to be an UltraDropDownButton, since the cast
                ' throws for any other control.
                splitDropDownButton = CType(drawParams.ControlElement.Control, Infragistics.Win.Misc.UltraDropDownButton)
                buttonState = uiElement.ButtonState

                Dim isFlat As Boolean = (splitDropDownButton.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.Normal)
                ' Painting happens only when the button is idle; when it is dropped down or
                ' hovered, the control's own highlight is drawn instead.
                Dim drawBg As Boolean = (Not splitDropDownButton.IsDroppedDown) And (Not uiElement.IsMouseOver)

                If drawBg Then

                    Dim drawMainBg As Boolean = True

                    If isFlat Then

                        Dim getOtherElement As Infragistics.Win.ButtonUIElementBase

                        If TypeOf drawParams.Element Is Infragistics.Win.Misc.SplitButtonUIElement Then
                            ' The sibling half is found under the shared parent, so pressing
                            ' either half stops the background from being painted on both.
                            getOtherElement = CType(drawParams.Element.Parent.GetDescendant(GetType(Infragistics.Win.Misc.SplitButtonDropDownUIElement)), Infragistics.Win.ButtonUIElementBase)
                        Else
                            getOtherElement = CType(drawParams.Element.Parent.GetDescendant(GetType(Infragistics.Win.Misc.SplitButtonUIElement)), Infragistics.Win.ButtonUIElementBase)
                        End If

                        ' For example, with Normal style, the menu closed and nothing pressed,
                        ' MouseOver is added to the state, so the flat button looks hovered while
                        ' idle.
                        If (Not uiElement.IsMouseDown) AndAlso (Not getOtherElement.IsMouseDown) Then
                            buttonState = buttonState Or Infragistics.Win.UIElementButtonState.MouseOver
                        Else
                            drawMainBg = False
                        End If

                    End If

                    If drawMainBg Then
                        ' The second argument is False only for the main half in Normal style, and
                        ' True for the drop-down half or any other style.
                        Infragistics.Win.XPThemes.ToolBar.DrawToolbarButton(isFlat, _
                                                                            Not isFlat Or (TypeOf drawParams.Element Is Infragistics.Win.Misc.SplitButtonDropDownUIElement), _
                                                                            buttonState, _
                                                                            drawParams, _
                                                                            drawParams.Element.Rect, _
                                                                            drawParams.InvalidRect)
                    End If

                End If

            End If

        End If

        ' False lets the framework go on with its default drawing for this phase.
        Return False

    End Function

#End Region

End Class
