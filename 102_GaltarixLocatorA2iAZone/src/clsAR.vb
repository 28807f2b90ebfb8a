Option Strict Off
Option Explicit On

Imports A2iAZoneLoc = Galtarix.Cascade.A2iAZoneLoc
Imports Galtarix.Cascade.Forms
Imports Galtarix.Memphis.Forms
Imports System.IO

''' <summary>
''' The automatic registration of the A2iA zone locator: a page image is matched against the registration of the
''' page's segmentation definition (Seg_&lt;page&gt;.mfd beside the class's samples), so that a zone drawn on the
''' reference is found on the page.
''' </summary>
Public Class clsAR

    Private m_ZoneLoc As A2iAZoneLoc.CscA2iAZoneLocator
    Private m_dlgLocZone As dlgLocZone

    Public Sub New(ByVal ZoneLoc As A2iAZoneLoc.CscA2iAZoneLocator, ByVal dlgLocZone As dlgLocZone)
        m_ZoneLoc = ZoneLoc
        m_dlgLocZone = dlgLocZone
    End Sub

    ''' <summary>
    ''' Gives the registration of the page PageNr (-1: the last page) and its match on the image; both are Nothing when
    ''' registration is off or the page has no segmentation definition.
    ''' </summary>
    Public Sub GetRegistration(ByVal Image As Galtarix.Cascade.Image.CscImage, ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal PageNr As Integer, ByRef AR As CscAutoRegistration, ByRef MatchResult As CscMatchResult)
        AR = Nothing
        MatchResult = Nothing
        If m_ZoneLoc.Registration = A2iAZoneLoc.CscA2iAZoneLocRegType.eA2iAZoneLocRegOff Then Exit Sub
        If m_ZoneLoc.ClassId = 0 OrElse Image Is Nothing Then Exit Sub

        Dim Sfile As String = m_dlgLocZone.GetSamplePath(m_ZoneLoc.ClassId) & "\Seg_" & m_dlgLocZone.PageToString(PageNr) & ".mfd"
        If Not File.Exists(Sfile) Then Exit Sub
        Dim FD As New MpsFormDef
        FD.Load(Sfile)
        AR = New CscAutoRegistration
        FD.Registration.InitializeToAutoRegistration(AR)
        MatchResult = AR.MatchImage(Image)
    End Sub

End Class
