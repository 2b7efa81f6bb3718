''' <summary>
''' Tests open the activation window, drive it through its buttons and its picture, and then check
''' two things: the message boxes it raised, which MessageBoxes answers and records, and the
''' database files it left behind. The constructor copies the three database files into a fresh
''' temporary folder and points DataDirectory at it, so each test reads and writes only its own
''' copies. Dispose closes every open form and then deletes the folder. RequestFlag reads Field2 in
''' row index 1 of Table1, which the tests treat as 0 before a request is recorded and 1 after.
''' </summary>
Public Class ActivationFormTests
    Implements IDisposable

    ''' <summary>
    ''' The random name gives each test instance its own folder, so tests do not share database
    ''' copies.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(folder)
        For Each name As String In {"batching.accdb", "batching2.accdb", "dirsbpdb.mdb"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(folder, name))
        Next
        ' Connection strings that begin with |DataDirectory| resolve to this folder.
        AppDomain.CurrentDomain.SetData("DataDirectory", folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a snapshot first, because closing a form removes it from OpenForms while
        ' the loop would still be walking that collection.
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
            form.Close()
        Next
        Directory.Delete(folder, True)
    End Sub

    Private Function Database(ByVal name As String) As DataSet
        Dim data As New DataSet
        data.ReadXml(Path.Combine(folder, name), XmlReadMode.ReadSchema)
        Return data
    End Function

    Private Shared Function Opened() As Activation_Form
        Dim form As New Activation_Form
        form.Show()
        Return form
    End Function

    Private Function RequestFlag() As Object
        Return Database("batching.accdb").Tables("Table1").Rows(1)("Field2")
    End Function

    Private Shared Sub Click(ByVal form As Form, ByVal name As String)
        CType(form.Controls(name), Button).PerformClick()
    End Sub

    ''' <summary>Fills the request's details, TextBox2 to TextBox8, but for the one numbered empty.</summary>
    Private Shared Sub FillDetails(ByVal form As Form, Optional ByVal empty As Integer = 0)
        ' With empty:=5, TextBox5 is left blank and TextBox2 to TextBox8 otherwise get "x"; the
        ' default 0 matches no box, so every field is filled.
        For i As Integer = 2 To 8
            form.Controls("TextBox" & i).Text = If(i = empty, "", "x")
        Next
    End Sub

    Private Shared Function Shown(ByVal form As Form, ByVal name As String) As Boolean
        Return form.Controls(name).Visible
    End Function

    <Fact>
    Public Sub Start_LoadsAndShowsTheDemoPictureOnlyOnceARequestWasSent()
        Using boxes As New MessageBoxes(DialogResult.OK)
            Dim form As Activation_Form = Opened()
            Assert.Empty(boxes.Texts)
            Assert.False(Shown(form, "PictureBox2") Or Shown(form, "Label11"))
            form.Close()

            Dim data As DataSet = Database("batching.accdb")
            ' Writing 1 into the request flag before reopening the window makes it load as if a
            ' request had already been sent.
            data.Tables("Table1").Rows(1)("Field2") = 1
            data.WriteXml(Path.Combine(folder, "batching.accdb"), XmlWriteMode.WriteSchema)
            form = Opened()
            Assert.Empty(boxes.Texts)
            Assert.True(Shown(form, "PictureBox2") And Shown(form, "Label11"))
        End Using
    End Sub

    <Fact>
    Public Sub Activate_WithAWrongKeyEndsNotActivatedAndWritesNoKey()
        Using boxes As New MessageBoxes(DialogResult.OK)
            Dim form As Activation_Form = Opened()
            form.Controls("TextBox1").Text = "WRONG-KEY"
            Click(form, "Button1")
            Assert.StartsWith("LorlaVex: Not Activated", boxes.Texts(0))
            Assert.DoesNotContain(boxes.Texts, Function(text) text.Contains("Success"))
            ' Column c1 of Table4 stays empty, so no key was stored.
            Assert.Equal("", Database("dirsbpdb.mdb").Tables("Table4").Rows(0)("c1"))
            Assert.False(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub SendRequest_WithAnEmptyFieldAsksForAllDetailsAndWritesNothing()
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim form As Activation_Form = Opened()
            FillDetails(form, empty:=5)
            Click(form, "Button2")
            Assert.Equal({"LorlaVex:  Kindly Fill All Details"}, boxes.Texts)
            ' Still 0, so no request was recorded.
            Assert.Equal(0, RequestFlag())
        End Using
    End Sub

    <Theory>
    <InlineData(DialogResult.No)>
    <InlineData(DialogResult.Yes)>
    Public Sub SendRequest_WithThePlcAbsentAsksFirstAndRecordsTheRequestOnlyOnYes(ByVal answer As DialogResult)
        Using boxes As New MessageBoxes(answer)
            Dim form As Activation_Form = Opened()
            FillDetails(form)
            Click(form, "Button2")
            ' The first box asks about the missing PLC; the answer given to it decides which
            ' branch below applies.
            Assert.StartsWith("TORVILIO Request: PLC is not Connected", boxes.Texts(0))
            If answer = DialogResult.No Then
                Assert.Equal(2, boxes.Texts.Count)
                Assert.EndsWith("Kindly Connect the PLC and assign IP Address as 192.168.0.2", boxes.Texts(1))
                Assert.Equal(0, RequestFlag())
                Assert.False(Shown(form, "PictureBox2"))
            Else
                Assert.Contains(boxes.Texts, Function(text) text.Contains("Request Sent Already"))
                Assert.Equal(1, RequestFlag())
                Assert.True(Shown(form, "PictureBox2") And Shown(form, "Label11"))
            End If
        End Using
    End Sub

    <Fact>
    Public Sub Demo_OpensTheHmiWindowAndClosesTheActivationWindow()
        Using boxes As New MessageBoxes(DialogResult.OK)
            Dim form As Activation_Form = Opened()
            Dim picture As Control = form.Controls("PictureBox2")
            ' A PictureBox has no PerformClick, so the protected OnClick is invoked through
            ' reflection to raise its Click event.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(picture, {EventArgs.Empty})
            Assert.Equal({"DEMO: Entering Demo Mode :)"}, boxes.Texts)
            Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(open) TypeOf open Is MfgControl.AdvancedHMI.Form1)
            ' A shown, non-modal form is disposed once it is closed, so this proves the activation
            ' window was closed.
            Assert.True(form.IsDisposed)
        End Using
    End Sub
End Class
