Public Class ProductUpdate

    Public _connectionString As String = ""
    Public _userName As String = ""
    Public _userPassword As String = ""
    Public _targetCompany As String = ""
    Public _dataList As New List(Of List(Of Object))
    Public _fieldList As New List(Of List(Of Object))

    Public Sub New()

    End Sub


    ''' <summary>
    ''' The lists are kept by reference, so later changes by the caller show up in Validate.
    ''' </summary>
    Public Sub New(ByVal connectionString As String, ByVal userName As String, ByVal userPassword As String, ByVal targetCompany As String, ByVal dataList As List(Of List(Of Object)), ByVal fieldList As List(Of List(Of Object)))
        _connectionString = connectionString
        _userName = userName
        _userPassword = userPassword
        _targetCompany = targetCompany
        _dataList = dataList
        _fieldList = fieldList

    End Sub

    ''' <summary>
    ''' Each error is a three-item list of row, column and message.
    ''' </summary>
    Private Sub AddError(ByVal errorList As List(Of List(Of Object)), ByVal row As Integer, ByVal col As Integer, ByVal errorDesc As String)
        Dim currError As New List(Of Object)

        currError.Add(row)
        currError.Add(col)
        currError.Add(errorDesc)
        errorList.Add(currError)

    End Sub

    Public Function Validate() As List(Of List(Of Object))
        Dim errorList As New List(Of List(Of Object))
        Dim row As Integer = -1
        Dim col As Integer = -1
        Try
            'Do some validation here

            'Example of validating the field on the grid
            For row = 0 To _dataList.Count - 1
                ' Column index col in each data row matches entry col of _fieldList, whose first
                ' item is the field path. A data row shorter than _fieldList throws, and the error
                ' goes to the catch below.
                For col = 0 To _fieldList.Count - 1
                    'Validate the code
                    If _fieldList(col)(0).Equals("/Code") Then
                        'Dont allow the code to contain ERR
                        If _dataList(row)(col) IsNot Nothing AndAlso _dataList(row)(col).ToString.ToUpper.Contains("ERR") Then
                            'Add an error message
                            AddError(errorList, row, col, "Code can't have the ERR sequence")

                        End If


                    End If

                    ' Both checks run on every cell and are case-insensitive because of ToUpper.
                    ' For example, "ab-err" fails the Code check. The field path match is exact
                    ' and case-sensitive.
                    If _fieldList(col)(0).Equals("/Description") Then
                        'Dont allow Desc to contain Error
                        If _dataList(row)(col) IsNot Nothing AndAlso _dataList(row)(col).ToString.ToUpper.Contains("ERROR") Then
                            'Add an error message
                            AddError(errorList, row, col, "Description can't contain the word error")

                        End If
                    End If

                Next
            Next

            'Return errors to be passed to javascript
            Return errorList

        Catch ex As Exception
            ' A column of -1 ties the message to the whole row. The row is -1 if the failure came
            ' before the first row was reached.
            AddError(errorList, row, -1, ex.Message)
        End Try
        Return errorList

    End Function

    Public Function Commit() As List(Of List(Of Object))
        Dim errorList As New List(Of List(Of Object))
        Dim row As Integer = -1
        Dim col As Integer = -1
        Try
            'Return errors to be passed to javascript
            Return errorList

        Catch ex As Exception
            AddError(errorList, row, col, ex.Message)
        End Try

    End Function

    Public Function Delete() As List(Of List(Of Object))
        'Delete grid rows
        Dim errorList As New List(Of List(Of Object))
        Dim row As Integer = -1
        Dim col As Integer = -1
        Try
            'You can only delete the rows that have been saved.

            Return errorList

        Catch ex As Exception
            AddError(errorList, row, col, ex.Message)
        End Try

    End Function

    Public Sub Close()
        'Clear any used resources

    End Sub


End Class
