Public Class frmImportExcelusingDTS

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        ofd.Filter = "Excel Files|*.xls"
        If ofd.ShowDialog() = DialogResult.OK Then
            txtFile.Text = ofd.FileName
        Else
            ' Cancelling clears the path, so Upload then reports the file as missing.
            txtFile.Text = ""
        End If
    End Sub

    Private Sub cmdUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpload.Click
        ' A blank or missing path shows a message instead of running the package.
        If IO.File.Exists(txtFile.Text) = True Then
            ExecuteDTS(txtFile.Text)
        Else
            MsgBox("File Does Not Exists.", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Loads the stored package, replaces its global variables with a single FileName variable
    ''' holding the chosen path, then runs it.
    ''' </summary>
    Private Sub ExecuteDTS(ByVal FILENAME As String)
        'we need to create the package object
        Dim dtsPackage As DTS.Package2 = New DTS.Package2Class
        Dim dtsPackageLocation As String
        Try
            'we will set the path of the package file here
            dtsPackageLocation = My.Application.Info.DirectoryPath & "\DTSPakages\Import_Stores_DTS.dts"
            'setting the package to load from storage
            dtsPackage.LoadFromStorageFile(dtsPackageLocation, "", Nothing, Nothing, Nothing, "")
            'setting the fail on error property to 'true'
            dtsPackage.FailOnError = True
            Dim objGlobalVariable As DTS.GlobalVariable
            ' Removes the saved global variables so that FileName is the only one passed to the
            ' package; a copy is enumerated, as removing from the live collection skips variables.
            For Each objGlobalVariable In dtsPackage.GlobalVariables.Cast(Of DTS.GlobalVariable).ToList()
                dtsPackage.GlobalVariables.Remove(objGlobalVariable.Name)
            Next
            'adding a global variable named 'FileName' to pass the
            'selected file to the package
            dtsPackage.GlobalVariables.AddGlobalVariable("FileName", FILENAME)
            'we will execute the package here
            dtsPackage.Execute()
            ' Shown only when Execute raised no error, because FailOnError is set.
            MsgBox("Data Imported Successfully.", MsgBoxStyle.Information)
        Catch comex As System.Runtime.InteropServices.COMException
            ' DTS COM errors and all other errors are shown the same way.
            MessageBox.Show(comex.Message, "Error!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'clean up the memory
            dtsPackage.UnInitialize()
            dtsPackage = Nothing
        End Try
        
    End Sub

End Class
