''' <summary>
''' Runs a new frmDataManagement as the application's main form.
''' </summary>
Module Program
    Sub Main()
        Application.Run(New frmDataManagement)
    End Sub
End Module
