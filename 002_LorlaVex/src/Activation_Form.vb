Imports System.Net
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Net.Mail

''' <summary>
''' Gates startup behind a machine-bound key: getkey builds a string from the processor IDs and
''' baseboard serials read through WMI, and that one string is both the key the user must type and
''' the key sent out in a request. On load the key stored in a password-protected Access table is
''' compared with getkey; a match clears a pending flag and opens the main form, and otherwise that
''' flag decides whether the demo entry is shown. Button2 checks the contact fields, finds a network
''' device's MAC with arp, records a request in a remote MySQL table, e-mails the key and sets the
''' pending flag. Button1 accepts a typed key and, on a match, stores it, the MAC and a date
''' fourteen days after the MySQL server's clock.
''' </summary>
Public Class Activation_Form
    ''' <summary>
    ''' Keeps this default until Button2 builds it from the server's year, month and request count;
    ''' it then goes into the mail body, the MySQL row and Table1.
    ''' </summary>
    Dim cl_id As String = "DefaultClient"
    ''' <summary>
    ''' These start as " Null " and only Button2 overwrites them, so activating through Button1
    ''' without first sending a request writes " Null " as the MAC into Table1.
    ''' </summary>
    Dim ipAddressString As String = " Null "
    Dim macAddress As String = " Null "
    Dim sw_key As String = " Null "
    Dim plcmacid As String = ""

    ''' <summary>
    ''' Both Access files use the same password; batching.accdb holds Table1 and batching2.accdb
    ''' holds Table20, and |DataDirectory| resolves to the application's data directory.
    ''' </summary>
    Dim pwd As String = "<DB_PASSWORD>"
    Dim dbprovider As String = "Provider=Microsoft.ACE.OLEDB.12.0;"
    Dim dbsource As String = "Data Source=|DataDirectory|batching.accdb;Jet OLEDB:Database Password=" & pwd + ";"
    Dim dbprovider2 As String = "Provider=Microsoft.ACE.OLEDB.12.0;"
    Dim dbsource2 As String = "Data Source=|DataDirectory|batching2.accdb;Jet OLEDB:Database Password=" & pwd + ";"

    Private Declare Ansi Function SHChangeNotify Lib "Shell32.dll" (ByVal wEventID As Integer, ByVal uFlags As Integer, ByVal dwItem1 As Integer, ByVal dwItem2 As Integer) As Integer

    Public Function getkey() As String

        ' cpuid and sysserial each join every WMI instance with ", ", so a machine with several
        ' processors or boards yields longer strings and therefore a different key.
        Dim keya1 As Char() = cpuid.ToCharArray
        Dim keya2 As Char() = sysserial.ToCharArray
        Dim len_ar1 As Integer = 0
        Dim len_ar2 As Integer = 0
        len_ar1 = keya1.Length
        len_ar2 = keya2.Length
        Dim key As String
        ' The long form reads characters as low as Length - 6 and at indexes 0, 1 and 4, so both
        ' strings need at least six characters or the indexing would fail.
        If len_ar1 >= 6 And len_ar2 >= 6 Then

            ' With Option Strict off, / gives a Double: an index like len/2 is rounded to the
            ' nearest even integer, and a concatenated half prints as written. For a 10-character
            ' serial this picks keya2(4) and keya2(6) and appends "105"; for 9 characters 9/2 - 1
            ' = 3.5 rounds to index 4 and "94.5" is appended.
            key = keya2(len_ar2 / 2 - 1) & "BT" & keya2(len_ar2 / 2 + 1) & keya1(len_ar1 / 2) & keya1(len_ar1 - 1) & keya1(len_ar1 - 2) & len_ar2 & (len_ar2 / 2) & "BCK" & cpuid() & sysserial() & (len_ar1 / 2) & len_ar1 & keya1(len_ar1 - 6) & keya2(1) & keya2(0) & keya2(4) & keya2(4) & keya1(len_ar1 - 6) & keya1(len_ar1 - 5) & keya2(len_ar2 - 1) & keya2(len_ar2 - 2) & keya2(len_ar2 / 2 - 1) & keya1(len_ar1 / 2) & keya1(len_ar1 / 2 + 1)
        Else
            ' The short form picks no single characters and only wraps the raw IDs in their
            ' lengths; two empty IDs give "00BTBCK00".
            key = len_ar2 & (len_ar2 / 2) & "BT" & cpuid() & sysserial() & "BCK" & (len_ar1 / 2) & len_ar1
        End If

        Return key

    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Every step shares one Try, so a database, server or indexing failure shows "Not
        ' Activated !" and then the exception text, even when the typed key is correct.
        Try
            Dim Actconn3 As OleDbConnection = New OleDbConnection
            Dim Actds3 As New DataSet
            Dim actda3 As OleDbDataAdapter
            Dim psw3 As String = "<LEGACY_DB_PASSWORD>"
            Dim dbprovider3 As String = "PROVIDER=Microsoft.Jet.OLEDB.4.0;"
            Dim dbsource3 As String = "Data Source = |DataDirectory|\dirsbpdb.mdb" & ";Jet OLEDB:Database Password=" & psw3 & ";"

            ' Table4 in the Jet .mdb holds the stored key; its first row's column 1 is written
            ' here and is read back as "c1" when the form loads.
            Actconn3.ConnectionString = dbprovider3 & dbsource3
            Actconn3.Open()
            Dim actsql3 As String = "SELECT * FROM Table4"
            actda3 = New OleDbDataAdapter(actsql3, Actconn3)
            actda3.Fill(Actds3, "tbl1l")
            Actconn3.Close()

            ' Table1 is filled ordered by ID so that its rows can be addressed by position; this
            ' method and the others use rows 0, 1 and 2, so the table must have at least three
            ' rows.
            Dim conn As OleDbConnection = New OleDbConnection
            Dim ds As New DataSet
            Dim da As OleDbDataAdapter
            Dim i As Integer = -1

            conn.ConnectionString = dbprovider & dbsource
            conn.Open()
            Dim sql As String = "SELECT * FROM Table1 ORDER BY ID ASC "
            da = New OleDbDataAdapter(sql, conn)
            da.Fill(ds, "tbl1")
            conn.Close()
            Dim totrc As Integer = ds.Tables("tbl1").Rows.Count

            Dim conn2 As OleDbConnection = New OleDbConnection
            Dim ds2 As New DataSet
            Dim da2 As OleDbDataAdapter


            conn2.ConnectionString = dbprovider2 & dbsource2
            conn2.Open()
            Dim sql2 As String = "SELECT * FROM Table20 ORDER BY ID ASC "
            da2 = New OleDbDataAdapter(sql2, conn2)
            da2.Fill(ds2, "tbl20")
            conn2.Close()


            ' The server time is fetched before the key is checked, so the date written to Table20
            ' comes from the server's clock and not the local one; if the server is unreachable,
            ' activation fails.
            Dim conn1 As New MySqlConnection
            conn1.ConnectionString = "server=vendor.example; database=activation_keys; user id=activation_admin; password=<MYSQL_PASSWORD>"
            Dim qrycnt As String = "SELECT COUNT(*) FROM Activation WHERE swname = 'TORVILIO - Ultra V4' "
            Dim qrytime As String = "SELECT NOW();"

            conn1.Open()
            Dim mysqlcmd As New MySqlCommand(qrytime, conn1)
            Dim mysqldt As Date
            mysqldt = CDate(mysqlcmd.ExecuteScalar)
            conn1.Close()

            Dim key As String
            key = getkey()
            ' An exact, case-sensitive match against a freshly computed key, so a key works only
            ' on the machine whose processor and board IDs produced it.
            If TextBox1.Text = key Then
                ' The command builder derives the UPDATE from the adapter's SELECT, which only
                ' works when the table has a primary key in the selected columns.
                Dim cmdacien As OleDbCommandBuilder = New OleDbCommandBuilder(actda3)
                Actds3.Tables("tbl1l").Rows(0)(1) = key
                actda3.Update(Actds3, "tbl1l")

                'To Update Mac address

                Dim cmda As OleDbCommandBuilder = New OleDbCommandBuilder(da)
                ' Row 2's Field1 is the value Form1_Load reads back into plcmacid.
                ds.Tables("tbl1").Rows(2)("Field1") = macAddress
                da.Update(ds, "tbl1")

                Dim cmdb As OleDbCommandBuilder = New OleDbCommandBuilder(da2)
                ' Sets Field33 to the server time plus 14 days and Field7 to "no" in the first row
                ' of Table20.
                ds2.Tables("tbl20").Rows(0)("Field33") = mysqldt.AddDays(14)
                ds2.Tables("tbl20").Rows(0)("Field7") = "no"
                da2.Update(ds2, "tbl20")

                MsgBox("Success ! Product Activated :)", vbOKOnly, "Activation")
                Me.Close()
            Else
                MsgBox("Not Activated", vbOKOnly, "Activation")

            End If
        Catch ex As Exception
            MsgBox("Not Activated !")
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Function sysserial() As String
        ' Late-bound WMI call: each Win32_BaseBoard SerialNumber is appended after ", ", and
        ' Substring(2) then drops the leading separator, so boards "A" and "B" give "A, B", and no
        ' boards give "".
        Dim ltr As Object = GetObject("WinMgmts:")
        Dim str As String = ""
        Dim mgr As Object = ltr.instancesof("Win32_BaseBoard")
        Dim fld As Object
        For Each fld In mgr
            str &= ", " & fld.SerialNumber

        Next

        If str.Length > 0 Then
            str = str.Substring(2)

        End If

        Return str

    End Function

    Private Function cpuid() As String
        Dim svr As String = "."
        ' Queries Win32_Processor on the local machine ("."), joining each processorid the same
        ' way as sysserial.
        Dim ltr As Object = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & svr & "\root\cimv2")
        Dim mgr As Object = ltr.execquery("Select *From Win32_Processor")
        Dim fld As Object
        Dim str As String

        str = ""

        For Each fld In mgr
            str = str & ", " & fld.processorid
        Next

        If str.Length > 0 Then
            str = str.Substring(2)
        End If

        Return str

    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Try
            ' sendreq is 1 to send, 0 when a field is empty, and 2 when the user declines to send
            ' without the device.
            Dim sendreq As Integer = 1

            Try
                Dim i As Integer

                ' Checks TextBox2 through TextBox8; on the first empty one, i = 10 ends the loop
                ' because Next raises it to 11, past 8.
                For i = 2 To 8
                    If Me.Controls("Textbox" & i).Text = "" Then
                        sendreq = 0
                        MsgBox(" Kindly Fill All Details")
                        i = 10

                    End If
                Next

            Catch ex As Exception
                ' A missing control makes the lookup return Nothing, and reading its Text throws,
                ' which lands here and counts as missing details.
                sendreq = 0
                MsgBox(" Kindly Fill All Details")
            End Try

            ipAddressString = "192.168.0.2".Trim()
            ' Returns "" when arp has no entry for the address, which is what triggers the prompt
            ' below.
            macAddress = GetMacAddressFromIPAddress(ipAddressString)

            Dim reqrslt As DialogResult
            ' The prompt only appears when all details are filled; either answer replaces the
            ' empty MAC with "nill".
            If macAddress = "" And sendreq = 1 Then
                reqrslt = MessageBox.Show("PLC is not Connected ! Do you need to Send Request Anyway ?", "TORVILIO Request", MessageBoxButtons.YesNo)
                If reqrslt = DialogResult.Yes Then
                    sendreq = 1
                Else
                    sendreq = 2
                End If

                macAddress = "nill"
            End If

            If sendreq = 1 Then
                Label2.Visible = True

                ' keyfin goes into the mail and the insert while sw_key is used for the lookups;
                ' both come from the same getkey call sequence.
                Dim keyfin As String = getkey()
                Dim cnt As Integer = 0
                ' If the MySQL block below fails, cnt2 stays 99 and reqcntv stays 9999, so flow
                ' takes the "already sent" branch and reports code 9999.
                Dim cnt2 As Integer = 99
                Dim reqcntv As Integer = 9999
                sw_key = getkey()

                Try
                    Dim conn1 As New MySqlConnection
                    conn1.ConnectionString = "server=vendor.example; database=activation_keys; user id=activation_admin; password=<MYSQL_PASSWORD>"
                    Dim qrycnt As String = "SELECT COUNT(*) FROM Activation WHERE swname = 'TORVILIO - Ultra V4' "
                    Dim qrytime As String = "SELECT NOW();"


                    ' to get count

                    conn1.Open()
                    Dim mysqlcmd As New MySqlCommand(qrycnt, conn1)
                    ' The number of rows for this product name, used only to build cl_id.
                    cnt = CInt(mysqlcmd.ExecuteScalar)
                    conn1.Close()

                    ' to get time 

                    conn1.Open()
                    Dim mysqlcmd1 As New MySqlCommand(qrytime, conn1)
                    Dim mysqldt As Date
                    mysqldt = CDate(mysqlcmd1.ExecuteScalar)
                    conn1.Close()

                    ' to get sw key count

                    qrycnt = "SELECT COUNT(*) FROM Activation WHERE ACT_KEY = @key "
                    conn1.Open()
                    Dim mysqlcmd2 As New MySqlCommand(qrycnt, conn1)
                    mysqlcmd2.Parameters.AddWithValue("@key", sw_key)
                    ' How many requests already carry this machine's key; 0 means this is a new
                    ' request.
                    cnt2 = CInt(mysqlcmd2.ExecuteScalar)
                    conn1.Close()

                    ' to get id  

                    qrycnt = "SELECT ID FROM Activation WHERE ACT_KEY = @key "
                    conn1.Open()
                    Dim mysqlcmd3 As New MySqlCommand(qrycnt, conn1)
                    mysqlcmd3.Parameters.AddWithValue("@key", sw_key)
                    ' With no matching row ExecuteScalar returns Nothing and CInt turns it into 0.
                    reqcntv = CInt(mysqlcmd3.ExecuteScalar)
                    conn1.Close()

                    ' Year and month of the server time, then the product row count plus 79: with
                    ' 21 existing rows the suffix is "100".
                    cl_id = mysqldt.ToString("yyyy") & mysqldt.ToString("MM") & CStr(cnt + 79)
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try


                ' Send Mail
                Try
                    Dim objsendmail As New SmtpClient
                    Dim objmailmsg As New MailMessage
                    ' Sets TLS 1.2 for the whole process before the SMTP client connects on port
                    ' 587 with SSL.
                    ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

                    objsendmail.UseDefaultCredentials = False
                    objsendmail.Credentials = New NetworkCredential("activation@vendor.example", "<SMTP_PASSWORD>")

                    objsendmail.Port = 587
                    objsendmail.EnableSsl = True
                    objsendmail.Host = "mail.vendor.example"

                    objmailmsg = New MailMessage
                    objmailmsg.From = New MailAddress("activation@vendor.example")
                    objmailmsg.To.Add("support@vendor.example")
                    objmailmsg.Subject = "Activation Key For TORVILIO - ULtra Version 4.9 "
                    objmailmsg.Priority = MailPriority.High
                    objmailmsg.IsBodyHtml = False
                    objmailmsg.Body = " The Key for Client ID : (" & cl_id & ") and PLC MAC ID : (" & macAddress & ") is : (" & keyfin & ")"
                    objmailmsg.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure
                    ' The mail goes out whether or not the request is new; a failure shows the
                    ' exception and the method continues to the database steps.
                    objsendmail.Send(objmailmsg)

                    MessageBox.Show("Mail Request Sent")


                Catch ex As Exception

                    MsgBox(ex.ToString)

                End Try


                ' A row is inserted only when no existing request has this key, so repeated
                ' requests from one machine do not add rows.
                If cnt2 = 0 Then

                    ' insert into mysql
                    Try

                        Dim conn1 As New MySqlConnection
                        conn1.ConnectionString = "server=vendor.example; database=activation_keys; user id=activation_admin; password=<MYSQL_PASSWORD>"
                        Dim insqry As String = "INSERT INTO Activation(ntime, ndate, ACT_KEY, nameofcmp, compadd, emailid, mobno, authper, country, state, swname, ipadd, osusname)"
                        Dim str2 As String = " VALUES(@ntime, @ndate, @actkey, @nameofcmp, @compadd, @emailid, @mobno, @authper, @country, @state, 'TORVILIO - Ultra V4', @ipadd, @osusname)"
                        str2 = insqry & str2
                        conn1.Open()

                        Dim qrycn1 As New MySqlCommand(str2, conn1)
                        ' Local time and date are stored as formatted strings; the ipadd column
                        ' receives the MAC and osusname receives cl_id.
                        qrycn1.Parameters.AddWithValue("@ntime", TimeOfDay.ToString("HH:mm"))
                        qrycn1.Parameters.AddWithValue("@ndate", Today.ToString("yy/MM/dd"))
                        qrycn1.Parameters.AddWithValue("@actkey", keyfin)
                        qrycn1.Parameters.AddWithValue("@nameofcmp", TextBox2.Text)
                        qrycn1.Parameters.AddWithValue("@compadd", TextBox3.Text)
                        qrycn1.Parameters.AddWithValue("@emailid", TextBox4.Text)
                        qrycn1.Parameters.AddWithValue("@mobno", TextBox5.Text)
                        qrycn1.Parameters.AddWithValue("@authper", TextBox6.Text)
                        qrycn1.Parameters.AddWithValue("@country", TextBox7.Text)
                        qrycn1.Parameters.AddWithValue("@state", TextBox8.Text)
                        qrycn1.Parameters.AddWithValue("@ipadd", macAddress)
                        qrycn1.Parameters.AddWithValue("@osusname", cl_id)
                        qrycn1.ExecuteNonQuery()

                        conn1.Close()

                        ' Update Access DB

                        Dim conn As OleDbConnection = New OleDbConnection
                        Dim ds As New DataSet
                        Dim da As OleDbDataAdapter
                        Dim i As Integer = -1

                        conn.ConnectionString = dbprovider & dbsource
                        conn.Open()
                        Dim sql As String = "SELECT * FROM Table1 ORDER BY ID ASC "
                        da = New OleDbDataAdapter(sql, conn)
                        da.Fill(ds, "tbl1")
                        conn.Close()
                        Dim totrc As Integer = ds.Tables("tbl1").Rows.Count

                        Dim cmd4 As OleDbCommandBuilder = New OleDbCommandBuilder(da)

                        ' Row 1, column 2 is the pending-request flag that Form1_Load checks to
                        ' show the demo entry; row 0's Field36 keeps the client ID.
                        ds.Tables("tbl1").Rows(1)(2) = 1
                        ds.Tables("tbl1").Rows(0)("Field36") = cl_id
                        da.Update(ds, "tbl1")

                        MsgBox(" Activation Request Sent ", vbOKOnly, "Activation Request ")
                        Label2.Visible = False
                        PictureBox2.Visible = True
                        Label11.Visible = True


                    Catch ex As Exception
                        ' If the insert or the Access update fails here, neither the flag nor the
                        ' demo controls are set.
                        MsgBox("Server Not Updated !")
                    End Try

                Else
                    ' already request made
                    MessageBox.Show(" Request Sent Already (" & CStr(cnt2) & ") , Kindly Contact TORVILIO Team for Key (Code - " & CStr(reqcntv) & ")")

                    ' Update Access DB

                    Dim conn As OleDbConnection = New OleDbConnection
                    Dim ds As New DataSet
                    Dim da As OleDbDataAdapter
                    Dim i As Integer = -1

                    conn.ConnectionString = dbprovider & dbsource
                    conn.Open()
                    Dim sql As String = "SELECT * FROM Table1 ORDER BY ID ASC "
                    da = New OleDbDataAdapter(sql, conn)
                    da.Fill(ds, "tbl1")
                    conn.Close()
                    Dim totrc As Integer = ds.Tables("tbl1").Rows.Count

                    ' No inner Try here, so an Access failure on this path reaches the outer
                    ' handler and reports an internet problem.
                    Dim cmd4 As OleDbCommandBuilder = New OleDbCommandBuilder(da)

                    ds.Tables("tbl1").Rows(1)(2) = 1
                    da.Update(ds, "tbl1")
                    Label2.Visible = False
                    PictureBox2.Visible = True
                    Label11.Visible = True

                End If
            ElseIf sendreq = 2 Then
                MessageBox.Show("Kindly Connect the PLC and assign IP Address as 192.168.0.2")
            End If
            ' Hides the progress label on every path that finishes without an exception.
            Label2.Visible = False

        Catch ex As Exception

            Label2.Visible = False
            MsgBox("Activation request not sent, Kindly check internet connection", vbOKOnly, "Activation Request")
            PictureBox2.Visible = False

        End Try

    End Sub

    Private Function GetIPv4Address() As String
        ' Loops over every address, so the last IPv4 entry wins; "" when the host has none.
        GetIPv4Address = String.Empty
        Dim strHostName As String = System.Net.Dns.GetHostName()
        Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(strHostName)

        For Each ipheal As System.Net.IPAddress In iphe.AddressList
            If ipheal.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                GetIPv4Address = ipheal.ToString()
            End If
        Next
    End Function


    Private Function GetMacAddressFromIPAddress(ByVal ipAddressString As String) As String
        Dim ipAddress As System.Net.IPAddress

        If System.Net.IPAddress.TryParse(ipAddressString, ipAddress) Then
            Dim arpProcess As New System.Diagnostics.Process
            arpProcess.StartInfo.FileName = "arp"
            ' Asks arp for this one address and captures its console output without showing a
            ' window.
            arpProcess.StartInfo.Arguments = "-a " & ipAddressString
            arpProcess.StartInfo.UseShellExecute = False
            arpProcess.StartInfo.RedirectStandardOutput = True
            arpProcess.StartInfo.CreateNoWindow = True
            arpProcess.Start()

            Dim strOutput As String = arpProcess.StandardOutput.ReadToEnd()

            ' The whole output is read before waiting for exit, so the process cannot block on a
            ' full output buffer.
            arpProcess.WaitForExit()

            Dim intIndex As Integer = strOutput.IndexOf(ipAddressString)

            If intIndex >= 0 Then
                ' The MAC is expected in dashed form, xx-xx-xx-xx-xx-xx: the first "-" after the
                ' address sits two characters into it, so stepping back two gives its start and 17
                ' characters cover it.
                intIndex = strOutput.IndexOf("-", intIndex) - 2

                If intIndex >= 0 Then
                    Return strOutput.Substring(intIndex, 17)
                End If
            End If
        End If

        ' Also reached when the text is not a valid IP address or arp does not list it.
        Return ""
    End Function

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim Actconn As OleDbConnection = New OleDbConnection
            Dim Actds As DataSet = New DataSet
            Dim actda As OleDbDataAdapter
            Dim psw As String = "<LEGACY_DB_PASSWORD>"
            Dim dbprovider3 As String = "PROVIDER=Microsoft.Jet.OLEDB.4.0;"
            Dim dbsource3 As String = "Data Source = |DataDirectory|\dirsbpdb.mdb" & ";Jet OLEDB:Database Password=" & psw & ";"

            Actconn.ConnectionString = dbprovider3 & dbsource3
            Actconn.Open()
            Dim actsql As String = "SELECT * FROM Table4 "
            actda = New OleDbDataAdapter(actsql, Actconn)
            actda.Fill(Actds, "tbl1l")
            Actconn.Close()


            Dim conn As OleDbConnection = New OleDbConnection
            Dim ds As New DataSet
            Dim da As OleDbDataAdapter
            Dim i As Integer = -1

            conn.ConnectionString = dbprovider & dbsource
            conn.Open()
            Dim sql As String = "SELECT * FROM Table1 ORDER BY ID ASC "
            da = New OleDbDataAdapter(sql, conn)
            da.Fill(ds, "tbl1")
            conn.Close()
            Dim totrc As Integer = ds.Tables("tbl1").Rows.Count

            ' Loads the MAC stored by Button1 from row 2's Field1.
            plcmacid = ds.Tables("tbl1").Rows(2).Item("Field1")

            Dim key As String

            key = getkey()
            ' Compares the stored key with the one computed for this machine; a key copied from
            ' another machine fails here.
            If Actds.Tables("tbl1l").Rows(0).Item("c1") = key Then

                Dim cmd4 As OleDbCommandBuilder = New OleDbCommandBuilder(da)
                ' Clearing the pending flag on a match means the demo entry would not be shown if
                ' the key later stopped matching.
                ds.Tables("tbl1").Rows(1)(2) = 0
                da.Update(ds, "tbl1")

                ' The main form is shown before this one closes.
                Dim cyberfaithF As New MfgControl.AdvancedHMI.Form1
                cyberfaithF.Show()
                Me.Close()
            Else
                ' No valid key: the demo entry is shown only once Button2 has set the pending
                ' flag.
                If ds.Tables("tbl1").Rows(1)(2) = 1 Then
                    PictureBox2.Visible = True
                    Label11.Visible = True
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub pb2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        Try
            MsgBox("Entering Demo Mode :)", vbOKOnly, "DEMO")
            ' Opens the main form with no key check; it can only be clicked once the flag made it
            ' visible.
            Dim cyberfaithF As New MfgControl.AdvancedHMI.Form1
            cyberfaithF.Show()
            Me.Close()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub
End Class
