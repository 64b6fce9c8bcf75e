''' <summary>
''' Does the host's part: reads a grid from a tab-separated file and runs ProductUpdate on it.
''' </summary>
Module Program

    Sub Main(ByVal args As String())
        Dim lines As String() = IO.File.ReadAllLines(args(0))
        Dim dataList As New List(Of List(Of Object))
        Dim fieldList As New List(Of List(Of Object))

        'The first line holds the field paths, each field a one-item list of its path
        For Each path As String In lines(0).Split(vbTab)
            fieldList.Add(New List(Of Object) From {path})
        Next
        'Each later line is one data row of its cells
        For Each line As String In lines.Skip(1)
            dataList.Add(New List(Of Object)(line.Split(vbTab)))
        Next

        Dim update As New SLWbLib.ProductUpdate("", "", "", "", dataList, fieldList)
        For Each currError As List(Of Object) In update.Validate()
            Console.WriteLine(String.Join(vbTab, currError))
        Next
        Console.WriteLine("Commit: " & update.Commit().Count & " errors")
        Console.WriteLine("Delete: " & update.Delete().Count & " errors")
        update.Close()
    End Sub

End Module
