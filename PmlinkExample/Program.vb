Imports System.IO

Module Program
    ' Usage: mono PmlinkExample.exe [data folder]
    Sub Main(args As String())
        ' With no argument the data goes in a folder named pmlink-example under the temp path;
        ' CreateDirectory does nothing when the folder is already there.
        Dim folder As String = If(args.Length > 0, args(0), Path.Combine(Path.GetTempPath(), "pmlink-example"))
        Directory.CreateDirectory(folder)
        Dim db As New pmlink.dbConClass
        db.curDBase = Path.Combine(folder, "PM5jubaldb.vdb5")
        ' The schema script runs only when the database file is absent, so an existing database is
        ' not rebuilt.
        If Not File.Exists(db.curDBase) Then
            Using conn As New VistaDB.Provider.VistaDBConnection(db.curConString)
                conn.Open()
                Dim cmd As VistaDB.Provider.VistaDBCommand = conn.CreateCommand()
                cmd.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PM5jubaldb.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End If
        Console.WriteLine("schema up to date: " & db.CreateColumns("example-user"))
        Console.WriteLine("user " & db.userID & ", part 'Tenor' is " & db.getPartIDfromName("Tenor"))
        db.resetPartsCol()
        For Each part As pmlink.PMPart In db.PartsCol
            Console.WriteLine(part.PartID & " " & part.PMPartName)
        Next
    End Sub
End Module
