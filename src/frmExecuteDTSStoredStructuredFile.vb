''' <summary>
''' Builds an in-memory DTS package whose single step runs an Execute Package task on a package file
''' in the application directory, and executes it when the upload button is clicked. Failures are
''' not examined step by step; any exception leaves RunPackage for the click handler, which shows
''' its message. The Finally block uninitializes the package whether Execute succeeds or throws.
''' </summary>
Public Class frmExecuteDTSStoredStructuredFile

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Try
            RunPackage()
        Catch ex As Exception
            MessageBox.Show("Error: " & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub RunPackage()
        Dim pkg As DTS.Package2 = New DTS.PackageClass()
        pkg.FailOnError = True

        Dim s As DTS.Step = pkg.Steps.New()
        Dim t As DTS.Task = pkg.Tasks.[New]("DTSExecutePackageTask")
        Dim taskCustomTask As DTS.ExecutePackageTask = CType(t.CustomTask, DTS.ExecutePackageTask)
        'path for DTS package (current directory/ file path)
        With taskCustomTask
            .FileName = My.Application.Info.DirectoryPath & "\DTSPakages\Import_Stores_DTS.dts"
            .Name = "ExecobjPkgTask"
        End With

        With s
            .TaskName = taskCustomTask.Name
            .Name = "ExecobjPkgStep"
            .ExecuteInMainThread = True
        End With
        pkg.Steps.Add(s)
        pkg.Tasks.Add(t)

        ' Execute the package
        Try
            pkg.Execute()
        Finally
            taskCustomTask = Nothing
            t = Nothing
            s = Nothing
            pkg.UnInitialize()
        End Try
    End Sub
End Class
