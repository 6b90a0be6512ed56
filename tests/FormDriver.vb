<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives frmDataManagement as a user does: clicks its buttons and answers the modal window
''' (message box or file dialog) that a click opens, from a timer that ticks inside the modal loop.
''' </summary>
Module FormDriver
    ''' <summary>Clicks the button, hands the modal window it opens to answer, and returns that window's caption.</summary>
    Function Click(button As Button, answer As Action(Of Form)) As String
        Dim caption As String = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each window As Form In Application.OpenForms
                    If Not TypeOf window Is frmDataManagement Then
                        timer.Stop()
                        caption = window.Text
                        answer(window)
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        button.PerformClick()
        timer.Dispose()
        Return caption
    End Function

    ''' <summary>Clicks the button and closes the message box it opens.</summary>
    Function Click(button As Button) As String
        Return Click(button, Sub(box) box.Close())
    End Function

    ''' <summary>Answers a file dialog: types the path into its file name box and presses the button named accept.</summary>
    Function Choose(path As String, accept As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim name = Controls(dialog).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   name.Text = path
                   Controls(dialog).OfType(Of Button).First(Function(b) b.Text = accept).PerformClick()
               End Sub
    End Function

    Private Function Controls(parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each child As Control In parent.Controls
            all.Add(child)
            all.AddRange(Controls(child))
        Next
        Return all
    End Function

    ''' <summary>Writes the lines to a new file in a temporary folder and returns its path.</summary>
    Function NewFile(ParamArray lines() As String) As String
        Dim path = IO.Path.Combine(NewFolder(), "in.csv")
        File.WriteAllLines(path, lines)
        Return path
    End Function

    Function NewFolder() As String
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function
End Module
