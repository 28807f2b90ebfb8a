Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.SDK
Imports Galtarix.Cascade.Project
Imports Moq

<Collection("Capture host")>
Public Class ACBatchMappingTests

    Public Sub New(host As CaptureInstallation)
    End Sub

    <Fact>
    Public Sub MappingSetUpOnTheBatchClassIsReadBackFromItsCustomStorageStrings()
        Dim project As New Mock(Of CscProject)

        ' The batch class was synchronized with the project (its mapping GUID and delimiter version stored); the setup
        ' plug-in maps the form type to the project's class and the index field to the class's field.
        Dim batchClass = CaptureHost.GetBatchClass("Invoices")
        batchClass.CustomStorageString("TM.GUID") = "{6F1C2A8E-0D4B-4C55-9E1A-3B7D2F905C11}"
        batchClass.CustomStorageString("TM.DELVER") = "1"
        Using setup As New ACBatchMapping(batchClass)
            Assert.False(String.IsNullOrEmpty(setup.GUID))
            batchClass.DocumentClasses("Invoice").FormTypes(1).CustomStorageString(setup.GUID_CSS_FT_TMCLASS) = modXML.DoUTF7Encoding("InvoiceClass")
            batchClass.DocumentClasses("Invoice").CustomStorageString(setup.GUID_CSS_DC_EXTRACTIONFIELDS) = modXML.DoUTF7Encoding("Total" & ACBatchMapping.CSSDelimiter212 & "InvoiceTotal")
        End Using

        ' The next setup session reads the mapping back from the custom storage strings.
        Using mapping As New ACBatchMapping(CaptureHost.GetBatchClass("Invoices"))
            mapping.InitializeMapping(project.Object)

            Assert.True(mapping.IsFormTypeMapped("Invoice Form"))
            Dim result = mapping.GetResultMappingByExtractionClass("InvoiceClass")
            Assert.Equal("Invoice Form", result.FormTypeName)
            Assert.Equal("Invoice", result.DocumentClassName)
            Dim total = mapping.GetDocClassFieldMapping("Invoice").FieldMappings("total")
            Assert.Equal("InvoiceTotal", total.XDocFieldName)
            Assert.True(total.ExistsInAC)
        End Using
    End Sub

    <Fact>
    Public Sub FolderLevelsSynchronizedOnABatchClassWithoutDelimiterVersionAreReadBack()
        Dim project As New Mock(Of CscProject)
        project.Setup(Function(p) p.FileName).Returns(GetType(ACBatchMappingTests).Assembly.Location)

        ' A batch class that no setup has synchronized yet stores no delimiter version.
        Dim batchClass = CaptureHost.GetBatchClass("Invoices")
        batchClass.CustomStorageString("TM.DELVER") = ""
        Using setup As New ACBatchMapping(batchClass)
            setup.ResetFolderInfo(1)
            setup.AssignedACFolderClass(0) = "Customer"
            setup.AssignedACFolderClass(1) = "Order"
            AddHandler setup.GetProjectForSync, Sub(ByRef synchronized As CscProject) synchronized = project.Object
            setup.Synchronize()
        End Using

        Using mapping As New ACBatchMapping(CaptureHost.GetBatchClass("Invoices"))
            Assert.Equal({"Customer", "Order"}, mapping.GetAssignedFolderClasses)
            Assert.Equal(2, mapping.MaxFolderLevel)
        End Using
    End Sub

End Class
