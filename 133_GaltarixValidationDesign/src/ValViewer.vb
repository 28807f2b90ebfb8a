Imports System.Windows.Forms
Imports System.Drawing
Imports Galtarix.Cascade.Project

Public Class ValViewer
	Inherits ValItem
       ''' <summary>
       ''' Stays Nothing until SetValidationViewer is called, and the change handlers skip syncing
       ''' until then. SaveDimensions expects it to be set already.
       ''' </summary>
       Private _cscValidationViewer As CscValidationViewer


       Public Overrides Sub SaveDimensions(ByVal scrollX As Integer, ByVal scrollY As Integer, ByVal panelwidth As Integer, ByVal panelHeight As Integer)
           'Just save the control's settings

           'Store the current control location and size in the validation viewer
           _cscValidationViewer.Left = Left - scrollX
           ' Storing positions without the scroll offset keeps them the same however far the
           ' panel is scrolled.
           _cscValidationViewer.Top = Top - scrollY

           _cscValidationViewer.Width = Width
           _cscValidationViewer.Height = Height

           _cscValidationViewer.RightGap = panelwidth - Width
           _cscValidationViewer.BottomGap = panelHeight - Height

           'Fire the modified event - because physical attributes have changed.
           FireModified()
       End Sub

       Public Sub SetValidationViewer(ByVal oValViewer As Galtarix.Cascade.Project.CscValidationViewer)

           _cscValidationViewer = oValViewer
           InitFromViewer()
       End Sub

       Public Function GetValidationViewer() As Galtarix.Cascade.Project.CscValidationViewer


           Return _cscValidationViewer
       End Function

       Public Overrides Sub SetDimensions()
           If _cscValidationViewer Is Nothing Or Parent Is Nothing Then Return


           ' AutoScrollPosition is negative once the panel is scrolled. For example, scrolled
           ' down 100 with Top = 20 stores 20 - (-100) = 120. DirectCast throws if the parent is
           ' not a Panel.
           _cscValidationViewer.Left = Left - DirectCast(Parent, Panel).AutoScrollPosition.X
           _cscValidationViewer.Top = Top - DirectCast(Parent, Panel).AutoScrollPosition.Y
       End Sub

       Private Sub ValViewer_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
           'If anything has changed then keep the physical location properties in sync
           If _cscValidationViewer Is Nothing Or Parent Is Nothing Then Return

           _cscValidationViewer.Left = Left - DirectCast(Parent, Panel).AutoScrollPosition.X
           _cscValidationViewer.Top = Top - DirectCast(Parent, Panel).AutoScrollPosition.Y


       End Sub

	Private Sub ValViewer_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
		'If anything has changed then keep the physical size properties in sync

           If _cscValidationViewer Is Nothing Then Return

           ' Size needs no scroll adjustment, so the parent is not checked here.
           _cscValidationViewer.Width = Width
           _cscValidationViewer.Height = Height

	End Sub

	
	Private Sub InitFromViewer()
           If _cscValidationViewer Is Nothing Then Return
           lblFieldname.Text = _cscValidationViewer.FieldName
	End Sub

       Public Sub New(ByVal gridSize As Integer, Optional ByVal bSelected As TriState = TriState.UseDefault)

           Me.GridSize = gridSize

           ' This call is required by the Windows Form Designer.
           InitializeComponent()

           InitFromViewer()

           'Build the grab handles
           CreateGrabHandles()

           ' UseDefault leaves the base selection state untouched. True and False are applied
           ' explicitly.
           If Not bSelected = TriState.UseDefault Then
               SetSelected(bSelected, True)
           End If

       End Sub

   End Class
