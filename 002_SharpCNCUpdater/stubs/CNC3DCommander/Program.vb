' Stand-in for CNC3DCommander, the main program that the updater starts when it closes: a plain
' window bearing its name.
Module Program
    Sub Main()
        Application.Run(New Form With {.Text = "CNC3DCommander"})
    End Sub
End Module
