<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program as a person does, and reads the server as its owner.</summary>
Module Ui
    Private main As frmMain

    ''' <summary>Clicks the main window's button of that title and returns the form it opened.</summary>
    Function Open(ByVal title As String) As Form
        If main Is Nothing Then main = New frmMain : main.Show()
        main.Controls.OfType(Of Button).Single(Function(c) c.Text = title).PerformClick()
        Return Application.OpenForms.Cast(Of Form).Single(Function(f) f.Text = title)
    End Function

    ''' <summary>Clicks a button of the form; each message box it shows is closed and its caption and
    ''' text returned.</summary>
    Function Click(ByVal form As Form, ByVal button As String) As List(Of String)
        Dim shown As New List(Of String)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                                           shown.Add(box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                                           box.Close()
                                       Next
                                   End Sub
            timer.Start()
            CType(form.Controls(button), Button).PerformClick()
        End Using
        Return shown
    End Function

    Function Sql(ByVal query As String, ByVal ParamArray values As Object()) As List(Of String)
        Using conn As New MySqlConnection("Server=/run/mysqld/mysqld.sock;User ID=" & Environment.UserName)
            conn.Open()
            Dim cmd As New MySqlCommand(query, conn)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Dim rows As New List(Of String)
            Using reader = cmd.ExecuteReader()
                While reader.Read()
                    rows.Add(String.Join(",", Enumerable.Range(0, reader.FieldCount).Select(Function(i) reader(i))))
                End While
            End Using
            Return rows
        End Using
    End Function

    Function OwnWorkbook() As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "own_stores.xls")
    End Function
End Module
