Imports VistaDB.Provider

''' <summary>
''' Makes library databases for tests from the shipped schema file (CytaLio/PM5jubaldb.sql),
''' each in its own data folder under the temp folder.
''' </summary>
Friend Module TestDb

    ''' <summary>The schema file, found by walking up from the test assembly's folder.</summary>
    Friend Function SchemaFile() As String
        Dim d As IO.DirectoryInfo = New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While d IsNot Nothing
            Dim f As String = IO.Path.Combine(d.FullName, "CytaLio", "PM5jubaldb.sql")
            If IO.File.Exists(f) Then Return f
            d = d.Parent
        End While
        Throw New IO.FileNotFoundException("PM5jubaldb.sql not found above " & AppDomain.CurrentDomain.BaseDirectory)
    End Function

    ''' <summary>A new, empty data folder.</summary>
    Friend Function NewFolder() As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "cytalio-test-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Creates folder\PM5jubaldb.vdb5 from the schema, leaving out the columns named in
    ''' dropColumns (one column a line in the file), and returns its path.</summary>
    Friend Function Create(folder As String, ParamArray dropColumns() As String) As String
        Dim lines As New List(Of String)
        For Each l As String In IO.File.ReadAllLines(SchemaFile())
            If Not dropColumns.Contains(l.Trim.Split(" "c)(0), StringComparer.OrdinalIgnoreCase) Then lines.Add(l)
        Next
        Dim path As String = folder & "\PM5jubaldb.vdb5"
        Using conn As New VistaDBConnection("Data Source=" & path)
            conn.Open()
            Dim cmd As New VistaDBCommand(String.Join(vbLf, lines), conn)
            cmd.ExecuteNonQuery()
        End Using
        Return path
    End Function

    ''' <summary>Runs sql on the database with values as @p0, @p1, ...; returns the first value.</summary>
    Friend Function Scalar(path As String, sql As String, ParamArray values() As Object) As Object
        Using conn As New VistaDBConnection("Data Source=" & path)
            conn.Open()
            Dim cmd As New VistaDBCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Friend Sub DeleteFolder(folder As String)
        Try
            IO.Directory.Delete(folder, True)
        Catch ex As IO.IOException
        End Try
    End Sub

End Module
