' Stand-in for the DTS Package Object Library (a Windows COM library, not to be had here):
' the package, its steps, tasks and global variables, run in process against MariaDB.

Public Class Package
    Public Property Name As String
    Public Property FailOnError As Boolean
    Public ReadOnly Property Steps As New Global.DTS.Steps
    Public ReadOnly Property Tasks As New Global.DTS.Tasks
    Public ReadOnly Property GlobalVariables As New Global.DTS.GlobalVariables
    ' The folder a relative file name in the package is taken from.
    Friend Folder As String = ""

    ''' <summary>Runs the steps in the order added; with FailOnError the first failed step stops the package.</summary>
    Public Sub Execute()
        For Each s As [Step] In Steps
            s.Run(Me)
            If FailOnError AndAlso s.ExecutionResult = DTSStepExecResult.DTSStepExecResult_Failure Then
                Throw New COMException(s.Failure.Message, s.ErrorCode)
            End If
        Next
    End Sub

    Public Sub UnInitialize()
        Steps.Clear()
        Tasks.Clear()
        GlobalVariables.Clear()
    End Sub

    Public Sub LoadFromStorageFile(ByVal UNCFile As String, ByVal Password As String, ByVal PackageID As String,
                                   ByVal VersionID As String, ByVal Name As String, Optional ByVal pVarPersistStgOfHost As Object = Nothing)
        Load(XDocument.Load(UNCFile), IO.Path.GetDirectoryName(IO.Path.GetFullPath(UNCFile)))
    End Sub

    ''' <summary>Reads the package named PackageName from msdb on the server, logged in with that SQL login.</summary>
    Public Sub LoadFromSQLServer(ByVal ServerName As String, ByVal ServerUserName As String, ByVal ServerPassword As String,
                                 Optional ByVal Flags As Integer = 0, Optional ByVal PackagePassword As String = "",
                                 Optional ByVal PackageGuid As String = "", Optional ByVal PackageVersionGuid As String = "",
                                 Optional ByVal PackageName As String = "", Optional ByVal pVarPersistStgOfHost As Object = Nothing)
        Dim text As Object
        Try
            Using conn = Server.Connect(ServerName, False, "msdb", ServerUserName, ServerPassword)
                text = Server.Command(conn, "SELECT packagedata FROM sysdtspackages WHERE name = @p0", PackageName).ExecuteScalar()
            End Using
        Catch ex As MySqlException
            Throw New COMException(ex.Message, ex.Number)
        End Try
        If text Is Nothing Then Throw New COMException("Package '" & PackageName & "' was not found on server " & ServerName & ".")
        Load(XDocument.Parse(CStr(text)), "")
    End Sub

    ' Package file format: <Package Name=""> with <GlobalVariable Name="" Value=""/>,
    ' <Task Class="" property="value" .../> and <Step Name="" TaskName=""/>.
    Private Sub Load(ByVal doc As XDocument, ByVal folder As String)
        Me.Folder = folder
        Name = doc.Root.@Name
        For Each e In doc.Root.<GlobalVariable>
            GlobalVariables.AddGlobalVariable(e.@Name, e.@Value)
        Next
        For Each e In doc.Root.<Task>
            Dim t = Tasks.[New](e.@Class)
            For Each a In e.Attributes().Where(Function(x) x.Name <> "Class")
                CallByName(t.CustomTask, a.Name.LocalName, CallType.Let, a.Value)
            Next
            Tasks.Add(t)
        Next
        For Each e In doc.Root.<Step>
            Dim s = Steps.[New]()
            s.Name = e.@Name
            s.TaskName = e.@TaskName
            Steps.Add(s)
        Next
    End Sub
End Class

Public Class Package2
    Inherits Package
End Class

Public Class Package2Class
    Inherits Package2
End Class

Public Class PackageClass
    Inherits Package2
End Class

Public Enum DTSStepExecStatus
    DTSStepExecStat_Completed = 4
End Enum

Public Enum DTSStepExecResult
    DTSStepExecResult_Success = 0
    DTSStepExecResult_Failure = 1
End Enum

Public Class [Step]
    Public Property Name As String
    Public Property TaskName As String
    Public Property ExecuteInMainThread As Boolean
    Public Property ExecutionStatus As DTSStepExecStatus
    Public Property ExecutionResult As DTSStepExecResult
    Friend Failure As Exception

    Friend Sub Run(ByVal pkg As Package)
        Failure = Nothing
        Try
            Dim t = pkg.Tasks.FirstOrDefault(Function(x) x.Name = TaskName)
            If t Is Nothing Then Throw New COMException("Task '" & TaskName & "' was not found.")
            t.CustomTask.Execute(pkg)
        Catch ex As Exception
            Failure = ex
        End Try
        ExecutionStatus = DTSStepExecStatus.DTSStepExecStat_Completed
        ExecutionResult = If(Failure Is Nothing, DTSStepExecResult.DTSStepExecResult_Success, DTSStepExecResult.DTSStepExecResult_Failure)
    End Sub

    ' The server's error number where the server refused, else the failure's HResult.
    Friend ReadOnly Property ErrorCode As Integer
        Get
            Return If(TypeOf Failure Is MySqlException, CType(Failure, MySqlException).Number, Failure.HResult)
        End Get
    End Property

    Public Sub GetExecutionErrorInfo(ByRef pErrorCode As Integer, ByRef pbstrSource As String, ByRef pbstrDescription As String,
                                     ByRef pbstrHelpFile As String, ByRef pHelpContext As Integer, ByRef pbstrIDofInterfaceWithError As String)
        If Failure Is Nothing Then Return
        pErrorCode = ErrorCode
        pbstrSource = Failure.Source
        pbstrDescription = Failure.Message
    End Sub
End Class

Public Class Step2
    Inherits [Step]
End Class

Public Class Steps
    Inherits List(Of [Step])

    Public Function [New]() As Step2
        Return New Step2
    End Function
End Class

''' <summary>A task of the package; its name is its custom task's name.</summary>
Public Class Task
    Public ReadOnly Property CustomTask As CustomTask

    Friend Sub New(ByVal customTask As CustomTask)
        Me.CustomTask = customTask
    End Sub

    Public Property Name As String
        Get
            Return CustomTask.Name
        End Get
        Set(ByVal value As String)
            CustomTask.Name = value
        End Set
    End Property
End Class

Public Class Tasks
    Inherits List(Of Task)

    Public Function [New](ByVal ClassName As String) As Task
        Select Case ClassName
            Case "DTSExecutePackageTask" : Return New Task(New ExecutePackageTask)
            Case "DTSTransferObjectsTask" : Return New Task(New TransferObjectsTask2)
            Case "DTSExcelImportTask" : Return New Task(New ExcelImportTask)
        End Select
        Throw New COMException("Unknown task class '" & ClassName & "'.")
    End Function
End Class

Public Class GlobalVariable
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class GlobalVariables
    Inherits List(Of GlobalVariable)

    ' Enumerates by position over the live list, as the library's collections do, so a variable
    ' removed inside For Each makes the next one be skipped.
    Public Shadows Iterator Function GetEnumerator() As IEnumerator
        Dim i = 0
        While i < Count
            Yield Me(i)
            i += 1
        End While
    End Function

    Public Overloads Sub Remove(ByVal Name As String)
        RemoveAll(Function(v) v.Name = Name)
    End Sub

    Public Sub AddGlobalVariable(ByVal Name As String, ByVal Value As Object)
        If Exists(Function(v) v.Name = Name) Then Throw New COMException("Global variable '" & Name & "' already exists.")
        Add(New GlobalVariable With {.Name = Name, .Value = Value})
    End Sub
End Class
