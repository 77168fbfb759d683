''' <summary>
''' Loads a DTS package stored on a SQL Server and runs it when the upload button is clicked; the
''' other button closes the form.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Dim objPKG As New DTS.Package
        With objPKG
            Try
                .LoadFromSQLServer("ServerName", "UserName", "Password", , vbNullString, vbNullString, vbNullString, "YourDTSPackageName", "")
                .Execute()
                MessageBox.Show("Action completed")
                ' The button is disabled only after Execute returns without throwing, so a failed
                ' run leaves it enabled for another try.
                btnUpload.Enabled = False
            Finally
                ' Runs in Finally so the package is uninitialized even when loading or executing
                ' throws.
                .UnInitialize()
            End Try
        End With
    End Sub
End Class
