''' <summary>
''' Tests build a small data grid, wrap it with a fixed four-field list in a ProductUpdate, and
''' check the errors it returns. Each error is a triple of row index, column index and message. The
''' tests expect Validate to read the grid again on each call and to use -1 for a row or column it
''' can't name. They also expect Commit and Delete to return empty error lists.
''' </summary>
Public Class ProductUpdateTests

    Private Shared Function Grid(ParamArray rows As Object()()) As List(Of List(Of Object))
        ' Each array row becomes its own List, so a test can change a cell after the update is
        ' built.
        Return rows.Select(Function(r) r.ToList()).ToList()
    End Function

    Private Shared Function CreateUpdate(dataList As List(Of List(Of Object))) As SLWbLib.ProductUpdate
        Dim fieldList = Grid({"/Code"}, {"/Description"}, {"/Price"}, {"/code"})
        Return New SLWbLib.ProductUpdate("", "", "", "", dataList, fieldList)
    End Function

    Private Shared Sub AssertError(currError As List(Of Object), row As Integer, col As Integer, errorDesc As String)
        ' The expected triple is compared item by item, so row and column must be boxed Integers.
        Assert.Equal(New Object() {row, col, errorDesc}, currError.ToArray())
    End Sub

    <Fact>
    Public Sub ValidateFindsCodeAndDescriptionErrors()
        Dim dataList = Grid({"ok", "fine", "err", "err"},
                            {"ab-Err", "An ERROR here", "x", "x"},
                            {Nothing, Nothing, "error", "x"})
        Dim update = CreateUpdate(dataList)

        Dim errors = update.Validate()
        Assert.Equal(2, errors.Count)
        AssertError(errors(0), 1, 0, "Code can't have the ERR sequence")
        AssertError(errors(1), 1, 1, "Description can't contain the word error")

        ' The same list object is changed, so the second Validate is expected to see the new cell.
        ' Row 0's description error is then expected to come before the two row 1 errors.
        dataList(0)(1) = "error"
        errors = update.Validate()
        Assert.Equal(3, errors.Count)
        AssertError(errors(0), 0, 1, "Description can't contain the word error")
    End Sub

    <Fact>
    Public Sub ValidateReturnsTheErrorOfAGridItCannotRead()
        Dim errors = CreateUpdate(Grid({"err", "x", "x", "x"}, {"ok"})).Validate()
        Assert.Equal(2, errors.Count)
        AssertError(errors(0), 0, 0, "Code can't have the ERR sequence")
        ' The second row has only one cell, so its error is expected at column -1 with a non-empty
        ' message.
        Assert.Equal(New Object() {1, -1}, errors(1).Take(2).ToArray())
        Assert.False(String.IsNullOrEmpty(errors(1)(2)))

        ' With no grid at all, a single error is expected at row -1, column -1.
        errors = CreateUpdate(Nothing).Validate()
        Assert.Single(errors)
        Assert.Equal(New Object() {-1, -1}, errors(0).Take(2).ToArray())
    End Sub

    <Fact>
    Public Sub CommitAndDeleteReturnNoErrors()
        Dim update = CreateUpdate(Grid({"err", "error", "x", "x"}))
        Assert.Empty(update.Commit())
        Assert.Empty(update.Delete())
        update.Close()
    End Sub

End Class
