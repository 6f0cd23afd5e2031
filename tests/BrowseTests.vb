<Collection("phone")>
Public Class BrowseTests

    Private ReadOnly form As Global.SMSManager.SMSManager
    Private ReadOnly phone As FakePhone

    Public Sub New(ByVal app As PhoneFixture)
        form = app.Form
        phone = app.Phone
    End Sub

    Private Function Column(ByVal name As String) As Object()
        Return OnUi(Function() form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(name).Value).ToArray())
    End Function

    Private Sub AssertNewestFirst()
        Dim times() As Date = Column("RECEIVED").Cast(Of Date)().ToArray()
        Assert.Equal(times.OrderByDescending(Function(t) t), times)
    End Sub

    <Fact>
    Public Sub BrowseShowsEachFoldersAndPersonsMessagesNewestFirst()
        phone.Inbox(form, Sms("inbox", "b1", "+447700900101", "Baker, Anna", "Named", #12/5/2026 10:00:00 AM#),
                    Sms("Work", "b2", "+447700900303", "Eve Foster", "Later work", #12/6/2026 10:00:00 AM#))
        OnUi(Sub()
                 Dim list As TreeNode = form.TView.Nodes("Distribution").Nodes.Add("Browse", "Browse")
                 list.Nodes.Add("Carl Diaz", "Carl Diaz").Tag = "+447700900202"
             End Sub)

        Browse(form, "Sent")
        Assert.Equal("Sent", OnUi(Function() form.DataGridView1.Columns("RECEIVED").HeaderText))
        Assert.Contains("s1", GridIds(form))
        Assert.All(Column("FOLDER"), Sub(f) Assert.Equal("Sent", f))
        AssertNewestFirst()

        Browse(form, "Outbox")
        Assert.Equal("Send Time", OnUi(Function() form.DataGridView1.Columns("RECEIVED").HeaderText))
        Assert.All(Column("FOLDER"), Sub(f) Assert.Equal("Outbox", f))

        Browse(form, "inbox\Work")
        Assert.Equal({"b2", "w1"}, GridIds(form).Intersect({"b2", "w1"}))
        Assert.All(Column("FOLDER"), Sub(f) Assert.Equal("Work", f))

        Browse(form, "Contacts")
        Assert.Contains("Baker", Column("LastName"))

        Browse(form, "Contacts\Baker, Anna")
        Assert.Contains("b1", GridIds(form))
        Assert.All(Column("CONTACTNAME"), Sub(n) Assert.Contains("Baker, Anna", CStr(n)))
        AssertNewestFirst()

        Browse(form, "Distribution\Browse\Carl Diaz")
        Assert.Contains("i2", GridIds(form))
        Assert.All(Column("CONTACTNAME"), Sub(n) Assert.Contains("Carl Diaz", CStr(n)))

        Browse(form, "inbox")
        Assert.All(Column("FOLDER"), Sub(f) Assert.Equal("inbox", f))
        AssertNewestFirst()
    End Sub

    <Fact>
    Public Sub FolderAndContactNamesMayHoldAQuote()
        phone.Send("<FOLDERS>,Work,Bob's")
        phone.Inbox(form, Sms("Bob's", "q1", "0700666", "O'Neil, Pat", "Quoted", #12/7/2026 10:00:00 AM#))
        Browse(form, "inbox\Bob's")
        Assert.Equal({"q1"}, GridIds(form))
        OnUi(Sub() form.TView.Nodes("Contacts").Nodes.Add("Pat O'Neil", "O'Neil, Pat"))
        Browse(form, "Contacts\O'Neil, Pat")
        Assert.Equal({"q1"}, GridIds(form))
    End Sub

    <Fact>
    Public Sub ClickingAMessageShowsItsDetailsAndTheContactsNumbers()
        Browse(form, "inbox")
        Dim target As Point = OnUi(Function()
                                       form.Activate()
                                       Dim row As DataGridViewRow = form.DataGridView1.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("ITEMID").Value) = "i1")
                                       Dim cell As Rectangle = form.DataGridView1.GetCellDisplayRectangle(row.Cells("BODY").ColumnIndex, row.Index, False)
                                       Return form.DataGridView1.PointToScreen(New Point(cell.X + 5, cell.Y + cell.Height \ 2))
                                   End Function)
        Process.Start("xdotool", "mousemove " & target.X & " " & target.Y & " click 1").WaitForExit()
        WaitFor(Function() OnUi(Function() form.txtMessage.Visible AndAlso form.txtMessage.Text = "Lunch?"))
        OnUi(Sub()
                 Assert.Equal("Received at " & CStr(#12/1/2026 9:15:00 AM#), form.Label1.Text)
                 Assert.Equal("Anna Baker", form.LA1.Text)
                 Assert.Equal("07700900101", form.LA2.Text)
                 Assert.Equal("01632960101", form.LA3.Text)
                 Assert.True(form.cb1.Visible And form.cb2.Visible And Not form.cb3.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub DistributionListsAreAddedFilledByDroppingRowsAndDeleted()
        OnUi(Sub()
                 form.TView.SelectedNode = form.TView.Nodes("Distribution")
                 form.AddListToolStripMenuItem.PerformClick()
                 form.TView.Controls.OfType(Of TextBox)().First().Text = "Club"
                 form.TView.SelectedNode.EndEdit(False)
             End Sub)
        Browse(form, "Contacts")
        SelectRow(form, "LastName", "Diaz")
        Drop(form, "Distribution\Club")
        Browse(form, "inbox")
        SelectRow(form, "ITEMID", "i1")
        Drop(form, "Distribution\Club")
        Assert.Equal("07700900202", Node(form, "Distribution\Club\Carl Diaz").Tag)
        Assert.Equal("+447700900101", Node(form, "Distribution\Club\Anna Baker").Tag)

        OnUi(Sub()
                 form.TView.SelectedNode = Node(form, "Distribution\Club")
                 form.DeleteListToolStripMenuItem.PerformClick()
             End Sub)
        Assert.False(Node(form, "Distribution").Nodes.ContainsKey("Club"))
    End Sub

    <Fact>
    Public Sub GroupMessageWaitsInTheOutboxUntilDueThenGoesToThePhone()
        OnUi(Sub()
                 Dim list As TreeNode = form.TView.Nodes("Distribution").Nodes.Add("Team", "Team")
                 list.Nodes.Add("Gil", "Gil").Tag = "0700777"
                 list.Nodes.Add("Hal", "Hal").Tag = "0700888"
                 form.TView.SelectedNode = list
             End Sub)
        Dim outbox As Func(Of DataRow()) = Function() OnUi(Function() form.DataSet1.Tables("SMSTEXT").Select("CONTACTNAME = 'Gil, Hal'"))
        Dim markedOnTheFormsThread As Boolean = False
        Dim marking As DataColumnChangeEventHandler = Sub(s, e) If Equals(e.ProposedValue, "Waiting Sent") Then markedOnTheFormsThread = Not form.InvokeRequired
        AddHandler form.DataSet1.Tables("SMSTEXT").ColumnChanging, marking

        Later(AddressOf form.SendGroupSMSToolStripMenuItem.PerformClick)
        Dim group As frmGroupSMS = Dialog(Of frmGroupSMS)()
        Assert.Equal("Gil, Hal", OnUi(Function() group.txtRecipients.Text))
        OnUi(AddressOf group.Cancel_Button.PerformClick)
        Assert.Empty(outbox())

        For Each day As Date In {Date.Today, Date.Today.AddDays(1)}
            Later(AddressOf form.SendGroupSMSToolStripMenuItem.PerformClick)
            group = Dialog(Of frmGroupSMS)()
            OnUi(Sub()
                     group.pDate.Value = day
                     group.txtMessage.Text = "Due " & day.Day
                     group.OK_Button.PerformClick()
                 End Sub)
            WaitFor(Function() outbox().Length = If(day = Date.Today, 1, 2))
        Next
        Assert.All(outbox(), Sub(r) Assert.Equal("0700777, 0700888", r("ADDRESS")))
        Assert.All(outbox(), Sub(r) Assert.Equal("Outbox", r("FOLDER")))

        Dim sent As String = phone.Read("</SMSTEXT>")
        Assert.Contains("<BODY>Due " & Date.Today.Day & "</BODY>", sent)
        Dim due As DataRow = outbox().First(Function(r) CStr(r("BODY")) = "Due " & Date.Today.Day)
        Assert.Contains("<ITEMID>" & CStr(due("ITEMID")) & "</ITEMID>", sent)
        Assert.Equal("Waiting Sent", due("FOLDER"))
        RemoveHandler form.DataSet1.Tables("SMSTEXT").ColumnChanging, marking
        Assert.True(markedOnTheFormsThread)
        OnUi(Sub()
                 Dim other As DataRow = form.DataSet1.Tables("SMSTEXT").Rows.Add()
                 other("FOLDER") = "Waiting Sent"
                 other("ITEMID") = "List::0"
             End Sub)
        phone.Send("<SMSSENT>," & CStr(due("ITEMID")) & ",</SMSSENT>")
        WaitFor(Function() outbox().Length = 1)
        Assert.Equal("Outbox", outbox()(0)("FOLDER"))
        Assert.Equal("Waiting Sent", Row(form, "List::0")("FOLDER"))
    End Sub

    <Fact>
    Public Sub ReconcileNamesMessagesByTheLastTenDigitsOfAMobileNumber()
        OnUi(Sub() Seed(Sms("inbox", "r1", "+447700900101", "", "Whole number", #12/1/2026 9:00:00 AM#),
                         Sms("inbox", "r2", "7700900202,+447700900101", "", "Two numbers", #12/1/2026 9:01:00 AM#),
                         Sms("inbox", "r3", "+447700900999", "Stranger", "No match", #12/1/2026 9:02:00 AM#),
                         Sms("Sent", "r4", "07700900202", "", "Sent one", #12/1/2026 9:03:00 AM#)))
        Dim alone = NewForm(Nothing)
        OnUi(AddressOf alone.ReconcileContactsAndMessagesToolStripMenuItem.PerformClick)
        Assert.Equal("Baker, Anna", Row(alone, "r1")("CONTACTNAME"))
        Assert.Equal("Diaz, Carl; Baker, Anna", Row(alone, "r2")("CONTACTNAME"))
        Assert.Equal("Stranger", Row(alone, "r3")("CONTACTNAME"))
        Assert.Equal("Diaz, Carl", Saved("r4")("CONTACTNAME"))
        OnUi(AddressOf alone.Close)
    End Sub

End Class
