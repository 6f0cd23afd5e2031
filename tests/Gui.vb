<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: TestCollectionOrderer("SMSManager.Tests.PhoneFirst", "SMSManager.Tests")>

' The phone tests share one form, listening on the fixed port; they run before the rest.
Public Class PhoneFirst
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal collections As IEnumerable(Of Abstractions.ITestCollection)) As IEnumerable(Of Abstractions.ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return collections.OrderBy(Function(c) c.DisplayName <> "phone")
    End Function

End Class

' Runs the program's forms on a UI thread of their own, in one working folder, and plays the
' user's part on them.
Friend Module Gui

    Private host As Control

    Public Sub OnUi(ByVal work As Action)
        Start()
        host.Invoke(work)
    End Sub

    Public Function OnUi(Of T)(ByVal work As Func(Of T)) As T
        Start()
        Return CType(host.Invoke(work), T)
    End Function

    ' For a click that opens a modal dialog: the test goes on while it is open.
    Public Sub Later(ByVal work As Action)
        Start()
        host.BeginInvoke(work)
    End Sub

    Private Sub Start()
        If host IsNot Nothing Then Return
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "smsmanager-tests-" & Process.GetCurrentProcess().Id)).FullName
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "input.xsd"), "input.xsd", True)
        Dim ready As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 host = New Control()
                                 host.CreateControl()
                                 ready.Set()
                                 Application.Run()
                             End Sub)
        ui.IsBackground = True
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ready.WaitOne()
    End Sub

    Public Function WaitFor(Of T)(ByVal found As Func(Of T), Optional ByVal seconds As Integer = 20) As T
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do
            Dim value As T = found()
            If value IsNot Nothing AndAlso Not value.Equals(False) Then Return value
            If Date.Now > deadline Then Throw New TimeoutException()
            Thread.Sleep(100)
        Loop
    End Function

    Public Function OpenForm(ByVal title As String) As Form
        Return WaitFor(Function() OnUi(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = title)))
    End Function

    Public Function Dialog(Of T As Form)() As T
        Return WaitFor(Function() OnUi(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault()))
    End Function

    ' Types into the dialog's text box, when given, and presses one of its buttons.
    Public Sub Answer(ByVal dialog As Form, ByVal button As String, Optional ByVal text As String = Nothing)
        dialog.Invoke(New Action(Sub()
                                     For Each c As Control In All(dialog)
                                         If TypeOf c Is TextBox AndAlso text IsNot Nothing Then c.Text = text
                                     Next
                                     CType(All(dialog).First(Function(c) TypeOf c Is Button AndAlso c.Text = button), Button).PerformClick()
                                 End Sub))
    End Sub

    Private Function All(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) All(c).Concat({c}))
    End Function

    ' Starts the program's main form; with no device it closes the "Connection Problem" box.
    Public Function NewForm(ByVal device As String) As Global.SMSManager.SMSManager
        Environment.SetEnvironmentVariable("RAPI_DEVICE_FOLDER", device)
        Dim form As Global.SMSManager.SMSManager = OnUi(Function()
                                                             Dim f As New Global.SMSManager.SMSManager()
                                                             f.Show()
                                                             Return f
                                                         End Function)
        If device Is Nothing Then Answer(OpenForm("Connection Problem"), "OK")
        Return form
    End Function

    ' Calls one of the form's handlers where no control reaches it (double-click, drop).
    Public Sub Handle(ByVal form As Form, ByVal name As String, ByVal e As EventArgs)
        OnUi(Sub() form.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form, e}))
    End Sub

    Public Function Node(ByVal form As Global.SMSManager.SMSManager, ByVal fullPath As String) As TreeNode
        Return OnUi(Function()
                        Dim nodes As TreeNodeCollection = form.TView.Nodes
                        Dim found As TreeNode = Nothing
                        For Each name As String In fullPath.Split("\"c)
                            found = nodes.Cast(Of TreeNode)().First(Function(n) n.Text = name)
                            nodes = found.Nodes
                        Next
                        Return found
                    End Function)
    End Function

    Public Sub Browse(ByVal form As Global.SMSManager.SMSManager, ByVal fullPath As String)
        Dim n As TreeNode = Node(form, fullPath)
        OnUi(Sub() form.TView.SelectedNode = n)
        Handle(form, "tview_DoubleClick", EventArgs.Empty)
    End Sub

    ' Drops the grid's selected rows on a node, as a drag from the current row ends.
    Public Sub Drop(ByVal form As Global.SMSManager.SMSManager, ByVal fullPath As String)
        Dim n As TreeNode = Node(form, fullPath)
        Dim e As DragEventArgs = OnUi(Function()
                                          n.EnsureVisible()
                                          form.Rowindex = form.DataGridView1.CurrentRow.Index
                                          Dim p As Point = form.TView.PointToScreen(New Point(n.Bounds.X + 2, n.Bounds.Y + n.Bounds.Height \ 2))
                                          Return New DragEventArgs(New DataObject(form.DataGridView1.CurrentRow), 0, p.X, p.Y, DragDropEffects.Copy, DragDropEffects.Copy)
                                      End Function)
        Handle(form, "Dropped", e)
    End Sub

    Public Function GridIds(ByVal form As Global.SMSManager.SMSManager) As String()
        Return OnUi(Function() form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("ITEMID").Value)).ToArray())
    End Function

    ' Selects the rows whose column holds one of the values; the first becomes the current row.
    Public Sub SelectRow(ByVal form As Global.SMSManager.SMSManager, ByVal column As String, ByVal ParamArray values() As String)
        OnUi(Sub()
                 Dim rows = form.DataGridView1.Rows.Cast(Of DataGridViewRow)()
                 form.DataGridView1.ClearSelection()
                 form.DataGridView1.CurrentCell = rows.First(Function(r) CStr(r.Cells(column).Value) = values(0)).Cells(0)
                 For Each r As DataGridViewRow In rows.Where(Function(x) values.Contains(CStr(x.Cells(column).Value)))
                     r.Cells(0).Selected = True
                 Next
             End Sub)
    End Sub

    Public Function Row(ByVal form As Global.SMSManager.SMSManager, ByVal itemId As String) As DataRow
        Return OnUi(Function() form.DataSet1.Tables("SMSTEXT").Select("ITEMID = '" & itemId & "'").FirstOrDefault())
    End Function

    Public Function Saved(ByVal itemId As String) As DataRow
        Dim ds As New DataSet()
        ds.ReadXml("sms.xml")
        Return ds.Tables("SMSTEXT").Select("ITEMID = '" & itemId & "'").FirstOrDefault()
    End Function

    Public Function Sms(ByVal folder As String, ByVal id As String, ByVal address As String, ByVal name As String, ByVal body As String, ByVal received As Date) As SMSTEXT
        Return New SMSTEXT With {.FOLDER = folder, .ITEMID = id, .ADDRESS = address, .CONTACTNAME = name, .BODY = body, .RECEIVED = received}
    End Function

    Public Function Xml(ByVal value As Object) As String
        Dim writer As New StringWriter()
        Dim serializer As New Xml.Serialization.XmlSerializer(value.GetType())
        serializer.Serialize(writer, value)
        Return writer.ToString()
    End Function

    Public ReadOnly People As New Contacts With {.person = {
        New Contact With {.FirstName = "Anna", .LastName = "Baker", .MobileTelephoneNumber = "07700900101", .HomeTelephoneNumber = "01632960101"},
        New Contact With {.FirstName = "Carl", .LastName = "Diaz", .MobileTelephoneNumber = "07700900202", .CompanyName = "Diaz Freight"}}}

    ' The files a start finds: sms.xml, contacts.xml, Distribution.txt and the inbox folders.
    Public Sub Seed(ByVal ParamArray messages() As SMSTEXT)
        If messages.Length = 0 Then
            messages = {Sms("inbox", "i1", "+447700900101", "Anna Baker", "Lunch?", #12/1/2026 9:15:00 AM#),
                        Sms("inbox", "i2", "+447700900202", "Carl Diaz", "Parcel came", #12/2/2026 5:40:00 PM#),
                        Sms("Work", "w1", "+447700900303", "Eve Foster", "Thursday", #11/28/2026 8:05:00 AM#),
                        Sms("Sent", "s1", "+447700900101", "Anna Baker", "One o'clock", #12/1/2026 9:20:00 AM#)}
        End If
        Dim data As New DataSet()
        data.ReadXmlSchema("input.xsd")
        data.ReadXml(New StringReader(Xml(New INBOX With {.SMS = messages})))
        data.WriteXml("sms.xml")
        File.WriteAllText("contacts.xml", Xml(People), Text.Encoding.Unicode)
        File.WriteAllText("Distribution.txt", "Friends##Distribution#Distribution" & vbLf & "Anna Baker#07700900101#Distribution\Friends#Friends" & vbLf)
        SaveSetting("PocketSMS", "Folders", "inbox", "<FOLDERS>,Work")
    End Sub

End Module
