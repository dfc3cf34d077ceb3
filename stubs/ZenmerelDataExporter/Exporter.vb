' Stand-in for ZenmerelDataExporter.exe, the exporter program that DataExport's Export button starts
' from the site's folder (not part of the first commit). It does what the page's older ExportData
' method did: runs dbo.[ExportData] and writes each file it describes (result sets in threes: the
' file's path, its header line, its rows, each row's values joined by commas). The connection string
' is the site's: appSettings conString of the web.config beside it, decrypted as the site does. The
' files go to the Export folder beside it.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO

Module Exporter

    Sub Main()
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Dim config As New Xml.XmlDocument
        config.Load(Path.Combine(folder, "web.config"))
        Dim conString As String = config.SelectSingleNode("//appSettings/add[@key='conString']/@value").Value
        Dim connection As String = New JalteNor.ImageDecoder().DecryptString(Convert.FromBase64String(conString))
        Dim exportPath As String = Path.Combine(folder, "Export")
        Directory.CreateDirectory(exportPath)

        Dim command As New SqlCommand("dbo.[ExportData]", New SqlConnection(connection))
        command.CommandType = CommandType.StoredProcedure
        command.Parameters.Add("@ExportPath", SqlDbType.VarChar, 255).Value = exportPath
        Dim data As New DataSet
        Call New SqlDataAdapter(command).Fill(data)

        For i As Integer = 0 To data.Tables.Count - 3 Step 3
            Dim lines As New List(Of String)
            lines.Add(CStr(data.Tables(i + 1).Rows(0)(0)))
            For Each row As DataRow In data.Tables(i + 2).Rows
                Dim line As String = ""
                For Each value As Object In row.ItemArray
                    line &= Trim(value.ToString()) & ","
                Next
                lines.Add(line)
            Next
            File.WriteAllLines(CStr(data.Tables(i).Rows(0)(0)), lines.ToArray())
        Next
    End Sub

End Module
