Option Strict Off
Option Explicit On

Imports Galtarix.Cascade
Imports A2iAZoneLoc = Galtarix.Cascade.A2iAZoneLoc
Imports XDoc = Galtarix.Cascade.XDoc
Imports Project = Galtarix.Cascade.Project
Imports AFP = Galtarix.Cascade.AutoFormsPreProc
Imports MpsForms = Galtarix.Memphis.Forms
Imports System.IO
Imports Galtarix.Shared.modMain

''' <summary>
''' The background removal of the A2iA zone locator: for each page of the class's reference sample it writes the
''' definition BR_&lt;locator GUID&gt;_&lt;page&gt;.mfd beside the samples, built from the page's segmentation definition
''' (Seg_&lt;page&gt;.mfd) and the zones of the page that perform background removal.
''' </summary>
Public Class clsBR

    ''' <summary>
    ''' Millimetres per inch: zone coordinates are converted to pixels as mm * dpi / 25.4.
    ''' </summary>
    Private Const CONST_INCH As Double = 25.4

    Private m_Project As Project.CscProject
    Private m_Class As Project.CscClass
    Private m_ZoneLoc As A2iAZoneLoc.CscA2iAZoneLocator
    Private m_dlgLocZone As dlgLocZone

    Public Sub New(ByVal Project As Project.CscProject, ByVal oClass As Project.CscClass, ByVal ZoneLoc As A2iAZoneLoc.CscA2iAZoneLocator, ByVal dlgLocZone As dlgLocZone)
        m_Project = Project
        m_Class = oClass
        m_ZoneLoc = ZoneLoc
        m_dlgLocZone = dlgLocZone
    End Sub

    Public Sub Save()
        If m_Project Is Nothing Then Exit Sub
        If m_Class Is Nothing Then Exit Sub
        If m_Project.GetSampleDocCount(m_Class.Name) = 0 Then Exit Sub

        Dim SamplePath As String = m_dlgLocZone.GetSamplePath(m_Class)
        Dim Reference As XDoc.CscXDocument = m_Project.GetSampleDoc(m_Class.Name, 0)

        For MP As Integer = 0 To Reference.CDoc.Pages.Count - 1
            Save(SamplePath, Reference, MP)
        Next MP
        ' The last page
        Save(SamplePath, Reference, -1)
    End Sub

    ''' <summary>
    ''' MP is a page index or -1 for the last page; without a segmentation definition for the page the old BR file is
    ''' removed and none is written.
    ''' </summary>
    Private Sub Save(ByVal SamplePath As String, ByVal XDoc As XDoc.CscXDocument, ByVal MP As Integer)
        Dim TXTMP As String = m_dlgLocZone.PageToString(MP)
        Dim Sfile As String = SamplePath & "\BR_" & m_ZoneLoc.GUID & "_" & TXTMP & ".mfd"
        If File.Exists(Sfile) Then
            Try
                File.Delete(Sfile)
            Catch ex As Exception
                MessageBox.Show(ex.Message, AppTitle)
            End Try
        End If

        Dim FD As MpsForms.MpsFormDef = Nothing
        Try
            If File.Exists(SamplePath & "\Seg_" & TXTMP & ".mfd") Then
                FD = New MpsForms.MpsFormDef
                FD.Load(SamplePath & "\Seg_" & TXTMP & ".mfd")
            End If
        Catch ex As Exception
            FD = Nothing
        End Try
        If FD Is Nothing Then Exit Sub

        Dim SegAFP As AFP.CscAutoFormsPreprocessing = Nothing
        For k As Integer = 0 To FD.Preprocessing.GetPrepMethodCount - 1
            Dim PrepMethod As MpsForms.IMpsFormPreprocessingMethod = FD.Preprocessing.GetPrepMethod(k)
            If PrepMethod.Name = "AutoFormsPrep" Then
                SegAFP = PrepMethod
                Exit For
            End If
        Next k
        If SegAFP Is Nothing Then Exit Sub

        Dim FDBR As New MpsForms.MpsFormDef
        Dim BRPrepAFP As New AFP.CscAutoFormsPreprocessing
        FDBR.Preprocessing.AddPrepMethod(BRPrepAFP)

        Dim IMG As Image.CscImage = XDoc.CDoc.Pages.ItemByIndex(m_dlgLocZone.PageToInt(XDoc, MP)).GetImage()
        For k As Integer = 0 To m_ZoneLoc.Zones.Count - 1
            Dim Zone As A2iAZoneLoc.CscA2iAZoneLocZone = m_ZoneLoc.Zones(k)
            If Zone.PageNr = MP And Zone.PerformBR Then
                Dim Left As Integer = CInt(Zone.Left * IMG.XResolution / CONST_INCH)
                Dim Top As Integer = CInt(Zone.Top * IMG.YResolution / CONST_INCH)
                Dim Right As Integer = Left + CInt(Zone.Width * IMG.XResolution / CONST_INCH) - 1
                Dim Bottom As Integer = Top + CInt(Zone.Height * IMG.YResolution / CONST_INCH) - 1
                ' Each side to be fitted grows by a quarter of the width or half the height, within the image.
                Dim Width As Integer = Right - Left + 1
                Dim Height As Integer = Bottom - Top + 1
                If Zone.ABFLeft Then Left = Math.Max(0, CInt(Left - Width / 4))
                If Zone.ABFRight Then Right = Math.Min(IMG.Width - 1, CInt(Right + Width / 4))
                If Zone.ABFTop Then Top = Math.Max(0, CInt(Top - Height / 2))
                If Zone.ABFBottom Then Bottom = Math.Min(IMG.Height - 1, CInt(Bottom + Height / 2))
                BRPrepAFP.BDZAdd(SegAFP, Left, Top, Right - Left + 1, Bottom - Top + 1)
            End If
        Next k

        ' The BR definition reuses the segmentation definition's registration.
        FDBR.Registration = FD.Registration
        Try
            FDBR.FileName = Sfile
            FDBR.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message, AppTitle)
        End Try
    End Sub

End Class
