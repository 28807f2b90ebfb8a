Public Class ImportKnowledgeBaseTests

    ''' <summary>
    ''' The import list's rows as it builds them: a knowledge base of the method's type has a type and an owner cell, one
    ''' of another type no type cell, and a file whose info could not be loaded neither.
    ''' </summary>
    <Fact>
    Public Sub SortingByTypeOrOwner_ComparesRowsThatLackThoseCells()
        Dim loaded As New ListViewItem({"Invoices.kb", "Licensed", "1/2/2024 10:00", "3", "Trainable", "Anna"})
        Dim otherType As New ListViewItem({"Orders.kb", "Licensed", "1/2/2024 10:00", "2", "Anna"})
        Dim failed As New ListViewItem({"Broken.kb", "1/2/2024 10:00", "?", "The file cannot be read."})

        Assert.True(New dlgImportKnowledgeBase.ListViewItemComparer(4).Compare(failed, loaded) < 0)
        Assert.True(New dlgImportKnowledgeBase.ListViewItemComparer(5).Compare(otherType, loaded) < 0)
    End Sub

End Class
