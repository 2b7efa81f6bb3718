' Copies records from two local MySQL databases to a cloud MySQL database on a timer. Main starts
' a Windows Forms timer and a message loop. Each tick pings a public host and, if it answers, runs
' loading, which opens one connection to each database and then runs five sections in turn: docket
' rows, Inward rows, Inward deletions, Outward rows and the plant settings row. Each section
' compares a local count or highest ID with the cloud's value for the current customer and plant
' 1, then updates the newest cloud row or inserts the missing ones. No progress is stored locally,
' so every pass works out what to send from what the cloud already holds.
Imports MySql.Data.MySqlClient

Module importer
    ''' <summary>
    ''' A Windows Forms timer, declared WithEvents so Timer1_Tick can handle its Tick event; its
    ''' ticks arrive only through the message loop that Main starts. Its interval stays at the
    ''' default of 100 milliseconds until the first tick, so the first pass starts shortly after
    ''' launch.
    ''' </summary>
    Friend WithEvents Timer1 As New Timer
    ''' <summary>
    ''' Set from the ping in Timer1_Tick and read only there, to decide whether loading runs.
    ''' </summary>
    Dim ok As Integer = 0
    ''' <summary>
    ''' Customer ID for the current pass, reassigned from the first row of Table1 at the start of
    ''' each loading call; every cloud query and insert uses it to pick and tag this customer's
    ''' rows.
    ''' </summary>
    Dim customerclientid As String = ""
    ''' <summary>
    ''' Connection strings for the first local database, the second local database and the cloud
    ''' database. loading opens one connection with each per pass and closes all three when the pass
    ''' ends.
    ''' </summary>
    Dim dbproviderlocal = "server=localhost; database=batching; user id=Admin; password=<password>"
    Dim dbproviderlocal2 = "server=localhost; database=batching2; user id=Admin; password=<password>"
    Dim dbprovidercloud = "server=cloud-db.example; Database=cloud_batch; username=batch_admin; password=<password>"
    ''' <summary>
    ''' Starts the timer, then runs a message loop with no form. The loop keeps the process alive
    ''' and delivers the timer's ticks; Application.Run returns only when the application exits.
    ''' </summary>
    Public Sub Main()
        Timer1.Start()
        Application.Run()
    End Sub


    ''' <summary>
    ''' Runs at most one sync pass per tick, and only when the network answers a ping.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' 240000 ms is four minutes. Setting it on every tick is harmless; it only changes
        ' anything on the first tick, which fires after the default interval.
        Timer1.Interval = 240000
        ' Stopped for the length of the pass, so a message box left open does not let the next
        ' tick start a second pass. The four minutes count again from the end of the pass.
        Timer1.Stop()
        Try
            ' Ping with a 300 ms timeout. No reply skips the pass until the next tick. An
            ' exception from Ping, such as a host name that cannot be resolved, goes to the catch
            ' below and also skips the pass.
            If My.Computer.Network.Ping("www.google.com", 300) Then
                ok = 1
            Else
                ok = 0
            End If
            If ok = 1 Then
                loading()
            End If
            ' ok ends at 1 whenever this Try completes, whether or not a pass ran; only the catch
            ' leaves it at 0.
            ok = 1



        Catch ex As Exception
            ' loading catches its own exceptions, so this catch mostly sees failures of the ping
            ' itself.
            ok = 0
        End Try
        ' Also reached after the catch, so a failed ping does not stop the cycle.
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Turns a cell value into text by concatenating it with an empty string, then escapes it with
    ''' MySqlHelper.EscapeString so quotes and backslashes in the value cannot end the single-quoted
    ''' literal it is spliced into. The sections pass the values they copy from local rows into
    ''' cloud queries through here.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return MySqlHelper.EscapeString("" & value)
    End Function

    ''' <summary>
    ''' One sync pass. The five sections run in a fixed order on the shared connections. Each has
    ''' its own Try, so a failure shows a message box and the next section still runs. Each section
    ''' decides what to send by comparing local data with the cloud's rows for this customer and
    ''' plant 1, so rows that a failed pass did not send are picked up by a later pass.
    ''' </summary>
    Private Sub loading()
        ' Declared outside the Try and set to Nothing, so the Finally block closes only the
        ' connections that were created.
        Dim conlocal1 As MySqlConnection = Nothing
        Dim conlocal2 As MySqlConnection = Nothing
        Dim conserver As MySqlConnection = Nothing
        Try
            conlocal1 = New MySqlConnection
            conlocal1.ConnectionString = dbproviderlocal
            ' All three connections are opened before any section runs. If any of them fails, the
            ' outer catch reports it and skips the whole pass.
            conlocal1.Open()
            conlocal2 = New MySqlConnection
            conlocal2.ConnectionString = dbproviderlocal2
            conlocal2.Open()
            conserver = New MySqlConnection
            conserver.ConnectionString = dbprovidercloud
            conserver.Open()

            ' Table1 is read once per pass. Its first row supplies the customer ID here and the
            ' plant settings in the table6 section at the end, so mydata1 must stay in scope for
            ' the whole method.
            Dim mydata1 As New DataSet
            ' Reused as scratch query text by every section; each query is built fresh just before
            ' it runs, so no value carries over between sections.
            Dim sql1, sql2, sql3 As String
            sql1 = "SELECT * FROM Table1 ORDER BY ID ASC "
            Dim adp1 As MySqlDataAdapter
            adp1 = New MySqlDataAdapter(sql1, conlocal1)
            adp1.Fill(mydata1, "tbl1")
            ' The customer ID is escaped once here and then spliced directly into every cloud
            ' query. Table1 must have at least one row, or this line throws and the outer catch
            ' reports it and skips the whole pass.
            customerclientid = MySqlHelper.EscapeString(mydata1.Tables("tbl1").Rows(0).Item("Field36"))
            '''''''''''''''''''''''''''   table4  ''''''''''''''''''''''
            Try
                ' Untyped locals, so they hold whatever ExecuteScalar returns and the = and >
                ' tests below are late-bound.
                Dim lctable18cnt
                Dim servertable18cnt

                ' Counts every local table18 row. The section treats each local row as exactly one
                ' cloud table4 row, so the two counts are comparable.
                sql3 = "SELECT COUNT(*) FROM table18"
                Dim cmd3 As New MySqlCommand(sql3, conlocal1)
                lctable18cnt = cmd3.ExecuteScalar

                ' The Category and Plant_ID filters here must match the values the inserts below
                ' write, or the counts will never agree and the section will keep resending rows.
                sql2 = "SELECT COUNT(*) FROM table4 where IOT_Cus_ID = '" & customerclientid & "' and Category = 'Plant' and Plant_ID = '1'"
                Dim cmd2 As New MySqlCommand(sql2, conserver)
                servertable18cnt = cmd2.ExecuteScalar
                ' Three outcomes: equal counts refresh the Qty of the newest docket; a larger
                ' local count sends the missing rows; a smaller local count does nothing, so this
                ' section never removes cloud rows.
                If lctable18cnt = servertable18cnt Then
                    Dim mydata6 As New DataSet
                    Dim sql5 As String
                    ' Takes the row whose Field1 equals the local row count as the newest record.
                    ' This relies on Field1 numbering the rows 1 to n without gaps. If no row
                    ' matches, Rows(0) throws and the catch below reports it and ends the section.
                    sql5 = "SELECT * FROM Table18 Where Field1 = '" & lctable18cnt & "' ORDER BY ID ASC "
                    Dim adp6 As MySqlDataAdapter
                    adp6 = New MySqlDataAdapter(sql5, conlocal1)
                    adp6.Fill(mydata6, "tbl18")
                    ' Only Qty is refreshed. The cloud row is found by customer, category, plant
                    ' and a Docket_No equal to the local Field1; its other columns stay unchanged.
                    sql3 = "UPDATE table4 SET " & "Qty = '" & SqlText(mydata6.Tables("tbl18").Rows(0).Item("Field21")) & "' where IOT_Cus_ID = '" & customerclientid & "' and Category = '" & "Plant" & "'   and    " & "Plant_ID = '" & "1" & "' and Docket_No = '" & SqlText(mydata6.Tables("tbl18").Rows(0).Item("Field1")) & "'"
                    Dim cmd5 As New MySqlCommand(sql3, conserver)
                    cmd5.ExecuteNonQuery()
                ElseIf lctable18cnt > servertable18cnt Then

                    ' The range sync has its own Try, so its errors are reported apart from the
                    ' count queries above; either catch ends only this section.
                    Try
                        Dim mydata2 As New DataSet
                        Dim sql4 As String
                        ' The range is inclusive at both ends and starts at the cloud count, so it
                        ' also fetches the last row the cloud already has. Example: a local count
                        ' of 12 and a cloud count of 9 fetch the rows with Field1 9, 10, 11 and
                        ' 12; row 9 is updated and rows 10 to 12 are inserted, which brings the
                        ' cloud count to 12.
                        sql4 = "SELECT * FROM Table18 Where Field1 Between '" & servertable18cnt & "' and '" & lctable18cnt & "'" & "ORDER BY ID ASC "
                        Dim adp2 As MySqlDataAdapter
                        adp2 = New MySqlDataAdapter(sql4, conlocal1)
                        adp2.Fill(mydata2, "tbl18")
                        Dim count As Integer = mydata2.Tables("tbl18").Rows.Count
                        ' An empty cloud has nothing to update, so every fetched row is inserted,
                        ' starting from index 0.
                        If servertable18cnt = 0 Then

                            For count1 As Integer = 0 To count - 1 Step 1

                                ' Field32 is parsed as the row's timestamp. DateTime.Parse uses
                                ' the current culture; text it cannot parse throws, the catch
                                ' below ends the section, and rows inserted before that stay on
                                ' the cloud. The next pass starts from the new cloud count and
                                ' reaches the same row again.
                                Dim dt As String = mydata2.Tables("tbl18").Rows(count1).Item("Field32")
                                Dim t As DateTime = DateTime.Parse(dt)
                                ' Built from the parts without zero padding, so single-digit
                                ' months, days, hours, minutes and seconds come out as one digit.
                                Dim dat As String = t.Year & "-" & t.Month & "-" & t.Day
                                Dim tim As String = t.Hour & ":" & t.Minute & ":" & t.Second

                                ' Docket_No comes from Field1 and Qty from Field21, which is how
                                ' the equal branch and later Qty updates find this row again.
                                sql3 = "INSERT INTO table4(IOT_Cus_ID,category,Plant_ID,Docket_No,Qty,Vehicle,Mix_Design,Site_Name,Customer,Recipe,Time,Date) VALUES('" & customerclientid & "','" & "Plant" & "', '" & "1" & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field1")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field21")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field13")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field15")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field9")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field7")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field4")) & "', '" & tim & "', '" & dat & "')"
                                Dim cmd4 As New MySqlCommand(sql3, conserver)
                                cmd4.ExecuteNonQuery()

                            Next
                        Else
                            ' The first row of the range is already on the cloud, so only its Qty
                            ' is refreshed. If the range is empty, Rows(0) throws and the catch
                            ' below reports it and ends the section.
                            sql3 = "UPDATE table4 SET " & "Qty   = '" & SqlText(mydata2.Tables("tbl18").Rows(0).Item("Field21")) & "' WHERE IOT_Cus_ID = '" & customerclientid & "'   and    category = '" & "Plant" & "'   and    " & "Plant_ID = '" & "1" & "' and Docket_No = '" & SqlText(mydata2.Tables("tbl18").Rows(0).Item("Field1")) & "'"
                            Dim cmd7 As New MySqlCommand(sql3, conserver)
                            cmd7.ExecuteNonQuery()
                            ' Starts at index 1 because index 0 was just updated. This INSERT must
                            ' keep the same column mapping as the one in the branch above.
                            For count1 As Integer = 1 To count - 1 Step 1

                                Dim dt As String = mydata2.Tables("tbl18").Rows(count1).Item("Field32")
                                Dim t As DateTime = DateTime.Parse(dt)
                                Dim dat As String = t.Year & "-" & t.Month & "-" & t.Day
                                Dim tim As String = t.Hour & ":" & t.Minute & ":" & t.Second

                                sql3 = "INSERT INTO table4(IOT_Cus_ID,category,Plant_ID,Docket_No,Qty,Vehicle,Mix_Design,Site_Name,Customer,Recipe,Time,Date) VALUES('" & customerclientid & "','" & "Plant" & "', '" & "1" & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field1")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field21")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field13")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field15")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field9")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field7")) & "', '" & SqlText(mydata2.Tables("tbl18").Rows(count1).Item("Field4")) & "', '" & tim & "', '" & dat & "')"
                                Dim cmd4 As New MySqlCommand(sql3, conserver)
                                cmd4.ExecuteNonQuery()

                            Next
                        End If

                    Catch ex As Exception
                        MsgBox(ex.ToString())
                    End Try
                End If
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
            ''''''''''''''''''' table 5''''''''''''''''''''''''''''''''''''''
            Try
                ' lcinwardid holds the highest local ID from table7, and serverinwardid holds the
                ' highest local_id already on the cloud.
                Dim serverinwardid, lcinwardid

                ' This section tracks the highest ID instead of a row count, so gaps in the local
                ' IDs do not matter. Cloud rows are matched on local_id, which receives the local
                ' ID on insert.
                sql1 = "SELECT ID FROM table7 ORDER BY ID desc Limit  1"
                Dim cmd11 As New MySqlCommand(sql1, conlocal2)
                lcinwardid = cmd11.ExecuteScalar()
                sql2 = "SELECT local_id FROM table5 where IOT_Cus_ID = '" & customerclientid & "' and category = 'Inward' and Plant_ID = '1' order by local_id desc Limit 1"
                Dim cmd12 As New MySqlCommand(sql2, conserver)
                ' ExecuteScalar returns Nothing when the cloud holds no Inward rows for this
                ' customer. The late-bound comparisons below treat Nothing as zero, so that case
                ' takes the insert-everything branch.
                serverinwardid = cmd12.ExecuteScalar()

                ' Equal IDs mean there are no new inward rows, so only the material columns of the
                ' newest cloud row are refreshed from the local row with that ID.
                If lcinwardid = serverinwardid Then
                    Dim mydata6 As New DataSet
                    Dim sql5 As String
                    sql5 = "SELECT * FROM Table7 Where ID = '" & lcinwardid & "' ORDER BY ID DESC Limit  1 "
                    Dim adp6 As MySqlDataAdapter
                    adp6 = New MySqlDataAdapter(sql5, conlocal2)
                    adp6.Fill(mydata6, "tbl7")

                    ' Updates only the 21 agg, cem, wat, admix and ice columns, from local Field4
                    ' to Field24 in order. Status, vendor, vehicle, date and time keep their
                    ' inserted values; status changes are sent by the deletion section below.
                    sql1 = "UPDATE table5 SET " & "agg1 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field4")) & "' , agg2 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field5")) & "' , agg3 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field6")) & "' , agg4 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field7")) & "' , agg5 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field8")) & "' , agg6 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field9")) & "' , cem1 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field10")) & "' , cem2 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field11")) & "' , cem3 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field12")) & "' , cem4 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field13")) & "' , cem5 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field14")) & "' , cem6 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field15")) & "' , wat1 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field16")) & "' , wat2 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field17")) & "' , wat3 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field18")) & "' , admix1 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field19")) & "' , admix2 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field20")) & "' , admix3 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field21")) & "' , ice1 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field22")) & "' , ice2 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field23")) & "' , ice3 = '" & SqlText(mydata6.Tables("tbl7").Rows(0).Item("Field24")) & "' where IOT_Cus_ID = '" & customerclientid & "' and Category = '" & "Inward" & "'   and    " & "Plant_ID = '" & "1" & "' and local_id = '" & lcinwardid & "'"
                    Dim cmd7 As New MySqlCommand(sql1, conserver)
                    cmd7.ExecuteNonQuery
                ElseIf lcinwardid > serverinwardid Then
                    Try
                        Dim mydata4 As New DataSet
                        Dim sql4 As String
                        ' Inclusive ID range starting at the cloud's highest local_id, so row 0 is
                        ' the one already on the cloud. Example: cloud 40 and local 45 fetch
                        ' whichever IDs from 40 to 45 exist; ID 40 is updated and the others are
                        ' inserted.
                        sql4 = "SELECT * FROM Table7 Where ID Between '" & serverinwardid & "' and '" & lcinwardid & "'" & "ORDER BY ID ASC "
                        Dim adp4 As MySqlDataAdapter
                        adp4 = New MySqlDataAdapter(sql4, conlocal2)
                        adp4.Fill(mydata4, "tbl7")
                        Dim count As Integer = mydata4.Tables("tbl7").Rows.Count
                        ' Also reached when the cloud is empty, since Nothing compares as zero;
                        ' every fetched row is inserted.
                        If serverinwardid = 0 Then
                            For count1 As Integer = 0 To count - 1 Step 1
                                ' Field33 is the timestamp here. This loop has no fallback like
                                ' the one in the Else branch, so a null Field33, which cannot
                                ' become a String, ends the section through the catch below.
                                Dim dt As String = mydata4.Tables("tbl7").Rows(count1).Item("Field33")
                                Dim t As DateTime = DateTime.Parse(dt)
                                Dim dat As String = t.Year & "-" & t.Month & "-" & t.Day
                                Dim tim As String = t.Hour & ":" & t.Minute & ":" & t.Second

                                ' Column order: status from Field3, customer_vendor from Field1,
                                ' vehicle_no from Field2, then date, time, the local ID as
                                ' local_id, the customer, the category and the plant, and Field4
                                ' to Field24 for the 21 material columns. local_id is the value
                                ' later passes compare and match on.
                                sql1 = "INSERT INTO table5(status,customer_vendor,vehicle_no,date,time,local_id,IOT_Cus_ID,category,Plant_ID,agg1,agg2,agg3,agg4,agg5,agg6,cem1,cem2,cem3,cem4,cem5,cem6,wat1,wat2,wat3,admix1,admix2,admix3,ice1,ice2,ice3) VALUES('" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field3")) & "','" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field1")) & "' ,'" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field2")) & "' , '" & dat & "','" & tim & "','" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("ID")) & "','" & customerclientid & "','" & "inward" & "', '" & "1" & "',  '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field4")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field5")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field6")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field7")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field8")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field9")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field10")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field11")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field12")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field13")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field14")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field15")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field16")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field17")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field18")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field19")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field20")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field21")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field22")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field23")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field24")) & "')"
                                Dim cmd7 As New MySqlCommand(sql1, conserver)
                                cmd7.ExecuteNonQuery()

                            Next

                        Else
                            ' Refreshes the row the cloud already has, matched by its local ID,
                            ' which equals the cloud's highest local_id.
                            sql1 = "UPDATE table5 SET " & "agg1 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field4")) & "' , agg2 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field5")) & "' , agg3 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field6")) & "' , agg4 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field7")) & "' , agg5 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field8")) & "' , agg6 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field9")) & "' , cem1 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field10")) & "' , cem2 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field11")) & "' , cem3 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field12")) & "' , cem4 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field13")) & "' , cem5 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field14")) & "' , cem6 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field15")) & "' , wat1 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field16")) & "' , wat2 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field17")) & "' , wat3 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field18")) & "' , admix1 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field19")) & "' , admix2 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field20")) & "' , admix3 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field21")) & "' , ice1 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field22")) & "' , ice2 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field23")) & "' , ice3 = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("Field24")) & "' where IOT_Cus_ID = '" & customerclientid & "' and Category = '" & "Inward" & "'   and    " & "Plant_ID = '" & "1" & "' and local_id = '" & SqlText(mydata4.Tables("tbl7").Rows(0).Item("ID")) & "'"
                            Dim cmd7 As New MySqlCommand(sql1, conserver)
                            cmd7.ExecuteNonQuery()
                            For count1 As Integer = 1 To count - 1 Step 1
                                ' dt starts as today's date at midnight in text form. If reading
                                ' Field33 throws, for instance because it is null, the row is
                                ' stamped with that value and the section goes on.
                                Dim t As DateTime = Today
                                Dim dt As String = t.ToString()
                                Try
                                    dt = mydata4.Tables("tbl7").Rows(count1).Item("Field33")
                                Catch ex As Exception

                                End Try
                                Dim tt As DateTime = DateTime.Parse(dt)
                                Dim dat As String = tt.Year & "-" & tt.Month & "-" & tt.Day
                                Dim tim As String = tt.Hour & ":" & tt.Minute & ":" & tt.Second

                                sql1 = "INSERT INTO table5(status,customer_vendor,vehicle_no,date,time,local_id,IOT_Cus_ID,category,Plant_ID,agg1,agg2,agg3,agg4,agg5,agg6,cem1,cem2,cem3,cem4,cem5,cem6,wat1,wat2,wat3,admix1,admix2,admix3,ice1,ice2,ice3) VALUES('" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field3")) & "','" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field1")) & "','" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field2")) & "','" & dat & "','" & tim & "','" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("ID")) & "','" & customerclientid & "','" & "inward" & "', '" & "1" & "',  '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field4")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field5")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field6")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field7")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field8")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field9")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field10")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field11")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field12")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field13")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field14")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field15")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field16")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field17")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field18")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field19")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field20")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field21")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field22")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field23")) & "', '" & SqlText(mydata4.Tables("tbl7").Rows(count1).Item("Field24")) & "')"

                                Dim cmd8 As New MySqlCommand(sql1, conserver)
                                cmd8.ExecuteNonQuery()

                            Next
                        End If

                    Catch ex As Exception
                        ' MsgBox blocks the rest of this pass until it is dismissed. Timer1 is
                        ' stopped meanwhile, so no second pass starts while the box is open.
                        MsgBox(ex.ToString())
                    End Try

                End If
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try

            Try
                ' Sends deletion marks for inward rows. A deletion is marked by Field3 = 'deleted'
                ' locally and status = 'deleted' on the cloud, so the section compares the two
                ' counts.
                Dim serverdeletedcnt, lcdeletedcnt

                sql1 = "SELECT COUNT(*) FROM table7 Where Field3 = 'deleted'"
                Dim cmd11 As New MySqlCommand(sql1, conlocal2)
                lcdeletedcnt = cmd11.ExecuteScalar()
                sql2 = "SELECT COUNT(*) FROM table5 where IOT_Cus_ID = '" & customerclientid & "' and category = 'Inward' and Plant_ID = '1' and status = 'deleted'"
                Dim cmd12 As New MySqlCommand(sql2, conserver)
                serverdeletedcnt = cmd12.ExecuteScalar()

                ' Equal counts need no work. A smaller local count also does nothing, so a local
                ' row whose Field3 changes away from 'deleted' keeps that status on the cloud.
                If lcdeletedcnt = serverdeletedcnt Then

                ElseIf lcdeletedcnt > serverdeletedcnt Then

                    Try
                        Dim mydata8 As New DataSet
                        Dim sql5 As String
                        ' Fetches every locally deleted row, not just the new ones, and resends
                        ' each; for rows already marked, the update changes nothing. Example: 5
                        ' local deletions against 3 on the cloud send 5 updates, of which 2 change
                        ' a status.
                        sql5 = "SELECT * FROM Table7 Where Field3 = 'deleted' ORDER BY ID ASC "
                        Dim adp8 As MySqlDataAdapter
                        adp8 = New MySqlDataAdapter(sql5, conlocal2)
                        adp8.Fill(mydata8, "tbl7")
                        Dim count8 As Integer = mydata8.Tables("tbl7").Rows.Count

                        For count11 As Integer = 0 To count8 - 1 Step 1

                            ' Field3 is 'deleted' for every fetched row because of the filter
                            ' above. The cloud row is matched on local_id equal to the local ID,
                            ' and an ID with no cloud row yet updates nothing.
                            sql1 = "UPDATE table5 SET " & "status = '" & SqlText(mydata8.Tables("tbl7").Rows(count11).Item("Field3")) & "'  where IOT_Cus_ID = '" & customerclientid & "' and Category = '" & "Inward" & "'   and    " & "Plant_ID = '" & "1" & "' and local_id = '" & SqlText(mydata8.Tables("tbl7").Rows(count11).Item("ID")) & "'"
                            Dim cmd81 As New MySqlCommand(sql1, conserver)
                            cmd81.ExecuteNonQuery

                        Next
                    Catch ex As Exception
                        MsgBox(ex.ToString())

                    End Try
                End If
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try



            ''''''''''''''''''''  table outward ''''''''''''''''''''
            Try
                Dim serveroutwardid, lcoutwardid

                ' Outward rows come from table15 on the first local connection, while inward rows
                ' come from table7 on the second.
                sql3 = "SELECT ID FROM table15 ORDER BY ID desc Limit  1"
                Dim cmd11 As New MySqlCommand(sql3, conlocal1)
                lcoutwardid = cmd11.ExecuteScalar()

                ' Outward rows share the cloud table5 with Inward rows and are kept apart only by
                ' category, so each category keeps its own local_id sequence.
                sql2 = "SELECT local_id FROM table5 where IOT_Cus_ID = '" & customerclientid & "' and category = 'Outward' and Plant_ID = '1' order by local_id desc Limit 1"
                Dim cmd12 As New MySqlCommand(sql2, conserver)
                serveroutwardid = cmd12.ExecuteScalar()

                ' Same three outcomes as the inward section: equal IDs refresh the newest row's
                ' material columns, a higher local ID sends the range, and a lower one does
                ' nothing.
                If lcoutwardid = serveroutwardid Then
                    Dim mydata9 As New DataSet
                    Dim sql9 As String
                    sql9 = "SELECT * FROM table15 Where ID = '" & lcoutwardid & "' ORDER BY ID DESC Limit  1 "
                    Dim adp9 As MySqlDataAdapter
                    adp9 = New MySqlDataAdapter(sql9, conlocal1)
                    adp9.Fill(mydata9, "tbl15")

                    ' Outward material columns come from Field10 to Field30, not from the Field4
                    ' to Field24 used for inward rows.
                    sql3 = "UPDATE table5 SET " & "agg1 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field10")) & "' , agg2 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field11")) & "' , agg3 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field12")) & "' , agg4 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field13")) & "' , agg5 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field14")) & "' , agg6 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field15")) & "' , cem1 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field16")) & "' , cem2 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field17")) & "' , cem3 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field18")) & "' , cem4 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field19")) & "' , cem5 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field20")) & "' , cem6 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field21")) & "' , wat1 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field22")) & "' , wat2 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field23")) & "' , wat3 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field24")) & "' , admix1 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field25")) & "' , admix2 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field26")) & "' , admix3 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field27")) & "' , ice1 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field28")) & "' , ice2 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field29")) & "' , ice3 = '" & SqlText(mydata9.Tables("tbl15").Rows(0).Item("Field30")) & "' where IOT_Cus_ID = '" & customerclientid & "' and Category = '" & "Outward" & "'   and    " & "Plant_ID = '" & "1" & "' and local_id = '" & lcoutwardid & "'"
                    Dim cmd9 As New MySqlCommand(sql3, conserver)
                    cmd9.ExecuteNonQuery

                ElseIf lcoutwardid > serveroutwardid Then

                    Try
                        Dim mydata6 As New DataSet
                        Dim sql5 As String
                        ' Inclusive range starting at the cloud's highest local_id; in the Else
                        ' branch below, row 0 is updated and the rest are inserted.
                        sql5 = "SELECT * FROM table15 Where ID Between '" & serveroutwardid & "' and '" & lcoutwardid & "'" & "ORDER BY ID ASC "
                        Dim adp6 As MySqlDataAdapter
                        adp6 = New MySqlDataAdapter(sql5, conlocal1)
                        adp6.Fill(mydata6, "tbl15")
                        Dim count As Integer = mydata6.Tables("tbl15").Rows.Count
                        ' Also reached when the cloud has no Outward rows yet, since Nothing
                        ' compares as zero.
                        If serveroutwardid = 0 Then
                            For count1 As Integer = 0 To count - 1 Step 1
                                ' Outward timestamps come from Field32 with no fallback, so text
                                ' that cannot be parsed ends the section with some rows already
                                ' inserted. The next pass starts again from the highest local_id
                                ' that did arrive.
                                Dim dt As String = mydata6.Tables("tbl15").Rows(count1).Item("Field32")
                                Dim t As DateTime = DateTime.Parse(dt)
                                Dim dat As String = t.Year & "-" & t.Month & "-" & t.Day
                                Dim tim As String = t.Hour & ":" & t.Minute & ":" & t.Second

                                ' Status is always Active for outward rows; customer_vendor comes
                                ' from Field3 and vehicle_no from Field6.
                                sql3 = "INSERT INTO table5(status,customer_vendor,vehicle_no,date,time,local_id,IOT_Cus_ID,category,Plant_ID,agg1,agg2,agg3,agg4,agg5,agg6,cem1,cem2,cem3,cem4,cem5,cem6,wat1,wat2,wat3,admix1,admix2,admix3,ice1,ice2,ice3) VALUES('" & "Active" & "','" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field3")) & "' ,'" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field6")) & "' , '" & dat & "','" & tim & "','" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("ID")) & "','" & customerclientid & "','" & "Outward" & "', '" & "1" & "',  '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field10")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field11")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field12")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field13")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field14")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field15")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field16")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field17")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field18")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field19")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field20")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field21")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field22")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field23")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field24")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field25")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field26")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field27")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field28")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field29")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field30")) & "')"
                                Dim cmd8 As New MySqlCommand(sql3, conserver)
                                cmd8.ExecuteNonQuery()
                            Next
                        Else
                            sql3 = "UPDATE table5 SET " & "agg1 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field10")) & "' , agg2 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field11")) & "' , agg3 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field12")) & "' , agg4 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field13")) & "' , agg5 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field14")) & "' , agg6 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field15")) & "' , cem1 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field16")) & "' , cem2 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field17")) & "' , cem3 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field18")) & "' , cem4 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field19")) & "' , cem5 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field20")) & "' , cem6 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field21")) & "' , wat1 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field22")) & "' , wat2 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field23")) & "' , wat3 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field24")) & "' , admix1 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field25")) & "' , admix2 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field26")) & "' , admix3 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field27")) & "' , ice1 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field28")) & "' , ice2 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field29")) & "' , ice3 = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("Field30")) & "' where IOT_Cus_ID = '" & customerclientid & "' and Category = '" & "Outward" & "'   and    " & "Plant_ID = '" & "1" & "' and local_id = '" & SqlText(mydata6.Tables("tbl15").Rows(0).Item("ID")) & "'"
                            Dim cmd7 As New MySqlCommand(sql3, conserver)
                            cmd7.ExecuteNonQuery()
                            ' Starts at 1 because row 0 was updated above. This INSERT must keep
                            ' the same mapping as the one in the If branch.
                            For count1 As Integer = 1 To count - 1 Step 1
                                Dim dt As String = mydata6.Tables("tbl15").Rows(count1).Item("Field32")
                                Dim t As DateTime = DateTime.Parse(dt)
                                Dim dat As String = t.Year & "-" & t.Month & "-" & t.Day
                                Dim tim As String = t.Hour & ":" & t.Minute & ":" & t.Second

                                sql3 = "INSERT INTO table5(status,customer_vendor,vehicle_no,date,time,local_id,IOT_Cus_ID,category,Plant_ID,agg1,agg2,agg3,agg4,agg5,agg6,cem1,cem2,cem3,cem4,cem5,cem6,wat1,wat2,wat3,admix1,admix2,admix3,ice1,ice2,ice3) VALUES('" & "Active" & "','" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field3")) & "','" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field6")) & "','" & dat & "','" & tim & "','" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("ID")) & "','" & customerclientid & "','" & "Outward" & "', '" & "1" & "',  '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field10")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field11")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field12")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field13")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field14")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field15")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field16")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field17")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field18")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field19")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field20")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field21")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field22")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field23")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field24")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field25")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field26")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field27")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field28")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field29")) & "', '" & SqlText(mydata6.Tables("tbl15").Rows(count1).Item("Field30")) & "')"
                                Dim cmd8 As New MySqlCommand(sql3, conserver)
                                cmd8.ExecuteNonQuery()
                            Next
                        End If

                    Catch ex As Exception
                        MsgBox(ex.ToString())
                    End Try
                End If
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
            '''''''''''''''''''''''''''''''table 6''''''''''''''''''''''''
            Try
                Dim ctable6

                ' Counts the cloud settings rows for this customer and plant 1; the branches below
                ' handle only a count of 0 or 1.
                sql2 = "SELECT  COUNT(*) FROM table6 where IOT_Cus_ID = '" & customerclientid & "' and Plant_ID = '1'"
                Dim cmd12 As New MySqlCommand(sql2, conserver)
                ctable6 = cmd12.ExecuteScalar()

                ' One existing row is updated, and with no row one is first created and then
                ' updated. Two or more rows match neither branch, and nothing is sent.
                If ctable6 = 1 Then

                    Dim mydata7 As New DataSet
                    Dim sql7 As String
                    ' table13 rows in ID order fill the 21 material columns, all from Field4: rows
                    ' 0 to 5 go to agg1 to agg6, rows 6 to 11 to cem1 to cem6, rows 12 to 14 to
                    ' wat1 to wat3, rows 15 to 17 to admix1 to admix3, and rows 18 to 20 to ice1
                    ' to ice3.
                    sql7 = "SELECT * FROM table13 ORDER BY ID ASC "
                    Dim adp7 As MySqlDataAdapter
                    adp7 = New MySqlDataAdapter(sql7, conlocal1)
                    adp7.Fill(mydata7, "tbl13")

                    ' The counts and the plant name, address and number come from the first Table1
                    ' row read at the start of the pass. table13 needs at least 21 rows; with
                    ' fewer, Rows(n) throws before the query is sent, and the outer catch ends the
                    ' section.
                    sql3 = "UPDATE table6 SET " & "agg_count = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field6")) & "' ,cem_count = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field10")) & "' ,wat_count = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field11")) & "' ,admix_count = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field34")) & "' ,ice_count = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field35")) & "' ,plant_name = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field1")) & "' , plant_address = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field3")) & "' , plant_number = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field16")) & "' , agg1 = '" & SqlText(mydata7.Tables("tbl13").Rows(0).Item("Field4")) & "' , agg2 = '" & SqlText(mydata7.Tables("tbl13").Rows(1).Item("Field4")) & "' , agg3 = '" & SqlText(mydata7.Tables("tbl13").Rows(2).Item("Field4")) & "' , agg4 = '" & SqlText(mydata7.Tables("tbl13").Rows(3).Item("Field4")) & "' , agg5 = '" & SqlText(mydata7.Tables("tbl13").Rows(4).Item("Field4")) & "' , agg6 = '" & SqlText(mydata7.Tables("tbl13").Rows(5).Item("Field4")) & "' , cem1 = '" & SqlText(mydata7.Tables("tbl13").Rows(6).Item("Field4")) & "' , cem2 = '" & SqlText(mydata7.Tables("tbl13").Rows(7).Item("Field4")) & "' , cem3 = '" & SqlText(mydata7.Tables("tbl13").Rows(8).Item("Field4")) & "' , cem4 = '" & SqlText(mydata7.Tables("tbl13").Rows(9).Item("Field4")) & "' , cem5 = '" & SqlText(mydata7.Tables("tbl13").Rows(10).Item("Field4")) & "' , cem6 = '" & SqlText(mydata7.Tables("tbl13").Rows(11).Item("Field4")) & "' , wat1 = '" & SqlText(mydata7.Tables("tbl13").Rows(12).Item("Field4")) & "' , wat2 = '" & SqlText(mydata7.Tables("tbl13").Rows(13).Item("Field4")) & "' , wat3 = '" & SqlText(mydata7.Tables("tbl13").Rows(14).Item("Field4")) & "' , admix1 = '" & SqlText(mydata7.Tables("tbl13").Rows(15).Item("Field4")) & "' , admix2 = '" & SqlText(mydata7.Tables("tbl13").Rows(16).Item("Field4")) & "' , admix3 = '" & SqlText(mydata7.Tables("tbl13").Rows(17).Item("Field4")) & "' , ice1 = '" & SqlText(mydata7.Tables("tbl13").Rows(18).Item("Field4")) & "' , ice2 = '" & SqlText(mydata7.Tables("tbl13").Rows(19).Item("Field4")) & "' , ice3 = '" & SqlText(mydata7.Tables("tbl13").Rows(20).Item("Field4")) & "' where IOT_Cus_ID = '" & customerclientid & "'  and    " & "Plant_ID = '" & "1" & "' "

                    Dim cmd13 As New MySqlCommand(sql3, conserver)
                    cmd13.ExecuteNonQuery

                ElseIf ctable6 = 0 Then
                    Try
                        Dim mydata7 As New DataSet
                        Dim sql7 As String
                        sql7 = "SELECT * FROM table13 ORDER BY ID ASC "
                        Dim adp7 As MySqlDataAdapter
                        adp7 = New MySqlDataAdapter(sql7, conlocal1)
                        adp7.Fill(mydata7, "tbl13")


                        ' Creates the row with only the customer and plant; the UPDATE below fills
                        ' it as a separate statement. If building or running that UPDATE fails,
                        ' the bare row stays, and the next pass counts 1 and retries through the
                        ' update branch.
                        sql3 = "INSERT INTO table6(IOT_Cus_ID,Plant_ID) VALUES('" & customerclientid & "', '1')"
                        Dim cmd91 As New MySqlCommand(sql3, conserver)
                        cmd91.ExecuteNonQuery

                        sql3 = "UPDATE table6 SET " & "agg_count = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field6")) & "' ,cem_count = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field10")) & "' ,wat_count = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field11")) & "' ,admix_count = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field34")) & "' ,ice_count = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field35")) & "' ,plant_name = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field1")) & "' , plant_address = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field3")) & "' , plant_number = '" & SqlText(mydata1.Tables("tbl1").Rows(0).Item("Field16")) & "' , agg1 = '" & SqlText(mydata7.Tables("tbl13").Rows(0).Item("Field4")) & "' , agg2 = '" & SqlText(mydata7.Tables("tbl13").Rows(1).Item("Field4")) & "' , agg3 = '" & SqlText(mydata7.Tables("tbl13").Rows(2).Item("Field4")) & "' , agg4 = '" & SqlText(mydata7.Tables("tbl13").Rows(3).Item("Field4")) & "' , agg5 = '" & SqlText(mydata7.Tables("tbl13").Rows(4).Item("Field4")) & "' , agg6 = '" & SqlText(mydata7.Tables("tbl13").Rows(5).Item("Field4")) & "' , cem1 = '" & SqlText(mydata7.Tables("tbl13").Rows(6).Item("Field4")) & "' , cem2 = '" & SqlText(mydata7.Tables("tbl13").Rows(7).Item("Field4")) & "' , cem3 = '" & SqlText(mydata7.Tables("tbl13").Rows(8).Item("Field4")) & "' , cem4 = '" & SqlText(mydata7.Tables("tbl13").Rows(9).Item("Field4")) & "' , cem5 = '" & SqlText(mydata7.Tables("tbl13").Rows(10).Item("Field4")) & "' , cem6 = '" & SqlText(mydata7.Tables("tbl13").Rows(11).Item("Field4")) & "' , wat1 = '" & SqlText(mydata7.Tables("tbl13").Rows(12).Item("Field4")) & "' , wat2 = '" & SqlText(mydata7.Tables("tbl13").Rows(13).Item("Field4")) & "' , wat3 = '" & SqlText(mydata7.Tables("tbl13").Rows(14).Item("Field4")) & "' , admix1 = '" & SqlText(mydata7.Tables("tbl13").Rows(15).Item("Field4")) & "' , admix2 = '" & SqlText(mydata7.Tables("tbl13").Rows(16).Item("Field4")) & "' , admix3 = '" & SqlText(mydata7.Tables("tbl13").Rows(17).Item("Field4")) & "' , ice1 = '" & SqlText(mydata7.Tables("tbl13").Rows(18).Item("Field4")) & "' , ice2 = '" & SqlText(mydata7.Tables("tbl13").Rows(19).Item("Field4")) & "' , ice3 = '" & SqlText(mydata7.Tables("tbl13").Rows(20).Item("Field4")) & "' where IOT_Cus_ID = '" & customerclientid & "'  and    " & "Plant_ID = '" & "1" & "' "

                        Dim cmd13 As New MySqlCommand(sql3, conserver)
                        cmd13.ExecuteNonQuery
                    Catch ex As Exception
                        MsgBox(ex.ToString())

                    End Try
                End If

            Catch ex As Exception
                MsgBox(ex.ToString())

            End Try
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ' Closed however the pass ends; a connection not yet made is Nothing.
            conlocal2?.Close()
            conserver?.Close()
            conlocal1?.Close()
        End Try

    End Sub


End Module
