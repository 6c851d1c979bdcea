Imports Utility

''' <summary>
''' LuceneEngine builds its index beside the live one and swaps it in; searches read the live one.
''' The products are handed to its own AddToIndex, as Ogren does with the rows of SearchView.
''' </summary>
<Collection("LuceneIndex")>
Public Class LuceneEngineTests

    Private Shared Sub Ogret(ParamArray urunler() As Product)
        GetType(LuceneEngine).GetMethod("AddToIndex", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(LuceneEngine.GetInstance, {urunler.ToList})
    End Sub

    <Fact>
    Public Sub Search_FindsIndexedNamesAndTheNewIndexReplacesTheOld()
        Ogret(New Product With {.Id = 1, .Name = "kalem kutusu"},
              New Product With {.Id = 2, .Name = "su bardagi"},
              New Product With {.Id = 3, .Name = "kursun kalem"})
        Assert.Equal({1L, 3L}, LuceneEngine.GetInstance.Search("Name", "KALEM").OrderBy(Function(i) i).ToArray())
        Assert.Empty(LuceneEngine.GetInstance.Search("Name", "masa"))

        Ogret(New Product With {.Id = 7, .Name = "masa lambasi"})
        Assert.Equal({7L}, LuceneEngine.GetInstance.Search("Name", "masa").ToArray())
        Assert.Empty(LuceneEngine.GetInstance.Search("Name", "kalem"))
    End Sub

    <Fact>
    Public Sub Ogren_IndexesANameEndingInATwoConsonantWord()
        Ogret(New Product With {.Id = 11, .Name = "domates kg"})
        Assert.Equal({11L}, LuceneEngine.GetInstance.Search("Name", "domates").ToArray())
    End Sub

End Class
