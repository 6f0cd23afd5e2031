Imports System.Net
Imports System.Net.Sockets

<Collection("phone")>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTheSavedInboxFoldersContactsAndListsWithoutADevice()
        OnUi(Sub() Seed())
        Dim form = NewForm(Nothing)
        Assert.False(form.started)
        ' The second seed dates i2 a day after i1, so this expected order is newest first.
        Assert.Equal({"i2", "i1"}, GridIds(form))
        Assert.True(Node(form, "inbox").Nodes.ContainsKey("Work"))
        Assert.Equal("Baker, Anna", Node(form, "Contacts\Baker, Anna").Text)
        Assert.Equal("07700900101", Node(form, "Distribution\Friends\Anna Baker").Tag)
        OnUi(AddressOf form.Close)

        OnUi(Sub() Seed(Sms("inbox", "i1", "+447700900101", "Anna Baker", "Lunch?", #12/1/2026 9:15:00 AM#),
                        Sms("inbox", "i2", "+447700900202", "Carl Diaz", "Parcel came", #12/2/2026 5:40:00 PM#)))
        Dim nothingSent = NewForm(Nothing)
        Assert.Equal({"i2", "i1"}, GridIds(nothingSent))
        ' lastinbox holds the newest inbox date as CStr text, so the expected value follows the
        ' current culture's date format.
        Assert.Equal(CStr(#12/2/2026 5:40:00 PM#), nothingSent.lastinbox)
        OnUi(AddressOf nothingSent.Close)
    End Sub

    <Fact>
    Public Sub ExitTellsThePhoneSavesTheListsAndClosesAndTheNextStartLoadsThem()
        OnUi(Sub() Seed())
        Dim form = NewForm(Nothing)
        ' Port 0 lets the system pick a free port, which is read back from LocalEndpoint after
        ' Start.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim phone As New TcpClient()
        phone.Connect(IPAddress.Loopback, CType(listener.LocalEndpoint, IPEndPoint).Port)
        ' The client has already connected to the started listener, so AcceptSocket returns that
        ' connection at once; the form then writes to this socket.
        form.handler = listener.AcceptSocket()
        OnUi(Sub()
                 Dim list As TreeNode = form.TView.Nodes("Distribution").Nodes.Add("Team", "Team")
                 list.Nodes.Add("Sam Cole", "Sam Cole").Tag = "0700333"
                 form.ExitToolStripMenuItem.PerformClick()
             End Sub)
        ' A VB upper bound of 15 gives a 16-byte buffer, enough for "<EXIT>".
        Dim buffer(15) As Byte
        ' A single Read is expected to return the whole "<EXIT>" text.
        Assert.Equal("<EXIT>", Text.Encoding.ASCII.GetString(buffer, 0, phone.GetStream().Read(buffer, 0, buffer.Length)))
        Assert.True(form.IsDisposed)
        ' Each saved line holds four fields split by '#': the name, the number, the node path and
        ' the list name.
        Assert.Contains("Sam Cole#0700333#Distribution\Team#Team", File.ReadAllLines("Distribution.txt"))

        ' This second form sees the Team list only through the Distribution.txt that the exit
        ' wrote.
        Dim again = NewForm(Nothing)
        Assert.Equal("0700333", Node(again, "Distribution\Team\Sam Cole").Tag)
        Assert.Equal("07700900101", Node(again, "Distribution\Friends\Anna Baker").Tag)
        OnUi(AddressOf again.Close)
        listener.Stop()
    End Sub

    <Fact>
    Public Sub QuickMessageOrReplyWithNoPhoneAndReconcileWithNoContactsShowTheirBoxesAndTheProgramGoesOn()
        OnUi(Sub()
                 Seed()
                 ' Without contacts.xml, reconcile has no contacts to work with, which is what
                 ' brings up the "No Contacts" box.
                 File.Delete("contacts.xml")
             End Sub)
        Dim form = NewForm(Nothing)
        OnUi(Sub()
                 form.txtSend.Text = "07700900101"
                 form.txtBody.Text = "On my way"
             End Sub)
        Later(AddressOf form.Button2.PerformClick)
        Answer(OpenForm("No Connection"), "OK")
        ' A failed send leaves the typed body in place.
        Assert.Equal("On my way", OnUi(Function() form.txtBody.Text))
        SelectRow(form, "ITEMID", "i1")
        Later(AddressOf form.ReplyToolStripMenuItem.PerformClick)
        Answer(OpenForm("No Connection"), "OK")
        Assert.Empty(OnUi(Function() Application.OpenForms.OfType(Of popup)().ToArray()))
        Later(AddressOf form.ReconcileContactsAndMessagesToolStripMenuItem.PerformClick)
        Answer(OpenForm("No Contacts"), "OK")
        ' The main form must still be open after all three boxes have been dismissed.
        Assert.True(OnUi(Function() Application.OpenForms.Cast(Of Form)().Contains(form)))
        OnUi(AddressOf form.Close)
    End Sub

End Class

' Runs after the phone tests (PhoneFirst) and closes the form that they share.
<Collection("closing")>
Public Class ClosingTests

    <Fact>
    Public Sub ClosingTheWindowEndsTheListenerSoTheProgramCanEnd()
        ' Single throws unless exactly one open SMSManager has a live listener thread.
        Dim form = OnUi(Function() Application.OpenForms.OfType(Of Global.SMSManager.SMSManager)().Single(Function(f) f.listenerThread.IsAlive))
        OnUi(AddressOf form.Close)
        WaitFor(Function() Not form.listenerThread.IsAlive)
    End Sub

End Class
