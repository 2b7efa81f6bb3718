''' <summary>
''' Runs the built SQLImporter.exe against the MariaDB that stubs/mariadb/start.sh starts, with the
''' accounts of Program.vb, and checks what its sync pass leaves in the cloud tables.
''' </summary>
Public Class ImporterTests
    ''' <summary>
    ''' Tables named without a database prefix resolve to batching, the default database in this
    ''' connection.
    ''' </summary>
    Private Const Local As String = "server=localhost; database=batching; user id=Admin; password=<password>"
    ''' <summary>
    ''' The cloud tables table4, table5 and table6 that the assertions read are all reached through
    ''' this connection.
    ''' </summary>
    Private Const Cloud As String = "server=cloud-db.example; Database=cloud_batch; username=batch_admin; password=<password>"

    ''' <summary>
    ''' Empties every local table the tests fill, plus the three cloud tables, then seeds one plant
    ''' row, 21 material rows, three batches, three inward rows and two outward rows, so each test
    ''' starts from the same data.
    ''' </summary>
    Public Sub New()
        For Each table As String In {"batching.Table1", "batching.table13", "batching.table15", "batching.table18", "batching2.table7"}
            Execute(Local, "TRUNCATE TABLE " & table)
        Next
        For Each table As String In {"table4", "table5", "table6"}
            Execute(Cloud, "TRUNCATE TABLE " & table)
        Next
        ' Values bind in order to @p0 through @p8; for example, Field16 "42" is what the first
        ' test expects as plant_number, and Field36 "CUS1" is the customer ID it expects on every
        ' cloud row.
        Execute(Local, "INSERT INTO Table1 (Field1, Field3, Field6, Field10, Field11, Field16, Field34, Field35, Field36) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)", "Plant A", "1 Mill Road", "6", "3", "2", "42", "3", "1", "CUS1")
        ' seq_0_to_20 is a MariaDB sequence table holding 0 to 20, so this inserts 21 rows, m0 to
        ' m20.
        Execute(Local, "INSERT INTO table13 (Field4) SELECT CONCAT('m', seq) FROM seq_0_to_20")
        For n As Integer = 1 To 3
            AddBatch(n, "Q" & n)
            AddInward("Active", "A" & n)
        Next
        AddOutward(1)
        AddOutward(2)
    End Sub

    Private Shared Sub Execute(ByVal connection As String, ByVal sql As String, ByVal ParamArray values As Object())
        Using con As New MySqlConnection(connection), command As New MySqlCommand(sql, con)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            con.Open()
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Only the cloud database is read; Fill opens and closes the connection itself.
    ''' </summary>
    Private Shared Function Query(ByVal sql As String) As DataTable
        Dim result As New DataTable
        Using adapter As New MySqlDataAdapter(sql, Cloud)
            adapter.Fill(result)
        End Using
        Return result
    End Function

    Private Shared Sub AddBatch(ByVal docket As Integer, ByVal qty As String)
        ' Every text field is derived from the docket; docket 1 gives R1, C1, S1, V1, M1 and a
        ' time ending "09:07:01", which the first test expects back.
        Execute(Local, "INSERT INTO table18 (Field1, Field4, Field7, Field9, Field13, Field15, Field21, Field32) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", docket, "R" & docket, "C" & docket, "S" & docket, "V" & docket, "M" & docket, qty, "2026-12-01 09:07:0" & docket)
    End Sub

    Private Shared Sub AddInward(ByVal status As String, ByVal agg1 As String)
        ' No ID is given, so the rows take IDs from the table; the later test relies on the three
        ' seeded rows being 1 to 3.
        Execute(Local, "INSERT INTO batching2.table7 (Field1, Field2, Field3, Field4, Field24, Field33) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", "Vendor", "TN01", status, agg1, "I", "2026-12-02 08:00:00")
    End Sub

    Private Shared Sub AddOutward(ByVal id As Integer)
        Execute(Local, "INSERT INTO table15 (ID, Field3, Field6, Field10, Field30, Field32) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", id, "Customer" & id, "TN09", "O" & id, "Z", "2026-12-03 11:30:00")
    End Sub

    ''' <summary>
    ''' Starts SQLImporter.exe as its users do, waits until done says the pass has written what is
    ''' expected, at most the seconds given, then ends the process by its id.
    ''' </summary>
    Private Shared Sub RunPass(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        ' The path is quoted so that a base directory containing spaces still reaches mono as one
        ' argument.
        Dim importer As Process = Process.Start("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SQLImporter.exe") & """")
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Polls every 200 ms; on timeout nothing is raised here, and the test's own assertions
            ' report the failure.
            While Not done() AndAlso watch.Elapsed.TotalSeconds < seconds
                Threading.Thread.Sleep(200)
            End While
        Finally
            ' The process is killed even when done returned true, so no importer is still running
            ' for the next test.
            Process.GetProcessById(importer.Id).Kill()
            importer.WaitForExit()
        End Try
    End Sub

    Private Shared Function PlantName() As Object
        Dim rows As DataTable = Query("SELECT plant_name FROM table6")
        ' Returns Nothing unless table6 holds exactly one row, so a wait on the plant name keeps
        ' going while there are zero rows or several.
        Return If(rows.Rows.Count = 1, rows.Rows(0)(0), Nothing)
    End Function

    <Fact>
    Public Sub FirstPass_CopiesEverySectionIntoAnEmptyCloud()
        RunPass(Function() "Plant A".Equals(PlantName()))

        Dim batches As DataTable = Query("SELECT Docket_No, Qty, Vehicle, Mix_Design, Site_Name, Customer, Recipe, DATE_FORMAT(Date, '%Y-%m-%d'), CAST(Time AS CHAR) FROM table4 ORDER BY Docket_No")
        Assert.Equal(3, batches.Rows.Count)
        ' Docket 1's row, in the query's column order; the docket number comes back as the string
        ' "1".
        Assert.Equal({"1", "Q1", "V1", "M1", "S1", "C1", "R1", "2026-12-01", "09:07:01"}, batches.Rows(0).ItemArray)

        Dim inward As DataTable = Query("SELECT local_id, status, customer_vendor, vehicle_no, agg1, ice3, DATE_FORMAT(date, '%Y-%m-%d'), CAST(time AS CHAR) FROM table5 WHERE category = 'Inward' ORDER BY local_id")
        Assert.Equal(3, inward.Rows.Count)
        ' The third inward row, whose local_id comes back as an integer, unlike Docket_No.
        Assert.Equal({3, "Active", "Vendor", "TN01", "A3", "I", "2026-12-02", "08:00:00"}, inward.Rows(2).ItemArray)

        Dim outward As DataTable = Query("SELECT local_id, status, customer_vendor, vehicle_no, agg1, ice3 FROM table5 WHERE category = 'Outward' ORDER BY local_id")
        Assert.Equal(2, outward.Rows.Count)
        Assert.Equal({2, "Active", "Customer2", "TN09", "O2", "Z"}, outward.Rows(1).ItemArray)

        Dim plant As DataTable = Query("SELECT plant_address, plant_number, agg_count, cem_count, wat_count, admix_count, ice_count, agg1, cem1, ice3 FROM table6")
        Assert.Equal({"1 Mill Road", "42", "6", "3", "2", "3", "1", "m0", "m6", "m20"}, plant.Rows(0).ItemArray)

        For Each table As String In {"table4", "table5", "table6"}
            ' Every row in each cloud table must carry customer ID CUS1 and plant ID 1.
            Assert.Equal(0, Query("SELECT * FROM " & table & " WHERE IOT_Cus_ID <> 'CUS1' OR Plant_ID <> '1'").Rows.Count)
        Next
    End Sub

    <Fact>
    Public Sub LaterPass_UpdatesTheLastRowsInsertsTheNewerOnesAndMarksDeletions()
        RunPass(Function() "Plant A".Equals(PlantName()))
        ' Between passes: the last batch, inward row and outward row change, new rows are added,
        ' inward row 2 is marked deleted, and the plant is renamed.
        Execute(Local, "UPDATE table18 SET Field21 = 'Q3 more' WHERE Field1 = 3")
        AddBatch(4, "Q4")
        AddBatch(5, "Q5")
        Execute(Local, "UPDATE batching2.table7 SET Field4 = 'A3 more' WHERE ID = 3")
        Execute(Local, "UPDATE batching2.table7 SET Field3 = 'deleted' WHERE ID = 2")
        AddInward("Active", "A4")
        Execute(Local, "UPDATE table15 SET Field10 = 'O2 more' WHERE ID = 2")
        AddOutward(3)
        ' The new name lets the second wait tell this pass's result apart from the first pass's.
        Execute(Local, "UPDATE Table1 SET Field1 = 'Plant B'")

        RunPass(Function() "Plant B".Equals(PlantName()))

        Dim batches As DataTable = Query("SELECT Docket_No, Qty FROM table4 ORDER BY Docket_No")
        ' Five dockets with none repeated, so docket 3 was updated in place rather than copied
        ' again.
        Assert.Equal({"1", "2", "3", "4", "5"}, batches.AsEnumerable().Select(Function(row) row(0)))
        Assert.Equal("Q3 more", batches.Rows(2)(1))
        Assert.Equal("Q5", batches.Rows(4)(1))

        Dim inward As DataTable = Query("SELECT local_id, status, agg1 FROM table5 WHERE category = 'Inward' ORDER BY local_id")
        Assert.Equal(New Object() {1, 2, 3, 4}, inward.AsEnumerable().Select(Function(row) row(0)))
        ' Row 2 keeps its place with status "deleted" instead of being removed.
        Assert.Equal({"Active", "deleted", "Active", "Active"}, inward.AsEnumerable().Select(Function(row) row(1)))
        Assert.Equal("A3 more", inward.Rows(2)(2))

        Dim outward As DataTable = Query("SELECT local_id, agg1 FROM table5 WHERE category = 'Outward' ORDER BY local_id")
        Assert.Equal(New Object() {1, 2, 3}, outward.AsEnumerable().Select(Function(row) row(0)))
        Assert.Equal("O2 more", outward.Rows(1)(1))

        ' Still a single plant row, so the rename replaced the row instead of adding one.
        Assert.Equal(1, Query("SELECT * FROM table6").Rows.Count)
    End Sub

    <Fact>
    Public Sub Pass_WithNoPlantRowWritesNothing()
        Execute(Local, "TRUNCATE TABLE Table1")
        ' done never returns true, so the importer runs the full 5 seconds before it is killed.
        RunPass(Function() False, seconds:=5)

        For Each table As String In {"table4", "table5", "table6"}
            Assert.Equal(0, Query("SELECT * FROM " & table).Rows.Count)
        Next
    End Sub
End Class
