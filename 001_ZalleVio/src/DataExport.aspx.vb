Imports System.IO
Imports System.Data
Imports System.Data.SqlClient

Public Class DataExport
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"
    End Sub

    ''' <summary>
    ''' Runs the data exporter application to generate the data files
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ' Shell starts the exporter from the site root and returns without waiting, so the page
        ' never sees its result.
        Shell(Server.MapPath("~") & "\ZenmerelDataExporter.exe")

    End Sub

    ''' <summary>
    ''' Retrieves the data by executing the dbo.[ExportData] stored procedure in the WebParams database
    ''' </summary>
    ''' <remarks>
    ''' THIS IS THE PREVIOUS METHOD OF GENERATING THE DATA FILES
    ''' Generation is now done through a separate console application and the ZENMEREL scheduler
    ''' </remarks>
    Private Sub ExportData()
        Dim filePath As String ' The actual file path into which the data is going to be exported
        Dim targetDB As SqlConnection ' This variable holds the connection string that points at WebParams
        Dim gatherData As SqlCommand ' Holds the details of the SPROC that will find the data that needs to be exported
        Dim ds As DataSet ' Holds the returned data set from the stored procedure
        Dim da As SqlDataAdapter ' Fills a dataset from the datareader
        Dim Data(0) As String ' Holds the data that will be written to the file
        Dim tableCount, columnCount, rowCount, arraySize As Integer ' Counters that are used to loop through the tables inside the dataset and then through the table rows to create the appropriate string
        Dim tempString As String ' Will hold each row until it can be written to a text file
        targetDB = New SqlConnection(Application("SQLConnectionString"))
        gatherData = New SqlCommand
        ds = New DataSet
        da = New SqlDataAdapter
        gatherData.CommandTimeout = 100000000
        gatherData.CommandText = "dbo.[ExportData]"
        gatherData.Parameters.Add("@UserName", SqlDbType.VarChar, 50)
        gatherData.Parameters.Add("@Password", SqlDbType.VarChar, 50)
        gatherData.Parameters.Add("@ExportPath", SqlDbType.VarChar, 255)

        gatherData.Parameters("@UserName").Value = "db_user"
        gatherData.Parameters("@Password").Value = "YOUR_PASSWORD"
        gatherData.CommandType = CommandType.StoredProcedure
        gatherData.Connection = targetDB
        da = New SqlDataAdapter(gatherData)
        ' Fill opens and closes the connection itself, so no Open is needed here.
        da.Fill(ds)

        ' The procedure returns result sets in groups of three (path, header, rows), so the count
        ' must be a multiple of three and each path and header set needs a row, or the indexing
        ' below throws.
        For tableCount = 0 To ds.Tables.Count - 1 Step 3
            ' for the first row in all three tables, the file path is in tableCount, the file header is in tableCount + 1
            ' the actual data to be exported is in tableCount + 2.  After 3 tables have been analyzed, the data is 
            ' written to the drive and the loop moves to the next thrree tables.
            filePath = ds.Tables(tableCount).Rows(0).Item(0)
            ' Reset the array to a single element for the new file
            ReDim Preserve Data(0)
            ' The file header will live at element data(0) and be written to the first line of the text file
            Data(0) = ds.Tables(tableCount + 1).Rows(0).Item(0)
            ' With the header at Data(0), the first row lands at index 1; for 3 data rows Data
            ' ends with 4 lines, indices 0 to 3.
            arraySize = arraySize + 1
            ' Every written line ends with a trailing comma, and an empty data set yields a
            ' header-only file.
            For rowCount = 0 To ds.Tables(tableCount + 2).Rows.Count - 1
                ' Loop through the data rows and then loop through each column in each row.  Concatenate them
                ' into a comma-deilimited string and then write that entire string to a line in the text file
                For columnCount = 0 To ds.Tables(tableCount + 2).Columns.Count - 1
                    ' tempString is a comma delimited string of all the column values in a row
                    tempString &= Trim(ds.Tables(tableCount + 2).Rows(rowCount).Item(columnCount).ToString) & ","
                Next
                ' Make the array one element larger
                ReDim Preserve Data(arraySize)
                ' Add the comma- delimited string of the row to a line in the array
                Data(arraySize) = tempString
                ' Reset the row values
                tempString = ""
                arraySize += 1
            Next
            ' write the array to a text file
            File.WriteAllLines(filePath, Data)
            ' Starting the next file from 0 lets the header step move it back to 1.
            arraySize = 0
        Next
        ' This executes the procedure again after the files are written, and its results are
        ' discarded.
        targetDB.Open()
        Try
            gatherData.ExecuteNonQuery()
        Finally
            targetDB.Close()
        End Try

    End Sub

End Class
