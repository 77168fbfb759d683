' Stand-in for the DTS Package Object Library: the task classes a package runs, and the
' connections to the MariaDB server that stands in for SQL Server.

''' <summary>The task object of a Task; the step that names it runs Execute.</summary>
Public MustInherit Class CustomTask
    Public Property Name As String
    Friend MustOverride Sub Execute(ByVal pkg As Package)
End Class

''' <summary>Class "DTSExecutePackageTask": runs the package stored in FileName.</summary>
Public Class ExecutePackageTask
    Inherits CustomTask
    Public Property FileName As String

    Friend Overrides Sub Execute(ByVal pkg As Package)
        Dim inner As New Package2Class
        inner.LoadFromStorageFile(FileName, "", Nothing, Nothing, Nothing)
        ' A failure inside the package fails this task with its code and description.
        inner.FailOnError = True
        inner.Execute()
    End Sub
End Class

''' <summary>Class "DTSExcelImportTask": inserts the rows of the first worksheet of the .xls workbook
''' named by the global variable FileNameVariable (first row: column names) into DestinationTable.</summary>
Public Class ExcelImportTask
    Inherits CustomTask
    Public Property FileNameVariable As String
    Public Property DestinationServer As String
    Public Property DestinationUseTrustedConnection As Boolean
    Public Property DestinationDatabase As String
    Public Property DestinationTable As String

    Friend Overrides Sub Execute(ByVal pkg As Package)
        Dim file = IO.Path.Combine(pkg.Folder, CStr(pkg.GlobalVariables.First(Function(v) v.Name = FileNameVariable).Value))
        Using stream = IO.File.OpenRead(file), reader = ExcelReaderFactory.CreateBinaryReader(stream),
              conn = Server.Connect(DestinationServer, DestinationUseTrustedConnection, DestinationDatabase)
            Dim names As String() = Nothing
            While reader.Read()
                Dim values = Enumerable.Range(0, reader.FieldCount).Select(Function(i) reader.GetValue(i)).ToArray()
                If names Is Nothing Then
                    names = values.Select(Function(v) CStr(v)).ToArray()
                Else
                    Server.InsertRow(conn, DestinationTable, names, values)
                End If
            End While
        End Using
    End Sub
End Class

Public Enum DTSTransfer_CopyDataOption
    DTSTransfer_ReplaceData = 1
End Enum

''' <summary>Class "DTSTransferObjectsTask": copies the tables of SourceDatabase into DestinationDatabase.
''' Tables are the only objects copied.</summary>
Public Class TransferObjectsTask2
    Inherits CustomTask
    Public Property SourceServer As String
    Public Property SourceUseTrustedConnection As Boolean
    Public Property SourceDatabase As String
    Public Property DestinationServer As String
    Public Property DestinationUseTrustedConnection As Boolean
    Public Property DestinationDatabase As String
    Public Property CopyAllObjects As Boolean
    Public Property IncludeDependencies As Boolean
    Public Property IncludeLogins As Boolean
    Public Property IncludeUsers As Boolean
    Public Property DropDestinationObjectsFirst As Boolean
    Public Property CopySchema As Boolean
    Public Property CopyData As DTSTransfer_CopyDataOption

    Friend Overrides Sub Execute(ByVal pkg As Package)
        If Not CopyAllObjects Then Return
        Using source = Server.Connect(SourceServer, SourceUseTrustedConnection, SourceDatabase),
              destination = Server.Connect(DestinationServer, DestinationUseTrustedConnection, DestinationDatabase)
            For Each table As DataRow In Server.Query(source, "SHOW FULL TABLES WHERE Table_type = 'BASE TABLE'").Rows
                Dim name = "`" & CStr(table(0)) & "`"
                If DropDestinationObjectsFirst Then Server.Command(destination, "DROP TABLE IF EXISTS " & name).ExecuteNonQuery()
                If CopySchema Then Server.Command(destination, Server.Query(source, "SHOW CREATE TABLE " & name).Rows(0)(1)).ExecuteNonQuery()
                If CopyData = DTSTransfer_CopyDataOption.DTSTransfer_ReplaceData Then
                    Server.Command(destination, "DELETE FROM " & name).ExecuteNonQuery()
                    Dim rows = Server.Query(source, "SELECT * FROM " & name)
                    Dim columns = rows.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray()
                    For Each row As DataRow In rows.Rows
                        Server.InsertRow(destination, CStr(table(0)), columns, row.ItemArray)
                    Next
                End If
            Next
        End Using
    End Sub
End Class

Friend Module Server
    ''' <summary>A trusted connection is MariaDB's local socket as the running OS user; a SQL login goes
    ''' over TCP to the server, or to DTS_SERVER where that is set ("(local)" is this machine).</summary>
    Function Connect(ByVal serverName As String, ByVal trusted As Boolean, ByVal database As String,
                     Optional ByVal user As String = Nothing, Optional ByVal password As String = Nothing) As MySqlConnection
        Dim b As New MySqlConnectionStringBuilder With {.Database = database, .UserID = user, .Password = password}
        If trusted Then
            b.Server = "/run/mysqld/mysqld.sock"
            b.UserID = Environment.UserName
        Else
            b.Server = If(Environment.GetEnvironmentVariable("DTS_SERVER"), If(serverName = "(local)", "localhost", serverName))
        End If
        Dim conn As New MySqlConnection(b.ConnectionString)
        conn.Open()
        Return conn
    End Function

    Function Command(ByVal conn As MySqlConnection, ByVal sql As String, ByVal ParamArray values As Object()) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, conn)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    Function Query(ByVal conn As MySqlConnection, ByVal sql As String) As DataTable
        Dim result As New DataTable
        Using reader = Command(conn, sql).ExecuteReader()
            result.Load(reader)
        End Using
        Return result
    End Function

    Sub InsertRow(ByVal conn As MySqlConnection, ByVal table As String, ByVal columns As String(), ByVal values As Object())
        Dim sql = "INSERT INTO `" & table & "` (`" & String.Join("`, `", columns) & "`) VALUES (" &
                  String.Join(", ", columns.Select(Function(c, i) "@p" & i)) & ")"
        Command(conn, sql, values).ExecuteNonQuery()
    End Sub
End Module
