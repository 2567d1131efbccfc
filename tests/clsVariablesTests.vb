''' <summary>
''' Checks FendaNor.clsVariables against its store file, Variables.xml beside the test binaries.
''' With no file, a new instance writes a blank table of 1001 rows, Variable0 to Variable1000, with
''' empty Contents. A saved edit is then read back by a later instance.
''' </summary>
Public Class clsVariablesTests
    Private ReadOnly StoreFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Variables.xml")

    <Fact>
    Public Sub CreateWritesTheBlankTableOnceAndLeavesAnExistingFile()
        ' Deleting the file first makes each test begin from the blank table, whatever an earlier
        ' test saved.
        File.Delete(StoreFile)
        Dim variables As DataTable = New FendaNor.clsVariables().LoadVariables()
        Assert.True(File.Exists(StoreFile))
        Assert.Equal(1001, variables.Rows.Count)
        Assert.Equal("Variable0", variables.Rows(0)("Name"))
        Assert.Equal("Variable1000", variables.Rows(1000)("Name"))
        Assert.Equal("", variables.Rows(7)("Contents"))

        ' Text that is not a table checks that constructing another instance leaves an existing
        ' file as it was.
        File.WriteAllText(StoreFile, "kept")
        Dim store As New FendaNor.clsVariables
        Assert.Equal("kept", File.ReadAllText(StoreFile))
    End Sub

    <Fact>
    Public Sub SavedEditIsLoadedByTheNextInstance()
        File.Delete(StoreFile)
        Dim store As New FendaNor.clsVariables
        Dim variables As DataTable = store.LoadVariables()
        variables.Rows(7)("Contents") = "X offset 12.5"
        store.SaveVariables(variables)

        Dim reloaded As DataTable = New FendaNor.clsVariables().LoadVariables()
        Assert.Equal("X offset 12.5", reloaded.Rows(7)("Contents"))
        Assert.Equal("Variable7", reloaded.Rows(7)("Name"))
        Assert.Equal(1001, reloaded.Rows.Count)
    End Sub
End Class
