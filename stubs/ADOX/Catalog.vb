' Stand-in for ADOX.Catalog (the COM library that creates a Jet .mdb file), which this machine
' does not have. Here every .mdb is a SQLite database behind the Access ODBC driver stand-in,
' and an empty file is an empty SQLite database, so Create makes that file.
Public Class Catalog
    ''' <summary>The connection the catalog works on: here the connection string that Create used.</summary>
    Public Property ActiveConnection As Object

    ''' <summary>
    ''' Creates the empty database file named by the connection string's Data Source and returns
    ''' the connection.
    ''' </summary>
    Public Function Create(ByVal ConnectString As String) As Object
        Dim objBuilder As New System.Data.Common.DbConnectionStringBuilder
        objBuilder.ConnectionString = ConnectString
        Dim strFileName As String = CStr(objBuilder("Data Source"))
        IO.File.Create(strFileName).Dispose()
        ActiveConnection = ConnectString
        Return ActiveConnection
    End Function
End Class
