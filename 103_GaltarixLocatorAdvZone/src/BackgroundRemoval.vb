' Builds and applies per-page background-removal form definitions for an advanced zone locator's
' sample class. Save walks each page of the class's first sample document, then runs one more pass
' with page -1. Each pass reads that page's segmentation definition (Seg_*.mfd), adds deletion
' zones for the page's zones and writes the result as BR_<locator GUID>_<page>.mfd. Process later
' loads that file for a target page and preprocesses the page image against the locator's
' registration match. LoadSeg separately caches the segmentation definitions in m_FDSeg.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.AutoFormsPreProc
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Forms
Imports Galtarix.Transformation
Imports Galtarix.Shared.modMain

#Region " Background Removal Helper class "

Partial Public Class BackgroundRemoval

#Region " Members "
	Const CONST_INCH As Double = 25.4	' 1 in = 25.4 mm 

	Private m_Project As CscProject
	Private m_Class As CscClass
	Private m_ZoneLoc As CscAdvZoneLocator

	Private m_dlgLocZone As dlgLocZone
	''' <summary>
	''' One slot per sample page plus a trailing slot for Seg_Last.mfd; a slot holds Nothing when
	''' its file is missing or fails to load.
	''' </summary>
	Private m_FDSeg() As MpsFormDef
#End Region

#Region " Construction "

	Public Sub New(ByVal Project As CscProject, ByVal oClass As CscClass, ByVal ZoneLoc As CscAdvZoneLocator, ByVal dlgLocZone As dlgLocZone)
		m_Project = Project
		m_Class = oClass
		m_ZoneLoc = ZoneLoc
		m_dlgLocZone = dlgLocZone
	End Sub

#End Region

#Region " Public Methods "

	Public Sub LoadSeg()
		' The early exit below leaves a one-element array holding Nothing, so m_FDSeg is not
		' Nothing after any call that gets this far.
		ReDim m_FDSeg(0)

		If m_Project Is Nothing OrElse m_Class Is Nothing OrElse m_Project.GetSampleDocCount(m_Class.Name) = 0 Then Exit Sub

		Dim SP As String = m_dlgLocZone.GetSamplePath(m_Class)
		Dim XDoc As Cascade.XDoc.CscXDocument = m_Project.GetSampleDoc(m_Class.Name, 0)

		' The upper bound equals the page count, so a 3-page sample gives indices 0 to 3, and
		' index 3 receives Seg_Last.mfd after the loop.
		ReDim m_FDSeg(XDoc.CDoc.Pages.Count)
		Dim FD As MpsFormDef
		For i As Integer = 0 To XDoc.CDoc.Pages.Count - 1

			' A load error is swallowed and stored as Nothing, so one bad file does not stop the
			' remaining pages.
			Try
				Dim FileName As String = SP & "\Seg_" & i.ToString & ".mfd"

				If System.IO.File.Exists(FileName) = True Then
					FD = New MpsFormDef
					FD.Load(FileName)
				Else
					FD = Nothing
				End If
			Catch ex As Exception
				FD = Nothing
			End Try

			m_FDSeg(i) = FD
		Next

		Try
			Dim FileName As String = SP & "\Seg_Last.mfd"

			If System.IO.File.Exists(FileName) = True Then
				FD = New MpsFormDef
				FD.Load(FileName)
			Else
				FD = Nothing
			End If
		Catch ex As Exception
			FD = Nothing
		End Try

		m_FDSeg(XDoc.CDoc.Pages.Count) = FD

	End Sub

	Public Sub Save()
		If m_Project Is Nothing OrElse m_Class Is Nothing OrElse m_Project.GetSampleDocCount(m_Class.Name) = 0 Then Exit Sub

		Dim SP As String = m_dlgLocZone.GetSamplePath(m_Class)
		Dim XDoc As Cascade.XDoc.CscXDocument = m_Project.GetSampleDoc(m_Class.Name, 0)
		' Protected sample documents are reloaded through GetDecryptXDoc before their pages and
		' images are read.
		If XDoc.IsProtected Then
			XDoc = GetDecryptXDoc(XDoc.FileName)
		End If
		For i As Integer = 0 To XDoc.CDoc.Pages.Count - 1
			Save(SP, XDoc, i)
		Next

		' This extra pass with page number -1 handles the zones whose PageNr is -1.
		Save(SP, XDoc, -1)

	End Sub

	Private Sub OnXDocument_LoadProtectedXDoc(ByRef cscDecryptionToken As Cascade.XDoc.CscDecryptionToken)
		' Call the authorization framework
		Transformation.UnlockEncryptionKey.AuthorizeAndUnlock(cscDecryptionToken)
	End Sub

	''' <summary>
	''' The old BR file is deleted first. A new one is written only when the page's Seg file exists,
	''' loads and contains an AutoFormsPrep method, so in every other case the page is left with no
	''' GUID-specific BR file.
	''' </summary>
	Private Sub Save(ByVal SamplePath As String, ByVal XDoc As Cascade.XDoc.CscXDocument, ByVal MP As Integer)

		Dim PageString As String = m_dlgLocZone.PageToString(MP)
		' MP, which may be -1, is translated into the real page index IP used to fetch the sample
		' image.
		Dim IP As Integer = m_dlgLocZone.PageToInt(XDoc, MP)

		Dim FileName As String = SamplePath & "\BR_" & m_ZoneLoc.GUID & "_" & PageString & ".mfd"
		Dim FD_Old As MpsFormDef

		Dim FD As MpsFormDef
		Dim Preproc As CscAutoFormsPreprocessing

		If System.IO.File.Exists(FileName) = True Then
			Try
				' Delete failures are shown to the user, since the old file then stays and
				' Process may still apply it.
				System.IO.File.Delete(FileName)
			Catch ex As Exception
				MessageBox.Show(ex.Message, AppTitle)
			End Try
		End If

		Try
			FileName = SamplePath & "\Seg_" & PageString & ".mfd"

			If System.IO.File.Exists(FileName) = True Then
				FD_Old = New MpsFormDef
				FD_Old.Load(FileName)
			Else
				FD_Old = Nothing
			End If
		Catch ex As Exception
			FD_Old = Nothing
		End Try

		Preproc = Nothing
		If FD_Old Is Nothing = False Then
			' Only the first method named AutoFormsPrep is used, and it goes to AddDeletionZone as
			' the segmentation preprocessing.
			For i As Integer = 0 To FD_Old.Preprocessing.GetPrepMethodCount - 1
				Dim PM As IMpsFormPreprocessingMethod = FD_Old.Preprocessing.GetPrepMethod(i)
				If PM.Name = "AutoFormsPrep" Then
					Preproc = PM
					Exit For
				End If
			Next
		End If

		If (Preproc Is Nothing = False) Then
			Dim PA As New CscAutoFormsPreprocessing
			FD = New MpsFormDef

			FD.Preprocessing.AddPrepMethod(PA)

			Dim IMG As Cascade.Image.CscImage = XDoc.CDoc.Pages.ItemByIndex(IP).GetImage
			' The image resolution converts zone units to pixels, separately for each axis.
			Dim XDPI As Integer = CInt(IMG.XResolution)
			Dim YDPI As Integer = CInt(IMG.YResolution)

			For i As Integer = 0 To m_ZoneLoc.Zones.Count - 1
				Dim Z As CscAdvZoneLocZone = m_ZoneLoc.Zones.Item(i)

				' Only zones on this page that request background removal get a deletion zone.
				If Z.PageNr = MP And Z.PerformBR = True Then
					Dim pL As Integer = Viewer.UnitOfMeasurementConverter.ToPixel(Z.Left, XDPI)
					Dim pT As Integer = Viewer.UnitOfMeasurementConverter.ToPixel(Z.Top, YDPI)
					Dim pW As Integer = Viewer.UnitOfMeasurementConverter.ToPixel(Z.Width, XDPI)
					Dim pH As Integer = Viewer.UnitOfMeasurementConverter.ToPixel(Z.Height, YDPI)
					AddDeletionZone(PA, Preproc, IMG.Width, IMG.Height, pL, pT, pW, pH, Z.ABFLeft, Z.ABFTop, Z.ABFRight, Z.ABFBottom)
				End If
			Next

			FD.Registration = FD_Old.Registration

			' Save failures are shown to the user. The page then has no BR file.
			Try
				FD.FileName = SamplePath & "\BR_" & m_ZoneLoc.GUID & "_" & PageString & ".mfd"
				FD.Save()
			Catch ex As Exception
				MessageBox.Show(ex.Message, AppTitle)
			End Try

		End If

	End Sub

	''' <summary>
	''' Returns Nothing when the project or class is missing, the locator has no registration mode,
	''' no BR file or AutoFormsPrep method is found, or no registration match is obtained.
	''' Exceptions from loading the BR file are not caught here.
	''' </summary>
	Public Function Process(ByVal XDoc As Cascade.XDoc.CscXDocument, ByVal TP As Integer) As Cascade.Image.CscImage

		If m_Project Is Nothing OrElse m_Class Is Nothing Then Return Nothing
		If m_ZoneLoc.RegModes = RegMode.regNone Then Return Nothing

		Dim SP As String = m_dlgLocZone.GetSamplePath(m_Class)
		Dim FileName As String
		Dim FD As MpsFormDef

		FileName = SP & "\BR_" & m_ZoneLoc.GUID & "_" & TP.ToString & ".mfd"
		If System.IO.File.Exists(FileName) = False Then
			' Falls back to a BR file named without the locator GUID.
			FileName = SP & "\BR_" & TP.ToString & ".mfd"
		End If

		If System.IO.File.Exists(FileName) = True Then
			FD = New MpsFormDef
			FD.Load(FileName)
		Else
			FD = Nothing
		End If

		Dim Preproc As CscAutoFormsPreprocessing = Nothing
		If (FD Is Nothing = False) Then
			For i As Integer = 0 To FD.Preprocessing.GetPrepMethodCount - 1
				Dim PM As IMpsFormPreprocessingMethod = FD.Preprocessing.GetPrepMethod(i)
				If PM.Name = "AutoFormsPrep" Then
					Preproc = PM
					Exit For
				End If
			Next
		End If

		If Preproc Is Nothing Then Return Nothing


		' The same bitonal image, converted with the project's color setting, is both matched and
		' preprocessed.
		Dim IMG As Cascade.Image.CscImage = XDoc.CDoc.Pages.ItemByIndex(TP).GetBitonalImage(m_Project.ColorConversion)
		Dim MatchResult As Cascade.Forms.CscMatchResult = Nothing

		MatchResult = m_ZoneLoc.GetAutoRegistrationMatchResult(IMG, XDoc, TP)

		If MatchResult Is Nothing Then Return Nothing

		If (Preproc Is Nothing = False) Then
			Return FD.Preprocessing.Preprocess(IMG, MatchResult)
		End If

		Return Nothing

	End Function

#End Region

#Region " Auxiliary functions "

	''' <summary>
	''' Takes the zone as inclusive pixel bounds and widens each flagged side by a quarter of the
	''' width horizontally or half the height vertically. It then clamps the result to the image and
	''' adds it. Example: left 100, width 40, top 50, height 20 with all flags set gives left 90,
	''' right 149, top 40, bottom 79, so a 60 by 40 zone. CInt rounds halves to even, so with width
	''' 10 a left edge of 100 moves to 98.
	''' </summary>
	Public Shared Sub AddDeletionZone(ByVal preprocessingBackgroundRemoval As CscAutoFormsPreprocessing, ByVal preprocessingSegmentation As CscAutoFormsPreprocessing, ByVal imageWidth As Integer, ByVal imageHeight As Integer, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer, ByVal abfLeft As Boolean, ByVal abfTop As Boolean, ByVal abfRight As Boolean, ByVal abfBottom As Boolean)
		Dim left1 As Integer = left
		Dim top1 As Integer = top
		Dim right1 As Integer = left + width - 1
		Dim bottom1 As Integer = top + height - 1

		If abfLeft Then
			left1 = Math.Max(0, CInt(left1 - CDbl(width) / 4))
		End If
		If abfRight Then
			right1 = Math.Min(imageWidth - 1, CInt(right1 + CDbl(width) / 4))
		End If
		If abfTop Then
			top1 = Math.Max(0, CInt(top1 - CDbl(height) / 2))
		End If
		If abfBottom Then
			bottom1 = Math.Min(imageHeight - 1, CInt(bottom1 + CDbl(height) / 2))
		End If

		Dim width1 As Integer = right1 - left1 + 1
		Dim height1 As Integer = bottom1 - top1 + 1
		preprocessingBackgroundRemoval.BDZAdd(preprocessingSegmentation, left1, top1, width1, height1)
	End Sub
#End Region

End Class

#End Region
