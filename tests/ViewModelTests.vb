Imports Exa_13

Public Class ViewModelTests

    <Fact>
    Public Sub Woorden_renumbers_rows_when_texts_are_added_and_removed()
        ' The test never sets Rangnummer; it checks that the collection numbers each tekst by its
        ' 1-based position.
        Dim model As New Listsviewmodel_woorden
        Dim eerste As New tekst, tweede As New tekst, derde As New tekst
        model.tekstCollectie.Add(eerste)
        model.tekstCollectie.Add(tweede)
        model.tekstCollectie.Add(derde)
        Assert.Equal({1, 2, 3}, {eerste.Rangnummer, tweede.Rangnummer, derde.Rangnummer})

        ' Removing the first item shifts the rest down: tweede goes from 2 to 1 and derde from 3
        ' to 2.
        model.tekstCollectie.Remove(eerste)
        Assert.Equal({1, 2}, {tweede.Rangnummer, derde.Rangnummer})

        Dim nieuw As New tekst
        ' Inserting at index 0 gives nieuw 1 and pushes tweede and derde back to 2 and 3.
        model.tekstCollectie.Insert(0, nieuw)
        Assert.Equal({1, 2, 3}, {nieuw.Rangnummer, tweede.Rangnummer, derde.Rangnummer})
    End Sub

    <Fact>
    Public Sub AddNewConbestand_gives_the_converter_its_source_and_target_paths()
        Dim model As New ConvertViewModel
        ' The arguments as Btn_nieuw_bestand_Click passes them for C:\lijsten\frans.txt.
        model.AddNewConbestand("frans", "C:\lijsten\", "frans geconverteerd", "txt", "exa", "C:\lijsten\", "False")

        ' Assert.Single fails unless exactly one ConBestand was added, and it returns that item.
        Dim bestand As ConBestand = Assert.Single(model.ConBestandCollectie)
        Assert.Equal("C:\lijsten\frans.txt", bestand.Locatie + bestand.Naam + "." + bestand.Type)
        ' Both folders are C:\lijsten\, so this test cannot tell the second argument from the
        ' sixth; the converted name and type come from the third and fifth.
        Assert.Equal("C:\lijsten\frans geconverteerd.exa", bestand.Locatie_con + bestand.Naam_con + "." + bestand.Type_con)
        ' Vervangen keeps the flag as the string "False" rather than as a Boolean.
        Assert.Equal("False", bestand.Vervangen)
    End Sub

End Class
