''' <summary>
''' Builds an in-memory DTS package with one step that runs an Execute Package task on a package
''' file under the application directory, then executes it. The upload handler calls RunPackage and
''' shows any exception that escapes. If Execute throws, each completed step whose result is failure
''' is reported in a message box, with its code formatted by sErrorNumConv.
''' </summary>
Public Class frmErrorHandling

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
        ' With FailOnError set, a failing step makes Execute throw, which is what routes control
        ' into the Catch block below.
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
            ' The step finds its task by name, so TaskName must equal the task's Name set above.
            .TaskName = taskCustomTask.Name
            .Name = "ExecobjPkgStep"
            .ExecuteInMainThread = True
        End With
        pkg.Steps.Add(s)
        pkg.Tasks.Add(t)

        ' Execute the package
        Try
            pkg.Execute()
        Catch ex As Exception
            ' Enumerate through non-successful steps.
            Dim oStep As DTS.Step
            For Each oStep In pkg.Steps
                ' Steps that never finished are skipped; only completed steps with a failure
                ' result are reported.
                If oStep.ExecutionStatus = DTS.DTSStepExecStatus.DTSStepExecStat_Completed Then
                    If oStep.ExecutionResult = DTS.DTSStepExecResult.DTSStepExecResult_Failure Then
                        Dim lErrCode As Long
                        Dim sMessage As String
                        Dim sDescription, sSource As String
                        ' Get error info
                        s.GetExecutionErrorInfo(lErrCode, sSource, sDescription, Nothing, 0, Nothing)
                        ' Present error info
                        sMessage = sMessage & _
                            vbCrLf & "Step " & oStep.Name & " failed, error: " & sErrorNumConv(lErrCode) & vbCrLf & sDescription & vbCrLf
                        MessageBox.Show(sMessage)
                    End If
                End If

            Next

        End Try
        taskCustomTask = Nothing
        t = Nothing
        s = Nothing
        ' This runs after the Try block, so it is reached only if nothing before Execute threw.
        pkg.UnInitialize()
    End Sub

    ''' <summary>
    ''' Shows a code as hex and decimal; outside ±65535 the decimal part splits into the high bits
    ''' in hex plus the low 16 bits, e.g. 131073 gives "x20001,  x20000 + 1".
    ''' </summary>
    Private Function sErrorNumConv(ByVal lErrNum As Long) As String
        If (lErrNum < 65536 And lErrNum > -65536) Then
            Return "x" & Hex(lErrNum) & ",  " & lErrNum
        Else
            Return "x" & Hex(lErrNum) & ",  x" & _
                Hex(lErrNum And &HFFFF0000) & " + " & (lErrNum And 65535)
        End If
    End Function
End Class
