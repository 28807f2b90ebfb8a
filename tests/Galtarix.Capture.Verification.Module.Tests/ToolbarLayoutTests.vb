Imports System.Drawing
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Win32

Partial Public Class VerificationModuleTests

    ''' <summary>
    ''' Behind the licence check, the window as it opens to wait for a batch, maximized (made as large as the screen:
    ''' Xvfb has no window manager to do it): the menu bar and the six toolbars of its top dock area lie side by side or
    ''' in rows, no tool over another; a menu of the menu bar opens under its button.
    ''' </summary>
    <Fact>
    Public Sub MaximizedWindow_NoToolLiesOverAnother()
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0\BatchSettings")
            key.SetValue("PollToOpenBatch", "1")
        End Using
        Dim tools As New List(Of Rectangle)
        Dim under As Point, menuAt As Point

        BehindTheLicenceCheck()
        Using Main.BatchManager
            RunWindow(New List(Of String),
                Function()
                    Dim window As frmVerification = Main.m_ofrmVerification
                    If Not window.Visible Then Return False
                    If window.Bounds <> Screen.FromControl(window).WorkingArea Then
                        window.Bounds = Screen.FromControl(window).WorkingArea
                        Return False
                    End If
                    For Each strip As ToolStrip In window._frmValidation_Toolbars_Dock_Area_Top.Controls.OfType(Of ToolStrip)()
                        ' A tool to be shown that lies in the overflow menu is not on the bar.
                        tools.AddRange(From tool As ToolStripItem In strip.Items Where tool.Available Select If(tool.Visible, strip.RectangleToScreen(tool.Bounds), Rectangle.Empty))
                    Next
                    Dim button As ToolStripItem = window._frmValidation_Toolbars_Dock_Area_Top.Controls.OfType(Of ToolStrip)().SelectMany(Function(strip) strip.Items.Cast(Of ToolStripItem)()).First(Function(tool) TypeOf tool.Tag Is PopupMenuTool)
                    under = button.Owner.PointToScreen(New Point(button.Bounds.Left, button.Bounds.Bottom))
                    button.PerformClick()
                    Dim menu = DirectCast(GetType(PopupMenuTool).GetField("menu", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(window.Toolbars.Tools(CType(button.Tag, ToolBase).Key)), ToolStripDropDown)
                    menuAt = menu.Location
                    menu.Close()
                    Return True
                End Function)
        End Using

        Assert.True(tools.Count > 20, tools.Count & " tools")
        Assert.DoesNotContain(Rectangle.Empty, tools)
        For Each tool As Rectangle In tools
            Assert.Equal({tool}, tools.Where(Function(other) other.IntersectsWith(tool)))
        Next
        Assert.Equal(under, menuAt)
    End Sub

End Class
