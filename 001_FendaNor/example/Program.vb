' Example: stores two variables through FendaNor.clsVariables, then reads them back through a new instance.
Module Program
    Sub Main()
        Dim store As New FendaNor.clsVariables
        Dim variables As DataTable = store.LoadVariables()
        variables.Rows(1)(1) = "Spindle speed 12000"
        variables.Rows(2)(1) = "Feed rate 800"
        store.SaveVariables(variables)

        Dim reloaded As DataTable = New FendaNor.clsVariables().LoadVariables()
        Console.WriteLine(reloaded.Rows.Count & " variables")
        For n As Integer = 1 To 2
            Console.WriteLine(reloaded.Rows(n)(0) & " = " & reloaded.Rows(n)(1))
        Next
    End Sub
End Module
