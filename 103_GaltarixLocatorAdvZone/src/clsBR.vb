' Builds and applies per-locator form definitions ("BR" files) kept in the class's sample folder.
' Save walks each page of the class's first sample document, plus a final last-page pass with MP =
' -1. For each, it reads that page's Seg_ form and, if it holds an AutoFormsPrep method, writes
' BR_<GUID>_<page>.mfd with an AutoFormsPrep set up from the locator's zones for that page.
' Process later loads that BR file, registers the page's bitonal image through the locator, and
' runs the file's preprocessing to return the processed image. The dialog given to the constructor
' supplies the sample path and page naming.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade
Imports AdvZoneLoc = Galtarix.Cascade.AdvZoneLoc
Imports XDoc = Galtarix.Cascade.XDoc
Imports Project = Galtarix.Cascade.Project
Imports Forms = Galtarix.Cascade.Forms
Imports Image = Galtarix.Cascade.Image
Imports AFP = Galtarix.Cascade.AutoFormsPreProc
Imports MpsForms = Galtarix.Memphis.Forms
Imports MpsFR = Galtarix.Memphis.FR
Imports System.IO
Imports Galtarix.Shared.modMain

Public Class clsBR

#Region "Members"
    ''' <summary>
    ''' Millimetres per inch: mm * dpi / 25.4 gives pixels, e.g. 10 mm at 300 dpi is 10 * 300 / 25.4
    ''' = 118.1, stored as 118.
    ''' </summary>
    Private Const CONST_INCH As Double = 25.4

    Private m_Project As Project.CscProject
    Private m_Class As Project.CscClass
    Private m_ZoneLoc As AdvZoneLoc.CscAdvZoneLocator
    Private m_dlgLocZone As dlgLocZone

    ''' <summary>
    ''' One slot per page of the first sample document, plus an extra slot at index Pages.Count for
    ''' Seg_Last.mfd. A slot is Nothing when its file is missing or fails to load.
    ''' </summary>
    Private m_FDSeg() As MpsForms.MpsFormDef

#End Region

    Public Sub New(ByVal Project As Project.CscProject, ByVal oClass As Project.CscClass, ByVal ZoneLoc As AdvZoneLoc.CscAdvZoneLocator, ByVal dlgLocZone As dlgLocZone)
        m_Project = Project
        m_Class = oClass
        m_ZoneLoc = ZoneLoc
        m_dlgLocZone = dlgLocZone
    End Sub

    Public Sub LoadSeg()
        Dim FD As MpsForms.MpsFormDef
        Dim Sfile As String
        Dim SamplePath As String
        Dim MP As Integer

        ' Reset to a single Nothing slot, so an early exit leaves no forms from a previous call.
        ReDim m_FDSeg(0)

        If m_Project Is Nothing Then Exit Sub
        If m_Class Is Nothing Then Exit Sub
        If m_Project.GetSampleDocCount(m_Class.Name) = 0 Then Exit Sub

        SamplePath = m_dlgLocZone.GetSamplePath(m_Class)

        With m_Project.GetSampleDoc(m_Class.Name, 0)
            ' An upper bound of Pages.Count gives Count + 1 slots: with 3 pages, indices 0..2 hold
            ' Seg_0..Seg_2 and index 3 holds Seg_Last.
            ReDim m_FDSeg(.CDoc.Pages.Count)

            For MP = 0 To .CDoc.Pages.Count - 1
                ' Load errors are swallowed per page, so one bad file does not stop the remaining
                ' pages.
                Try
                    Sfile = SamplePath & "\Seg_" & MP.ToString & ".mfd"
                    If File.Exists(Sfile) Then
                        FD = New MpsForms.MpsFormDef
                        FD.Load(Sfile)
                    Else
                        FD = Nothing
                    End If
                Catch ex As Exception
                    FD = Nothing
                End Try
                m_FDSeg(MP) = FD
            Next MP

            '---load the SUB Field after the last page
            Try
                Sfile = SamplePath & "\Seg_Last.mfd"
                If File.Exists(Sfile) Then
                    FD = New MpsForms.MpsFormDef
                    FD.Load(Sfile)
                Else
                    FD = Nothing
                End If
            Catch ex As Exception
                FD = Nothing
            End Try
            m_FDSeg(.CDoc.Pages.Count) = FD
        End With
    End Sub

    Public Sub Save()
        If m_Project Is Nothing Then Exit Sub
        If m_Class Is Nothing Then Exit Sub
        If m_Project.GetSampleDocCount(m_Class.Name) = 0 Then Exit Sub

        Dim SamplePath As String
        Dim MP As Integer

        SamplePath = m_dlgLocZone.GetSamplePath(m_Class)

        With m_Project.GetSampleDoc(m_Class.Name, 0)
            For MP = 0 To .CDoc.Pages.Count - 1
                ' Each call fetches sample document 0 again, the same document the With block
                ' reads its page count from.
                Save(SamplePath, m_Project.GetSampleDoc(m_Class.Name, 0), MP)
            Next MP

            '---LAST page
            Save(SamplePath, m_Project.GetSampleDoc(m_Class.Name, 0), -1)
        End With

    End Sub

    ''' <summary>
    ''' MP is a page index, or -1 for the last-page pass. PageToString turns it into the file-name
    ''' suffix and PageToInt into the page whose image is read; both come from the dialog.
    ''' </summary>
    Private Sub Save(ByVal SamplePath As String, ByVal XDoc As XDoc.CscXDocument, ByVal MP As Integer)
        Dim Sfile As String
        Dim AFP As AFP.CscAutoFormsPreprocessing
        Dim FD As MpsForms.MpsFormDef
        Dim FDBR As MpsForms.MpsFormDef
        Dim k As Integer
        Dim Page As Integer
        Dim IMG As Image.CscImage
        Dim PrepMethod As MpsForms.IMpsFormPreprocessingMethod

        Dim TXTMP As String = m_dlgLocZone.PageToString(MP)
        Dim DivisorHor As Integer
        Dim DivisorVert As Integer

        Page = m_dlgLocZone.PageToInt(XDoc, MP)

        ' The old BR file is removed first. If no AutoFormsPrep method is found below, no file is
        ' written and none remains for this page. A failed delete is shown to the user.
        Sfile = SamplePath & "\BR_" & m_ZoneLoc.GUID & "_" & TXTMP & ".mfd"
        If File.Exists(Sfile) Then
            Try
                File.Delete(Sfile)
            Catch ex As Exception
                MessageBox.Show(ex.Message, AppTitle)
            End Try
        End If

        ' This page's segmentation form supplies the AutoFormsPrep settings and the registration;
        ' any load error is treated as no form, so no BR file is written.
        Try
            Sfile = SamplePath & "\Seg_" & TXTMP & ".mfd"
            If File.Exists(Sfile) Then
                FD = New MpsForms.MpsFormDef
                FD.Load(Sfile)
            Else
                FD = Nothing
            End If
        Catch ex As Exception
            FD = Nothing
        End Try

        AFP = Nothing
        If FD IsNot Nothing Then
            ' Only the first method named AutoFormsPrep is used.
            For k = 0 To FD.Preprocessing.GetPrepMethodCount - 1
                PrepMethod = FD.Preprocessing.GetPrepMethod(k)
                If PrepMethod.Name = "AutoFormsPrep" Then
                    AFP = PrepMethod
                    Exit For
                End If
            Next k
        End If

        If AFP IsNot Nothing Then
            FDBR = New MpsForms.MpsFormDef
            Dim BRPrepAFP As New AFP.CscAutoFormsPreprocessing

            FDBR.Preprocessing.AddPrepMethod(BRPrepAFP)

            IMG = XDoc.CDoc.Pages.ItemByIndex(Page).GetImage()
            ' Resolutions come from the page's own image, so zone millimetres convert into that
            ' image's pixel grid.
            DivisorHor = IMG.XResolution
            DivisorVert = IMG.YResolution

            For k = 0 To m_ZoneLoc.Zones.Count - 1
                Dim CurrZone As AdvZoneLoc.CscAdvZoneLocZone = m_ZoneLoc.Zones(k)

                ' Zones are matched on PageNr against MP, not against the resolved Page, so zones
                ' meant for the last-page pass must carry PageNr -1.
                If CurrZone.PageNr = MP And CurrZone.PerformBR Then
                    ' Option Strict Off lets the Double result convert implicitly to Integer,
                    ' which rounds to the nearest value, with ties to even.
                    Dim Left As Integer = CurrZone.Left * DivisorHor / CONST_INCH
                    Dim Top As Integer = CurrZone.Top * DivisorVert / CONST_INCH
                    Dim Width As Integer = CurrZone.Width * DivisorHor / CONST_INCH
                    Dim Height As Integer = CurrZone.Height * DivisorVert / CONST_INCH
                    Call BDZAdd(BRPrepAFP, AFP, IMG.Width, IMG.Height, Left, Top, Width, Height, CurrZone.ABFLeft, CurrZone.ABFTop, CurrZone.ABFRight, CurrZone.ABFBottom)
                End If
            Next k

            ' The BR form carries the segmentation form's registration alongside the new
            ' preprocessing.
            FDBR.Registration = FD.Registration

            Try
                FDBR.FileName = SamplePath & "\BR_" & m_ZoneLoc.GUID & "_" & TXTMP & ".mfd"
                FDBR.Save()
            Catch ex As Exception
                MessageBox.Show(ex.Message, AppTitle)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the preprocessed image for page TP. It returns Nothing when the project or class is
    ''' missing, the registration mode is NONE, no BR file or AutoFormsPrep exists, or no
    ''' registration match is found.
    ''' </summary>
    Public Function Process(ByVal XDoc As XDoc.CscXDocument, ByVal TP As Integer) As Image.CscImage
        Dim AFP As AFP.CscAutoFormsPreprocessing = Nothing
        Dim FD As MpsForms.MpsFormDef
        Dim Sfile As String
        Dim i As Integer
        Dim IMG As Image.CscImage
        Dim IMGG As Image.CscImage
        Dim PrepMethod As MpsForms.IMpsFormPreprocessingMethod
        Dim MatchResult As Forms.CscMatchResult = Nothing

        If m_Project Is Nothing Then Return Nothing
        If m_Class Is Nothing Then Return Nothing
        If m_ZoneLoc.RegModes = AdvZoneLoc.CscRegModes.REGModeNONE Then Return Nothing

        Dim SamplePath As String = m_dlgLocZone.GetSamplePath(m_Class)

        ' The locator-specific BR file is preferred, and BR_<TP>.mfd without the GUID is the
        ' fallback. The suffix here is TP.ToString, whereas Save names files through PageToString.
        Sfile = SamplePath & "\BR_" & m_ZoneLoc.GUID & "_" & TP.ToString & ".mfd"
        If Not File.Exists(Sfile) Then
            Sfile = SamplePath & "\BR_" & TP.ToString & ".mfd"
        End If

        ' Unlike Save, a load failure here is not caught and propagates to the caller.
        If File.Exists(Sfile) Then
            FD = New MpsForms.MpsFormDef
            FD.Load(Sfile)
        Else
            FD = Nothing
        End If

        If FD IsNot Nothing Then
            For i = 0 To FD.Preprocessing.GetPrepMethodCount - 1
                PrepMethod = FD.Preprocessing.GetPrepMethod(i)
                If PrepMethod.Name = "AutoFormsPrep" Then
                    AFP = PrepMethod
                    Exit For
                End If
            Next i
        End If

        ' Finding an AutoFormsPrep only gates processing; the form's whole Preprocessing chain is
        ' applied below.
        If AFP Is Nothing Then
            Return Nothing
        End If

        IMGG = XDoc.CDoc.Pages.ItemByIndex(TP).GetBitonalImage(m_Project.ColorConversion)

        ' Registering the bitonal image supplies the match result that the preprocessing call
        ' requires.
        MatchResult = m_ZoneLoc.GetAutoRegistrationMatchResult(IMGG, XDoc, TP)
        If MatchResult Is Nothing Then
            Return Nothing
        End If

        IMG = FD.Preprocessing.Preprocess(IMGG, MatchResult)
        Return IMG
    End Function

End Class
