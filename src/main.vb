''' <summary>
''' Builds shared startup state, the application folder path and an empty two-column string table,
''' then shows Form1 modally.
''' </summary>
Module main
    Public strdir As String
    Public table As DataTable
    Public col1 As DataColumn
    Public col2 As DataColumn
    Public dtView As DataView
    Public sc() As Char = ","
    Public ss() As String

    <STAThread()> Public Sub Main()

        Dim frm As Form1
        ' The trailing backslash lets a file name be appended directly.
        strdir = Application.StartupPath & "\"
        table = New DataTable("temp")
        col1 = New DataColumn("filepath")
        col1.DataType = System.Type.GetType("System.String")
        col2 = New DataColumn("filedate")
        col2.DataType = System.Type.GetType("System.String")
        table.Columns.Add(col1)
        table.Columns.Add(col2)
        frm = New Form1
        ' ShowDialog blocks, so Main returns only after the form closes.
        frm.ShowDialog()
    End Sub

End Module
