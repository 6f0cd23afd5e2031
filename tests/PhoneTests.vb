Imports System.Net
Imports System.Net.Sockets
Imports System.Text

' Plays the phone's client over loopback, in UTF-8: what it reads from the PC carries no
' terminator, what it sends ends with <EOF>.
Public Class FakePhone

    Private ReadOnly client As New TcpClient(AddressFamily.InterNetwork)
    Private pending As String = ""

    Public Sub New(Optional ByVal port As Integer = 11000)
        Dim pc As IPAddress = Dns.GetHostEntry(Dns.GetHostName()).AddressList.First(Function(a) a.AddressFamily = AddressFamily.InterNetwork)
        WaitFor(Function()
                    Try
                        client.Connect(pc, port)
                    Catch ex As SocketException
                    End Try
                    Return client.Connected
                End Function)
        client.ReceiveTimeout = 60000
    End Sub

    ' All that the PC has sent, up to and including the first "last".
    Public Function Read(ByVal last As String) As String
        Dim buffer(4095) As Byte
        Do While pending.IndexOf(last, StringComparison.Ordinal) < 0
            Dim count As Integer = client.GetStream().Read(buffer, 0, buffer.Length)
            If count = 0 Then Throw New IOException("The PC closed the connection")
            pending &= Encoding.UTF8.GetString(buffer, 0, count)
        Loop
        Dim ending As Integer = pending.IndexOf(last, StringComparison.Ordinal) + last.Length
        Read = pending.Substring(0, ending)
        pending = pending.Substring(ending)
    End Function

    ' The phone's inbox list, once the PC holds its last message.
    Public Sub Inbox(ByVal form As Global.SMSManager.SMSManager, ByVal ParamArray messages() As SMSTEXT)
        Send(Xml(New INBOX With {.SMS = messages}))
        WaitFor(Function() Row(form, messages.Last().ITEMID))
    End Sub

    ' A message the PC sends, then the sync it asks for.
    Public Sub AssertSends(ByVal address As String, ByVal body As String)
        Dim sent As String = Read("</SYNCH>")
        Assert.Contains("<ADDRESS>" & address & "</ADDRESS>", sent)
        Assert.Contains("<BODY>" & body & "</BODY>", sent)
    End Sub

    Public Sub Send(ByVal message As String)
        Dim bytes() As Byte = Encoding.UTF8.GetBytes(message & "<EOF>")
        client.GetStream().Write(bytes, 0, bytes.Length)
        Thread.Sleep(500)
    End Sub

End Class

' One form for all that talks to the phone: port 11000 is fixed and the listener stays open.
Public Class PhoneFixture

    Public ReadOnly Form As Global.SMSManager.SMSManager
    Public ReadOnly Phone As FakePhone
    Public ReadOnly FirstSync As String

    Public Sub New()
        OnUi(Sub() Seed())
        Dim device As String = Path.Combine(Environment.CurrentDirectory, "device")
        Dim client As String = Path.Combine(device, "Program Files", "pocketSMS")
        Directory.CreateDirectory(client)
        File.Copy("/bin/true", Path.Combine(client, "Pockpcsocket.exe"), True)
        Form = NewForm(device)
        Phone = New FakePhone()
        FirstSync = Phone.Read("</SYNCH>")
    End Sub

End Class

<CollectionDefinition("phone")>
Public Class PhoneCollection
    Implements ICollectionFixture(Of PhoneFixture)
End Class

<Collection("phone")>
Public Class PhoneTests

    Private ReadOnly app As PhoneFixture
    Private ReadOnly form As Global.SMSManager.SMSManager
    Private ReadOnly phone As FakePhone

    Public Sub New(ByVal app As PhoneFixture)
        Me.app = app
        form = app.Form
        phone = app.Phone
    End Sub

    <Fact>
    Public Sub ConnectStartsTheListenerOnceAndTheClientAsksForASyncAndStartsTheOutbox()
        Assert.True(form.started)
        Assert.Equal("<SYNCH>," & CStr(#12/2/2026 5:40:00 PM#) & "," & CStr(#12/1/2026 9:20:00 AM#) & ",</SYNCH>", app.FirstSync)
        Assert.True(form.OutQueue.IsAlive)
        Assert.Equal(IPAddress.Loopback, form.GetFirstIPv4Address(New IPHostEntry With {.AddressList = {IPAddress.Parse("2001:db8::5"), IPAddress.Loopback}}))

        Later(Sub() Handle(form, "Button1_Click", EventArgs.Empty))
        Answer(OpenForm("SMSManager"), "OK")
        WaitFor(Function() OnUi(Function() Not form.Button1.Enabled))
        Assert.True(form.listenerThread.IsAlive)
    End Sub

    <Fact>
    Public Sub SyncMergesTheInboxAndSentListsAndSavesThem()
        phone.Send(Xml(New INBOX With {.SMS = {Sms("inbox", "n1", "0700111", "Pat Lee", "Café crème", #1/1/2030 8:00:00 AM#)}}) & "<EOF>" &
                   Xml(New SENT With {.SMS = {Sms("Sent", "n2", "0700111", "Pat Lee", "New reply", #1/1/2030 8:05:00 AM#)}}))
        WaitFor(Function() Row(form, "n2"))
        Assert.Equal("inbox", Saved("n1")("FOLDER"))
        Assert.Equal("Café crème", Saved("n1")("BODY"))
        Assert.Equal("Sent", Saved("n2")("FOLDER"))
        OnUi(AddressOf form.SynchroniseToolStripMenuItem.PerformClick)
        Assert.Equal("<SYNCH>," & CStr(#1/1/2030 8:00:00 AM#) & "," & CStr(#1/1/2030 8:05:00 AM#) & ",</SYNCH>", phone.Read("</SYNCH>"))
        Browse(form, "inbox")
        Assert.Equal("n1", GridIds(form)(0))
    End Sub

    ' A form of its own, holding no inbox row, accepts this phone as it accepts one on port 11000.
    <Fact>
    Public Sub SyncWithNoInboxRowSavesAnInboxListFiledInFoldersAndTheSentListAfterIt()
        OnUi(Sub() Seed(Sms("Work", "w1", "+447700900303", "Eve Foster", "Thursday", #11/28/2026 8:05:00 AM#)))
        Dim own = NewForm(Nothing)
        Dim listener As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        listener.Bind(New IPEndPoint(own.GetFirstIPv4Address(Dns.GetHostEntry(Dns.GetHostName())), 0))
        listener.Listen(1)
        listener.BeginAccept(AddressOf own.AcceptCallback, listener)
        Dim filed As New FakePhone(CType(listener.LocalEndPoint, IPEndPoint).Port)
        filed.Read("</SYNCH>")
        filed.Send(Xml(New INBOX With {.SMS = {Sms("Work", "f1", "0700666", "Jo Kay", "Filed", #12/4/2026 10:00:00 AM#)}}))
        filed.Send(Xml(New SENT With {.SMS = {Sms("Sent", "f2", "0700666", "Jo Kay", "Noted", #12/4/2026 10:05:00 AM#)}}))
        Dim box As Func(Of Form) = Function() OnUi(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = "SMSManager"))
        WaitFor(Function() Row(own, "f2") IsNot Nothing OrElse box() IsNot Nothing)
        Dim shown As Form = box()
        If shown IsNot Nothing Then Answer(shown, "OK")
        own.handler.Close()
        OnUi(AddressOf own.Close)
        listener.Close()
        Assert.Null(shown)
        Assert.Equal({"Work", "Sent"}, {Saved("f1")("FOLDER"), Saved("f2")("FOLDER")})
    End Sub

    <Fact>
    Public Sub IncomingMessageShowsABalloonWhosePopupSendsTheReply()
        phone.Send(Xml(Sms("inbox", "p1", "0700333", "Sam Cole", "Call me", Date.Now)))
        Assert.StartsWith("<SYNCH>", phone.Read("</SYNCH>"))
        Assert.Equal("Message From Sam Cole", OnUi(Function() form.NotifyIcon1.BalloonTipTitle))
        Later(Sub() GetType(NotifyIcon).GetMethod("OnBalloonTipClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.NotifyIcon1, {EventArgs.Empty}))
        Dim shown As popup = Dialog(Of popup)()
        Assert.Equal({"Sam Cole", "0700333", "Call me"}, OnUi(Function() {shown.Text, shown.txtFrom.Text, shown.txtSubject.Text}))
        OnUi(Sub()
                 shown.btnReply.PerformClick()
                 shown.TxtReply.Text = "On my way"
                 shown.btnReply.PerformClick()
             End Sub)
        phone.AssertSends("0700333", "On my way")
    End Sub

    <Fact>
    Public Sub QuickMessageIsSentOnlyWithANumber()
        OnUi(Sub()
                 form.txtSend.Text = ""
                 form.txtBody.Text = "To nobody"
                 form.Button2.PerformClick()
                 form.SynchroniseToolStripMenuItem.PerformClick()
             End Sub)
        Assert.StartsWith("<SYNCH>", phone.Read("</SYNCH>"))
        OnUi(Sub()
                 form.txtSend.Text = "0700222"
                 form.txtBody.Text = "Grüße"
                 form.Button2.PerformClick()
             End Sub)
        phone.AssertSends("0700222", "Grüße")
    End Sub

    <Fact>
    Public Sub ReplyFromTheGridSendsTheTypedText()
        Browse(form, "inbox")
        SelectRow(form, "ITEMID", "i1")
        Later(AddressOf form.ReplyToolStripMenuItem.PerformClick)
        Dim shown As popup = Dialog(Of popup)()
        OnUi(Sub()
                 Assert.True(shown.TxtReply.Visible)
                 shown.TxtReply.Text = "Sure"
                 shown.btnReply.PerformClick()
             End Sub)
        phone.AssertSends("+447700900101", "Sure")
    End Sub

    <Fact>
    Public Sub DeleteAsksThePhoneAndRemovesWhatItDeleted()
        phone.Inbox(form, Sms("inbox", "d1", "0700444", "Dee Fox", "Delete me", #12/3/2026 10:00:00 AM#))
        Browse(form, "inbox")
        SelectRow(form, "ITEMID", "d1")
        Later(AddressOf form.DeleteToolStripMenuItem.PerformClick)
        Answer(OpenForm("Delete Items"), "Yes")
        Dim asked As String = phone.Read("</DELETE>")
        Assert.Contains("<ITEMID>d1</ITEMID>", asked)
        phone.Send(asked)
        WaitFor(Function() Row(form, "d1") Is Nothing)
        Assert.Null(Saved("d1"))
        Assert.DoesNotContain("d1", GridIds(form))
    End Sub

    <Fact>
    Public Sub CallSendsTheRowsNumberOrTheContactsNumber()
        Browse(form, "inbox")
        SelectRow(form, "ITEMID", "i2")
        OnUi(AddressOf form.PhoneToolStripMenuItem.PerformClick)
        Assert.Equal("<PHONE>,+447700900202,</PHONE>", phone.Read("</PHONE>"))
        OnUi(Sub()
                 form.findContact("Anna Baker")
                 form.cb2.PerformClick()
             End Sub)
        Assert.Equal("<PHONE>,01632960101,</PHONE>", phone.Read("</PHONE>"))
    End Sub

    <Fact>
    Public Sub MakePdaVisibleTellsThePhone()
        OnUi(AddressOf form.MakePDAVisibleToolStripMenuItem.PerformClick)
        Assert.Equal("<VISIBLE>,,</VISIBLE>", phone.Read("</VISIBLE>"))
    End Sub

    <Fact>
    Public Sub SynchroniseContactsSavesAndShowsThem()
        OnUi(AddressOf form.SynchroniseContactsToolStripMenuItem.PerformClick)
        Assert.Equal("<CONTACTS>,,</CONTACTS>", phone.Read("</CONTACTS>"))
        Dim more As New Contacts With {.person = People.person.Concat({New Contact With {.FirstName = "Sam", .LastName = "Cole", .MobileTelephoneNumber = "0700333"}}).ToArray()}
        phone.Send(Xml(more))
        WaitFor(Function() Node(form, "Contacts").Nodes.ContainsKey("Sam Cole"))
        Assert.Equal(3, Node(form, "Contacts").Nodes.Count)
        Assert.Contains("Cole", File.ReadAllText("contacts.xml", Encoding.Unicode))
        Browse(form, "Contacts")
        Assert.Contains("Cole", OnUi(Function() form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("LastName").Value)).ToArray()))
    End Sub

    <Fact>
    Public Sub NewFolderIsAddedOnThePhoneAndKept()
        OnUi(Sub() form.TView.SelectedNode = form.TView.Nodes("inbox"))
        Later(AddressOf form.NewFolderToolStripMenuItem.PerformClick)
        Answer(OpenForm("inbox Folder Name"), "OK", "Family")
        Assert.Equal("<NEWFOLDER>,Family,</NEWFOLDER>", phone.Read("</NEWFOLDER>"))
        phone.Send("<FOLDERS>,Work,Family")
        WaitFor(Function() Node(form, "inbox").Nodes.ContainsKey("Family"))
        Assert.Equal("<FOLDERS>,Work,Family", GetSetting("PocketSMS", "Folders", "inbox"))
    End Sub

    <Fact>
    Public Sub MoveChangesTheFolderOfEachSelectedRowOnBothSidesButNoneWithSentOrBelowTheFolders()
        phone.Inbox(form, Sms("inbox", "m1", "0700555", "Mo Hill", "Move me", #11/1/2026 10:00:00 AM#),
                    Sms("inbox", "m2", "0700555", "Mo Hill", "And me", #11/2/2026 10:00:00 AM#))
        Browse(form, "inbox")
        SelectRow(form, "ITEMID", "m1", "m2")
        Drop(form, "inbox\Work")
        Dim moved As String = phone.Read("</MOVE>")
        Assert.Contains("<ITEMID>m1</ITEMID>", moved)
        Assert.Contains("<ITEMID>m2</ITEMID>", moved)
        Assert.Contains("<NEW_FOLDER>Work</NEW_FOLDER>", moved)
        Assert.Equal("Work", Saved("m2")("FOLDER"))
        Browse(form, "inbox\Work")
        Assert.Empty({"m1", "m2"}.Except(GridIds(form)))
        Browse(form, "inbox")
        Assert.Empty({"m1", "m2"}.Intersect(GridIds(form)))

        Browse(form, "inbox")
        SelectRow(form, "ITEMID", "i2")
        Later(Sub() Drop(form, "Sent"))
        Answer(OpenForm("Transfer Error"), "OK")
        Assert.Equal("inbox", Row(form, "i2")("FOLDER"))

        phone.Inbox(form, Sms("inbox", "m3", "+447700900101", "Anna Baker", "Later still", #12/1/2026 9:30:00 AM#))
        Browse(form, "Distribution\Friends\Anna Baker")
        SelectRow(form, "ITEMID", "m3", "s1", "i1")
        Later(Sub() Drop(form, "inbox\Work"))
        Answer(OpenForm("Transfer Error"), "OK")
        Assert.Equal({"inbox", "inbox"}, {Row(form, "m3")("FOLDER"), Row(form, "i1")("FOLDER")})

        Dim below As DragEventArgs = OnUi(Function()
                                              form.TView.CollapseAll()
                                              Dim p As Point = form.TView.PointToScreen(New Point(5, form.TView.ClientSize.Height - 5))
                                              Return New DragEventArgs(New DataObject(form.DataGridView1.CurrentRow), 0, p.X, p.Y, DragDropEffects.Copy, DragDropEffects.Copy)
                                          End Function)
        Handle(form, "tView_DragOver", below)
        Handle(form, "Dropped", below)
        Assert.Equal("inbox", Row(form, "i1")("FOLDER"))
    End Sub

End Class
