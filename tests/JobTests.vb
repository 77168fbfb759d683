''' <summary>Each job run through its form as the main window opens it, against the server.</summary>
Public Class JobTests
    ''' <summary>
    ''' Ordering by id lets each test compare the table with a fixed list.
    ''' </summary>
    Private Const Stores = "SELECT stor_id FROM pubs.stores ORDER BY stor_id"
    ''' <summary>
    ''' Some tests rewrite this shipped package and restore its text in a Finally block, so later
    ''' tests read it unchanged.
    ''' </summary>
    Private ReadOnly PackageFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DTSPakages", "Import_Stores_DTS.dts")

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so every test starts with an empty stores table.
    ''' </summary>
    Public Sub New()
        Sql("DELETE FROM pubs.stores")
    End Sub

    <Fact>
    Sub StructuredFileImportsShippedWorkbookThenServerRefusesSameKeys()
        Dim form = Open("Execute DTS (Stored as Structured File)")
        ' An empty list means the import showed no message box. The shipped workbook gives stores
        ' 7066, 7067 and 7131.
        Assert.Empty(Click(form, "btnUpload"))
        Assert.Equal({"7066", "7067", "7131"}, Sql(Stores))
        ' The second run inserts the same keys. The box has an empty caption, and its text holds
        ' the server's duplicate-key message after "Error: ".
        Assert.Matches("^: Error: \r\nDuplicate entry '7066'", Click(form, "btnUpload").Single())
        form.Close()
    End Sub

    <Fact>
    Sub ImportExcelImportsChosenWorkbookThenShowsServerError()
        Dim form = Open("Import Excel File Using DTS")
        ' The test's own workbook holds stores 8042 and 8043.
        form.Controls("txtFile").Text = OwnWorkbook()
        Assert.EndsWith(": Data Imported Successfully.", Click(form, "cmdUpload").Single())
        Assert.Equal({"8042", "8043"}, Sql(Stores))
        Assert.StartsWith("Error!!!: Duplicate entry '8042'", Click(form, "cmdUpload").Single())
        form.Close()
    End Sub

    <Fact>
    Sub ImportExcelReplacesEverySavedVariable()
        Dim package = IO.File.ReadAllText(PackageFile)
        ' This puts a second saved variable before the existing one. GlobalVariables enumerates
        ' the live list by position and AddGlobalVariable refuses a repeated name, so success
        ' shows each saved variable was handled.
        IO.File.WriteAllText(PackageFile, package.Replace("<GlobalVariable ", "<GlobalVariable Name=""Owner"" Value=""dbo"" /><GlobalVariable "))
        Try
            Dim form = Open("Import Excel File Using DTS")
            form.Controls("txtFile").Text = OwnWorkbook()
            Assert.EndsWith(": Data Imported Successfully.", Click(form, "cmdUpload").Single())
            Assert.Equal({"8042", "8043"}, Sql(Stores))
            form.Close()
        Finally
            IO.File.WriteAllText(PackageFile, package)
        End Try
    End Sub

    <Fact>
    Sub ImportExcelWithMissingFileRunsNothing()
        Dim form = Open("Import Excel File Using DTS")
        ' The job should stop before running any package, leaving the table empty.
        form.Controls("txtFile").Text = OwnWorkbook() & ".missing"
        Assert.EndsWith(": File Does Not Exists.", Click(form, "cmdUpload").Single())
        Assert.Empty(Sql(Stores))
        form.Close()
    End Sub

    <Fact>
    Sub CopyDatabaseReplacesPubs2TablesWithPubsTables()
        ' pubs.titles gets a real schema and row, and pubs2.titles gets a stale one. The copy must
        ' drop and recreate the table rather than keep the old columns.
        Sql("DROP TABLE IF EXISTS pubs.titles, pubs2.titles;" &
            "CREATE TABLE pubs.titles (title_id VARCHAR(6) PRIMARY KEY, price DECIMAL(8,2)); INSERT INTO pubs.titles VALUES ('BU1032', 19.99);" &
            "CREATE TABLE pubs2.titles (stale INT); INSERT INTO pubs2.titles VALUES (1); INSERT INTO pubs.stores VALUES ('7066', 'Barnum', 'Tustin', 'CA')")
        Dim form = Open("Copy Database Using DTS (Custom Task)")
        Assert.Empty(Click(form, "btnUpload"))
        Const columns = "SELECT table_name, column_name, column_type, column_key FROM information_schema.columns WHERE table_schema = @p0 ORDER BY 1, ordinal_position"
        ' Equal column lists per table show that the schema was copied as well as the rows.
        Assert.Equal(Sql(columns, "pubs"), Sql(columns, "pubs2"))
        Assert.Equal({"BU1032,19.99"}, Sql("SELECT * FROM pubs2.titles"))
        Assert.Equal({"7066,Barnum,Tustin,CA"}, Sql("SELECT * FROM pubs2.stores"))
        form.Close()
    End Sub

    <Fact>
    Sub CopyDatabaseFailureShowsNothingWithoutFailOnError()
        ' Without pubs2 the destination connection fails. Step.Run only records the failure, and
        ' Execute throws only with FailOnError, so no box appears.
        Sql("DROP DATABASE pubs2")
        Try
            Dim form = Open("Copy Database Using DTS (Custom Task)")
            Assert.Empty(Click(form, "btnUpload"))
            form.Close()
        Finally
            Sql("CREATE DATABASE pubs2")
        End Try
    End Sub

    <Fact>
    Sub StoredOnServerRunsStoredPackageAndDisablesStart()
        Dim package = IO.File.ReadAllText(PackageFile)
        ' A package read from the server has an empty Folder, so the workbook name is replaced by
        ' an absolute path; Path.Combine then returns that path unchanged.
        Sql("REPLACE INTO msdb.sysdtspackages VALUES ('YourDTSPackageName', @p0)", package.Replace("stores.xls", OwnWorkbook()))
        Dim form = Open("Execute DTS Stored on Server")
        Assert.Equal({": Action completed"}, Click(form, "btnUpload"))
        Assert.Equal({"8042", "8043"}, Sql(Stores))
        ' A successful run leaves the start button disabled.
        Assert.False(form.Controls("btnUpload").Enabled)
        form.Close()
    End Sub

    <Fact>
    Sub StoredOnServerWithoutPackageRaisesAndKeepsStart()
        Sql("DELETE FROM msdb.sysdtspackages")
        Dim form = Open("Execute DTS Stored on Server")
        ' With no row, LoadFromSQLServer throws a COMException naming the package, and it escapes
        ' the click.
        Assert.Contains("YourDTSPackageName", Assert.Throws(Of COMException)(Sub() Click(form, "btnUpload")).Message)
        Assert.True(form.Controls("btnUpload").Enabled)
        form.Close()
    End Sub

    <Fact>
    Sub ErrorHandlingImportsQuietlyThenListsFailedStep()
        Dim form = Open("Handling DTS Errors")
        Assert.Empty(Click(form, "btnUpload"))
        Assert.Equal(3, Sql(Stores).Count)
        ' 1062 is the server's duplicate-key number, which Step.ErrorCode reports; x426 is the
        ' same value in hex (4×256 + 2×16 + 6).
        Assert.Matches("^: \r\nStep ExecobjPkgStep failed, error: x426,  1062\r\nDuplicate entry '7066'", Click(form, "btnUpload").Single())
        form.Close()
    End Sub

    <Fact>
    Sub ErrorNumbersShowLowAndHighParts()
        ' The method is private, so it is reached by reflection.
        Dim convert = GetType(frmErrorHandling).GetMethod("sErrorNumConv", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using form As New frmErrorHandling
            Assert.Equal("x64,  100", convert.Invoke(form, {100L}))
            ' 131073 is 0x20001: the high part gives x20000 and the low part gives 1.
            Assert.Equal("x20001,  x20000 + 1", convert.Invoke(form, {131073L}))
        End Using
    End Sub
End Class
