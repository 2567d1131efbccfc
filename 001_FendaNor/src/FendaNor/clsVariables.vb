' Keeps a two-column name/contents table in an XML file beside the executable. Constructing the
' class writes that file with 1001 default rows when it is absent, so LoadVariables has a table to
' read. SaveVariables replaces the file with the table it is given.
Imports System.IO

Namespace FendaNor
Public Class clsVariables

    ''' <summary>
    ''' Reads the file and returns a copy of its first table, detached from the local DataSet.
    ''' </summary>
    Public Function LoadVariables() As DataTable
        Dim ds As New DataSet
        ds.ReadXml(Path.GetDirectoryName(Application.ExecutablePath) & Global.Resources.ResourceAccess.outputpath)

        Return ds.Tables(0).Copy
    End Function

    Public Sub SaveVariables(ByVal VariableList As DataTable)
        ' Overwrites the whole file rather than merging.
        VariableList.WriteXml(Path.GetDirectoryName(Application.ExecutablePath) & Global.Resources.ResourceAccess.outputpath)
    End Sub

    Public Sub New()
        If File.Exists(Path.GetDirectoryName(Application.ExecutablePath) & Global.Resources.ResourceAccess.outputpath) = False Then

            Dim objFileStream As FileStream = File.Create(Path.GetDirectoryName(Application.ExecutablePath) & Global.Resources.ResourceAccess.outputpath)
            objFileStream.Close()
            objFileStream = Nothing
            Application.DoEvents()

            Dim ds As New DataSet
            Dim dt As New DataTable
            dt.TableName = Global.Resources.ResourceAccess.tblname
            dt.Columns.Add(Global.Resources.ResourceAccess.colname)
            dt.Columns.Add(Global.Resources.ResourceAccess.colcontents)
            'Load 1001 blank rows

            For n As Integer = 0 To 1000
                ' Names run from Variabletxt followed by 0 up to 1000, so each is unique and gets
                ' the blank contents value.
                dt.Rows.Add(Global.Resources.ResourceAccess.Variabletxt & n, Global.Resources.ResourceAccess.blankrecord)
            Next

            ' Keys the table on the name column, so any later row with a duplicate name is
            ' rejected.
            dt.PrimaryKey = New DataColumn() {dt.Columns(0)}

            'save empty table
            ds.Tables.Add(dt)

            ds.WriteXml(Path.GetDirectoryName(Application.ExecutablePath) & Global.Resources.ResourceAccess.outputpath)
            ds.Dispose()
            dt.Dispose()
        End If

    End Sub

End Class
End Namespace
