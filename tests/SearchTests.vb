Imports TORTERIO.Search

Public Class SearchTests
    <Fact>
    Public Sub SearchResultOfDataRowsGivesBindableView()
        Dim table As New DataTable
        table.Columns.Add("Nr", GetType(Integer))
        table.Columns.Add("Titel", GetType(String))
        table.Rows.Add(1, "Absturz")
        table.Rows.Add(2, "Tippfehler")
        Dim result As New SearchResult
        ' The check comes before any column is added, and an empty result gives Nothing instead of
        ' a view.
        Assert.Null(result.GetBindableView())
        result.Columns.Add(New SearchResultColumn("Nr", "Nummer", GetType(Integer)))
        result.Columns.Add(New SearchResultColumn("Titel", "Titel", GetType(String)))
        For Each row As DataRow In table.Rows
            result.AddResultEntry(New SearchResultEntryForDataRow(row))
        Next
        Dim view = result.GetBindableView()
        Assert.Equal(2, view.Count)
        ' The view's column is found by the first constructor argument, "Nr", and its caption is
        ' the second, "Nummer".
        Assert.Equal("Nummer", view.Table.Columns("Nr").Caption)
        Assert.Equal("Tippfehler", view(1)("Titel"))
        ' The view also has a "ResultEntry" column that holds the entry itself, and the entry's
        ' Data is the same DataRow object that was passed in.
        Assert.Same(table.Rows(1), DirectCast(view(1)("ResultEntry"), ISearchResultEntry).Data)
    End Sub

    <Fact>
    Public Sub SearchParameterCopyKeepsValueAndRaisesOnlyOnValue()
        Dim parameter As New SearchParameter("Jahr", "Jahr", GetType(Integer), CObj(2026))
        Dim changed As New List(Of String)
        AddHandler parameter.PropertyChanged, Sub(s, e) changed.Add(e.PropertyName)
        parameter.Value = 2025
        parameter.Description = "Jahr der Meldung"
        Dim copy = DirectCast(parameter.Copy(), SearchParameter)
        Assert.Equal(2025, copy.Value)
        Assert.Equal("Jahr der Meldung", copy.Description)
        ' Only the Value change raises PropertyChanged, and setting Description raises nothing,
        ' yet Copy still carries both values.
        Assert.Equal({"Value"}, changed)
    End Sub
End Class
