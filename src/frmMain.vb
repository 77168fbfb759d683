''' <summary>
''' Main window of the program: each of its five buttons shows one job form through the form's
''' default instance. Show does not wait for the form, so several job forms can be open side by
''' side.
''' </summary>
Public Class frmMain

    Private Sub btnStoredOnServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStoredOnServer.Click
        ' Form1 is the stored-on-server job; the tests find it by the window title that this
        ' button's text also carries.
        Form1.Show()
    End Sub

    Private Sub btnStructuredFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStructuredFile.Click
        frmExecuteDTSStoredStructuredFile.Show()
    End Sub

    Private Sub btnImportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportExcel.Click
        frmImportExcelusingDTS.Show()
    End Sub

    Private Sub btnCopyDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyDatabase.Click
        frmCopyDatabaseUsingDTS.Show()
    End Sub

    Private Sub btnErrorHandling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnErrorHandling.Click
        frmErrorHandling.Show()
    End Sub
End Class
