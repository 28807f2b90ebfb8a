' Supplies the zone wizard with documents and zones built from a project's sample documents for
' one class. The constructor, reached only through Create, converts sample 0 into the reference
' document. It also turns the locator's existing zones into wizard zones at that document's
' resolution. The other samples are converted only on the first read of SampleDocuments and are
' then kept. Page images are loaded on demand through GetBitonalImage, which the converter
' receives as a delegate.
Imports System.Collections.ObjectModel
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Locator.ZoneWizard.Interfaces
Imports Galtarix.Locator.AdvZone.Converter

Public Class WizardDataSource
    Implements IZoneWizardDataSource

    ''' <summary>
    ''' Sample 0 serves as the reference document, so it is left out of SampleDocuments.
    ''' </summary>
    Private Const REFERENCE_SAMPLE_INDEX As Integer = 0

    Private ReadOnly _referenceDocument As IZoneWizardDocument
    Private ReadOnly _cscProject As CscProject
    Private ReadOnly _className As String
    Private ReadOnly _wizardZones As ReadOnlyCollection(Of Locator.ZoneWizard.Zone)
    Private _sampleDocuments As List(Of IZoneWizardDocument)

    Private Sub New(cscProject As CscProject, className As String, advZoneLocatorZones As CscAdvZoneLocZones)
        MyBase.New()
        ' GetBitonalImage reads _cscProject and _className, which are assigned only further down,
        ' so the delegate works once the constructor has finished.
        _referenceDocument = XDocumentToZoneWizardDocumentConverter.ToZoneWizardDocument(cscProject, DirectCast(cscProject, ICscProject).GetSampleDoc(className, REFERENCE_SAMPLE_INDEX), REFERENCE_SAMPLE_INDEX, AddressOf GetBitonalImage)
        _wizardZones = New ReadOnlyCollection(Of Locator.ZoneWizard.Zone)(
                    AdvancedZoneConverter.ToWizardZones(advZoneLocatorZones, _referenceDocument.Resolution).ToList())
        _cscProject = cscProject
        _className = className
    End Sub

    Public Shared Function Create(cscProject As CscProject, className As String, cscAdvZoneLocZones As CscAdvZoneLocZones) As IZoneWizardDataSource
        Return New WizardDataSource(cscProject, className, cscAdvZoneLocZones)
    End Function

    Private Function GetBitonalImage(sampleDocIndex As Integer, pageIndex As Integer) As ICscImage
        ' The sample document is fetched again on every call and cast to its XDocument form. The
        ' requested page is then converted using the project's color conversion setting.
        Return CType(_cscProject.GetSampleDoc(_className, sampleDocIndex), Galtarix.Cascade.XDoc.ICscXDocument).CDoc.Pages.ItemByIndex(pageIndex).GetBitonalImage(_cscProject.ColorConversion)
    End Function

    Public ReadOnly Property ReferenceDocument As IZoneWizardDocument Implements IZoneWizardDataSource.ReferenceDocument
        Get
            Return _referenceDocument
        End Get
    End Property

    Public Function GetExistingZones() As ReadOnlyCollection(Of Locator.ZoneWizard.Zone) Implements IZoneWizardDataSource.GetExistingZones
        Return _wizardZones
    End Function

    Public ReadOnly Property SampleDocuments As List(Of IZoneWizardDocument) Implements IZoneWizardDataSource.SampleDocuments
        Get
            ' Every later read returns the same list instance, so changes a caller makes to it
            ' persist.
            If _sampleDocuments Is Nothing Then
                _sampleDocuments = CreateSampleDocuments()
            End If

            Return _sampleDocuments
        End Get
    End Property

    Private Function CreateSampleDocuments() As List(Of IZoneWizardDocument)
        Dim sampleDocCount As Integer = _cscProject.GetSampleDocCount(_className)
        Dim sampleDocuments As New List(Of IZoneWizardDocument)()

        ' The loop starts at 1 to skip the reference sample, so with zero or one sample documents
        ' the list stays empty.
        For sampleDocIndex As Integer = 1 To sampleDocCount - 1
            Dim sample As IZoneWizardDocument = XDocumentToZoneWizardDocumentConverter.ToZoneWizardDocument(_cscProject, _cscProject.GetSampleDoc(_className, sampleDocIndex), sampleDocIndex, AddressOf GetBitonalImage)

            sampleDocuments.Add(sample)
        Next

        Return sampleDocuments
    End Function

End Class
