''' <summary>
''' Opens each of the five job forms by its main-window button title, checks that the form is
''' visible, and then closes it.
''' </summary>
Public Class MainTests
    <Fact>
    Sub EachButtonOpensItsForm()
        For Each title In {"Execute DTS Stored on Server", "Execute DTS (Stored as Structured File)", "Import Excel File Using DTS",
                           "Copy Database Using DTS (Custom Task)", "Handling DTS Errors"}
            Dim form = Open(title)
            Assert.True(form.Visible)
            form.Close()
        Next
    End Sub
End Class
