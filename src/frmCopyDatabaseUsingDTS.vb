''' <summary>
''' Builds a DTS package in code and runs it to copy the pubs database's schema and data into pubs2
''' on the local server. The upload button calls CopyDatabase, which creates a step and a Transfer
''' Objects task, configures them, links the step to the task by name, adds both to the package and
''' executes it. Exceptions are reported in a message box, and the package is uninitialized whether
''' or not the run succeeds.
''' </summary>
Public Class frmCopyDatabaseUsingDTS

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        CopyDatabase()
    End Sub
    Private Sub CopyDatabase()
        Dim objPackage As DTS.Package2 = New DTS.Package2Class
        Dim objTransferObjectsTask As DTS.TransferObjectsTask2
        Dim objStep As DTS.Step2
        Dim objTask As DTS.Task

        Try
            '--- Create the package steps and tasks
            objStep = objPackage.Steps.New
            objTask = objPackage.Tasks.New("DTSTransferObjectsTask")
            ' The generic task is cast to its transfer-specific interface so the copy settings can
            ' be set; the generic task object is the one added to the package.
            objTransferObjectsTask = objTask.CustomTask

            objPackage.FailOnError = False

            '--- Set step properties
            With objStep
                .Name = "Copy Database design and data"
                .ExecuteInMainThread = True
            End With

            '--- Set task properties
            With objTask
                .Name = "PkgTask"
            End With

            '--- Set Transfer Objects task properties
            With objTransferObjectsTask
                ' The step finds its task through this name, copied into TaskName below, so the
                ' two must stay in step.
                .Name = "DTSTransferObjectsTask"
                .SourceServer = "(local)"
                .SourceUseTrustedConnection = True
                .SourceDatabase = "pubs"
                .DestinationServer = "(local)"
                .DestinationUseTrustedConnection = True
                .DestinationDatabase = "pubs2"

                '--- *** Copy database design and data ***
                .CopyAllObjects = True
                .IncludeDependencies = False
                .IncludeLogins = False
                .IncludeUsers = False
                ' Destination objects are dropped before the copy and ReplaceData replaces
                ' existing rows, so pubs2 ends up mirroring pubs rather than merging with it.
                .DropDestinationObjectsFirst = True
                .CopySchema = True
                .CopyData = DTS.DTSTransfer_CopyDataOption.DTSTransfer_ReplaceData
            End With

            '--- Save the task info to the step that will execute it
            objStep.TaskName = objTransferObjectsTask.Name

            '--- Add the step
            objPackage.Steps.Add(objStep)

            '--- Add the task
            objPackage.Tasks.Add(objTask)

            '--- Execute the package
            objPackage.Execute()

        Catch ex As Exception
            ' The package name serves as the dialog caption.
            MsgBox("Package failed error: " & vbCrLf & _
                ex.Message & vbCrLf, MsgBoxStyle.Exclamation, objPackage.Name)
        Finally
            '--- Release reference
            objTransferObjectsTask = Nothing
            '--- Release reference
            objTask = Nothing
            '--- Release reference
            objStep = Nothing
            '--- Release reference
            objPackage.UnInitialize()
        End Try

    End Sub
End Class
