#Region " Imports "

Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Text
Imports OpenNETCF.Desktop.Communication
#End Region

''' <summary>
''' Main form of the desktop side of an SMS link to a connected device. It listens on TCP port 11000
''' and reads text messages that end in "&lt;EOF&gt;". Each message goes to ProcessMessage on the
''' form's thread, which merges messages into DataSet1 (saved as sms.xml), contacts into
''' contacts.xml, and folders into the TView tree. User actions are sent back to the device as
''' serialized XML or comma-separated tag strings. Distribution lists live only in the tree and are
''' saved to Distribution.txt.
''' </summary>
Public Class SMSManager

#Region "Global Declarations"

    ''' <summary>
    ''' Per-connection receive state handed to every BeginReceive. It holds the socket, the raw byte
    ''' buffer, the text received but not yet split into messages, and a UTF-8 decoder.
    ''' </summary>
    Public Class StateObject
        Public workSocket As Socket = Nothing
        Public Const BufferSize As Integer = 1024
        ''' <summary>
        ''' VB array bounds are inclusive, so the array holds BufferSize + 1 bytes; each receive
        ''' still asks for at most BufferSize bytes.
        ''' </summary>
        Public buffer(BufferSize) As Byte
        Public sb As New StringBuilder
        ''' <summary>
        ''' The decoder is kept per connection so that a multi-byte UTF-8 character split across two
        ''' reads is completed on the next read rather than lost.
        ''' </summary>
        Public decoder As Decoder = Encoding.UTF8.GetDecoder()
    End Class

    Public data As String = Nothing
    ''' <summary>
    ''' Holds the message being handled: ReadCallback sets it, and ProcessMessage, ContactList and
    ''' the SENT branch read and rewrite it.
    ''' </summary>
    Public bmsg As String

    Private Delegate Sub OneStringDelegate(ByVal data As String)

    ''' <summary>
    ''' The most recently accepted socket. Every Send call and every connection check uses it, so a
    ''' new connection replaces the previous one for all outgoing traffic.
    ''' </summary>
    Public handler As Socket

    Public serializer As XmlSerializer
    ''' <summary>
    ''' Blocks the listener loop until AcceptCallback has taken the pending connection, so only one
    ''' BeginAccept is outstanding at a time.
    ''' </summary>
    Public Shared allDone As New ManualResetEvent(False)
    ''' <summary>
    ''' Created with the form but started at most once, either by Button1 or by startRapi; both
    ''' check for the Unstarted state first.
    ''' </summary>
    Public listenerThread As New Thread(AddressOf StartListening)

    Public sms As New SMSTEXT
    ''' <summary>
    ''' Set by startRapi only when the device client process was launched.
    ''' </summary>
    Public started As Boolean = False
    ''' <summary>
    ''' Becomes True at the end of SMSManager_Load; until then frmsizeChanged skips resizing the
    ''' grid columns.
    ''' </summary>
    Public Loaded As Boolean = False
    Public Selectedcells As DataGridViewSelectedCellCollection
    ''' <summary>
    ''' Row under the last left mouse press in DataGridView1, or -1. NewDistribution reads it to add
    ''' just the dragged row, and MouseUp and NewDistribution reset it.
    ''' </summary>
    Public Rowindex As Long = -1
    ''' <summary>
    ''' Tree node currently highlighted during a drag, so its colour can be restored when the cursor
    ''' moves on or the drop happens.
    ''' </summary>
    Public CurrentNode As TreeNode

    ''' <summary>
    ''' Newest RECEIVED values of the Sent and inbox rows; synch sends both to the device.
    ''' </summary>
    Public lastSent As String
    Public lastinbox As String

    ''' <summary>
    ''' Last contact list deserialized, either from contacts.xml in Prefs or from a device message
    ''' in ContactList; findContact searches its person array.
    ''' </summary>
    Public cn As New Contacts

    ''' <summary>
    ''' Label slots filled in SMSManager_Load. Slot 0 of LA shows the contact name, and slots 1 to 4
    ''' show up to four numbers or a company, with LB holding the matching captions.
    ''' </summary>
    Public LB(4) As Label
    Public LA(4) As Label
    ''' <summary>
    ''' Call buttons cb1 to cb3; bt(i - 1) is shown when LA(i) holds a phone number.
    ''' </summary>
    Public bt(2) As Button

    ''' <summary>
    ''' Background thread running ProcessOutbox; AcceptCallback starts a new one when none exists or
    ''' the last one has ended.
    ''' </summary>
    Public OutQueue As Thread = Nothing

#End Region

#Region "Socket Routines"

    ''' <summary>
    ''' Returns the first address in the host entry whose family is IPv4, or Nothing when the list
    ''' has no IPv4 address.
    ''' </summary>
    Public Function GetFirstIPv4Address(ByVal ipHostInfo As IPHostEntry) As IPAddress

        GetFirstIPv4Address = Nothing

        For Each address As IPAddress In ipHostInfo.AddressList

            If address.AddressFamily = AddressFamily.InterNetwork And _
              Not address.IsIPv6LinkLocal And _
              Not address.IsIPv6Multicast And _
              Not address.IsIPv6SiteLocal Then
                Return address
            End If

        Next

    End Function

    ''' <summary>
    ''' Runs on listenerThread. It binds to this host's first IPv4 address and accepts connections
    ''' one at a time, forever, until the socket fails or the thread is aborted.
    ''' </summary>
    Public Sub StartListening()
        ' Establish the local endpoint for the socket.
        Dim ipHostInfo As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName())
        Dim localAddress As IPAddress = GetFirstIPv4Address(ipHostInfo)

        ' Port 11000 is fixed; the device client must connect to this port.
        Dim localEndPoint As New IPEndPoint(localAddress, 11000)

        ' Create a TCP/IP socket.
        Dim listener As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

        ' Bind the socket to the local endpoint and listen for incoming connections.
        Try
            listener.Bind(localEndPoint)
            ' Up to 100 pending connections may queue before accepts are refused.
            listener.Listen(100)
            ' Each pass arms one asynchronous accept and then waits on allDone, which
            ' AcceptCallback sets as soon as it runs.
            While (True)
                ' Set the event to nonsignaled state.
                allDone.Reset()

                ' Start an asynchronous socket to listen for connections.
                listener.BeginAccept(New AsyncCallback(AddressOf AcceptCallback), listener)

                ' Wait until a connection is made before continuing.
                allDone.WaitOne()
            End While

        Catch e As SocketException
            ' Socket errors, such as the port already being bound, are shown to the user; any
            ' other exception ends the loop silently.
            MsgBox(e.Message)
        Catch e As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Completes an accept and makes the new socket the shared handler. It starts the read loop,
    ''' asks the device for a sync, and makes sure an outbox thread is running.
    ''' </summary>
    Public Sub AcceptCallback(ByVal ar As IAsyncResult)
        ' Signal the main thread to continue.
        allDone.Set()

        ' Get the socket that handles the client request.
        Dim listener As Socket = CType(ar.AsyncState, Socket)
        ' Overwrites the shared handler, so later Send calls go to this connection.
        handler = listener.EndAccept(ar)

        ' Create the state object.
        Dim state As New StateObject
        state.workSocket = handler
        Try
            ' The read is armed before synch sends anything, so the device's reply to the sync
            ' request is not missed.
            handler.BeginReceive(state.buffer, 0, StateObject.BufferSize, 0, New AsyncCallback(AddressOf ReadCallback), state)
            ' Sends "<SYNCH>" with the newest known inbox and sent times, so the device can return
            ' only newer items.
            synch()

            If handler.Connected Then
                ' A finished outbox thread cannot be restarted, so a new thread object is made
                ' whenever the previous one is no longer alive.
                If OutQueue Is Nothing Then
                    OutQueue = New Thread(AddressOf ProcessOutbox)
                    OutQueue.Start()
                ElseIf Not OutQueue.IsAlive Then
                    OutQueue.Abort()
                    OutQueue = New Thread(AddressOf ProcessOutbox)
                    OutQueue.Start()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Receive loop for one connection. It decodes the new bytes and appends them to state.sb. It
    ''' then cuts out every complete "&lt;EOF&gt;"-terminated message, hands each to the form, and
    ''' re-arms the read; a zero-byte read closes the socket.
    ''' </summary>
    Public Sub ReadCallback(ByVal ar As IAsyncResult)
        Dim content As String = String.Empty

        ' Retrieve the state object and the handler socket
        ' from the asynchronous state object.
        Dim state As StateObject = CType(ar.AsyncState, StateObject)
        Dim handler As Socket = state.workSocket

        ' Read data from the client socket. 
        Dim bytesRead As Integer
        Try

            ' A failed EndReceive is treated like a zero-byte read, so the connection is closed
            ' below.
            bytesRead = handler.EndReceive(ar)
        Catch e As Exception
            bytesRead = 0
        End Try
        Try
            If bytesRead > 0 Then
                ' There  might be more data, so store the data received so far.
                Dim chars(state.decoder.GetCharCount(state.buffer, 0, bytesRead)) As Char
                ' GetChars returns the number of characters actually produced, so only those are
                ' appended; bytes of an unfinished character stay inside the decoder.
                state.sb.Append(chars, 0, state.decoder.GetChars(state.buffer, 0, bytesRead, chars, 0))

                ' Check for end-of-file tag. If it is not there, read 
                ' more data.
                content = state.sb.ToString()
                ' Example: if sb holds "A<EOF>B<EOF>C", the loop hands on "A<EOF>" and then
                ' "B<EOF>", and "C" stays buffered for the next read.
                If content.IndexOf("<EOF>") > -1 Then
                    ' Each message up to its end-of-file tag has been read from the 
                    ' client. Display it on the console; what follows the last one is kept.
                    Do While content.IndexOf("<EOF>") > -1
                        ' The +5 is the length of "<EOF>", so each message passed on keeps its own
                        ' terminator; ProcessMessage strips it.
                        bmsg = content.Substring(0, content.IndexOf("<EOF>") + 5)
                        content = content.Substring(bmsg.Length)
                        ' Me.Invoke waits until ProcessMessage has finished on the form's thread,
                        ' so the bmsg field is not overwritten by the next iteration while it is
                        ' still being used.
                        updatelist1(bmsg)

                        Console.WriteLine("Read {0} bytes from socket. " & vbCr & " Data : {1}", _
                            bmsg.Length, bmsg)
                    Loop

                    ' Start a new read
                    state.sb.Remove(0, state.sb.Length)
                    ' Only the text after the last terminator is kept, to be joined with the next
                    ' bytes received.
                    state.sb.Append(content)
                    handler.BeginReceive(state.buffer, 0, StateObject.BufferSize, 0, New AsyncCallback(AddressOf ReadCallback), state)

                Else
                    ' Not all data received. Get more.
                    handler.BeginReceive(state.buffer, 0, StateObject.BufferSize, 0, New AsyncCallback(AddressOf ReadCallback), state)

                End If

            Else
                ' Zero bytes means the peer closed the connection or the receive failed; no new
                ' read is armed.
                handler.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the string as UTF-8 without adding any terminator. It only starts the send if the
    ''' socket reports Connected, and it swallows every exception, including a Nothing handler.
    ''' </summary>
    Private Sub Send(ByVal handler As Socket, ByVal data As String)
        ' Convert the string data to byte data using UTF-8 encoding.
        Try
            Dim byteData As Byte() = Encoding.UTF8.GetBytes(data)

            ' Begin sending the data to the remote device.
            If handler.Connected Then
                ' The send is asynchronous, so this returns before the bytes have gone; callers
                ' that close right after must wait, as the exit handler does.
                handler.BeginSend(byteData, 0, _
                    byteData.Length, 0, _
                    New AsyncCallback(AddressOf SendCallback), handler)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Finishes the asynchronous send. Errors are ignored, and bytesSent is not checked against the
    ''' length sent.
    ''' </summary>
    Private Sub SendCallback(ByVal ar As IAsyncResult)
        ' Retrieve the socket from the state object.
        Try
            Dim handler As Socket = CType(ar.AsyncState, Socket)

            ' Complete sending the data to the remote device.
            Dim bytesSent As Integer = handler.EndSend(ar)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MsgBox("Started Listening")
        ' A thread can only be started once, so the listener starts only from its Unstarted state;
        ' a second click or a prior startRapi leaves it alone.
        If listenerThread.ThreadState = ThreadState.Unstarted Then listenerThread.Start()
        Button1.Enabled = False
    End Sub

    ''' <summary>
    ''' Marshals ProcessMessage onto the form's thread. ProcessMessage reads the bmsg field, which
    ''' ReadCallback has just set, not this parameter.
    ''' </summary>
    Public Sub updatelist1(ByVal bmsg As String)
        Dim invoker As New MethodInvoker(AddressOf ProcessMessage)
        Me.Invoke(invoker)
    End Sub

    ''' <summary>
    ''' Handles one received message from the bmsg field. It dispatches on the tags it contains:
    ''' inbox and sent batches are merged into DataSet1 and shown in dg, a single message raises a
    ''' balloon, and folder, delete, contact and sent-confirmation messages go to their helpers.
    ''' </summary>
    Public Sub ProcessMessage()

        'to be declared globally
        Dim dv2 As DataView
        Dim mem As MemoryStream

        Dim dt1 As DataTable
        ' Removes the terminator so the remaining text is plain XML or a comma-separated tag
        ' string.
        bmsg = bmsg.Replace("<EOF>", "")
        ' The order of the checks matters: a message containing "<INBOX" is treated as an inbox
        ' batch even if it also contains "SMSTEXT", and only the final branch can run more than
        ' one helper.
        If bmsg.Contains("<INBOX") Then
            serializer = New XmlSerializer(GetType(INBOX))
            ' The string is turned into UTF-16 bytes so DataSet.ReadXml can read it from a
            ' MemoryStream.
            Dim bm As Byte() = System.Text.Encoding.Unicode.GetBytes(bmsg)
            mem = New MemoryStream(bm)
            mem.Position = 0
            ' DataSet2 is a scratch set: it is cleared for each batch, filled, and then merged
            ' into DataSet1, which holds every message.
            DataSet2.Clear()
            Try
                ' input.xsd does not exist before the first inbox batch has been saved, so a
                ' failure to read it is ignored and ReadXml infers the structure.
                DataSet2.ReadXmlSchema("input.xsd")
            Catch ex As Exception
            End Try
            DataSet2.ReadXml(mem)
            ' Merge brings the new rows into DataSet1.
            DataSet1.Merge(DataSet2)

            dt1 = DataSet1.Tables("SMSTEXT")
            dv2 = New DataView(dt1)
            ' Only inbox rows are shown in dg after the merge.
            dv2.RowFilter = "FOLDER = 'inbox'"
            dg.DataSource = dv2

            dg.Sort(dg.Columns("RECEIVED"), System.ComponentModel.ListSortDirection.Descending)
            ' After the descending sort, row 0 holds the newest inbox time; synch sends it as the
            ' inbox watermark.
            If dg.Rows.Count > 0 Then lastinbox = dg.Rows(0).Cells("RECEIVED").Value
            ' The schema is saved alongside the data so that later loads, and the next batch, use
            ' the same column types.
            DataSet1.WriteXmlSchema("input.xsd")
            DataSet1.WriteXml("sms.xml")
        ElseIf bmsg.Contains("<SENT") Then
            ' InStr is 1-based and gives the position of the "<" of "</SENT>". Example:
            ' "<SENT>x</SENT>" gives 8, and 8 + 6 = 14 characters reaches through the closing ">".
            Dim start As Integer = InStr(bmsg, "</SENT>")
            If start > 0 Then
                serializer = New XmlSerializer(GetType(SENT))
                ' Only the text up to and including "</SENT>" is parsed, so anything appended
                ' after the closing tag does not break ReadXml.
                Dim bm As Byte() = System.Text.Encoding.Unicode.GetBytes(bmsg.ToCharArray(), 0, start + 6)
                mem = New MemoryStream(bm)
                mem.Position = 0
                DataSet2.Clear()
                Try
                    DataSet2.ReadXmlSchema("input.xsd")
                Catch ex As Exception
                End Try
                DataSet2.ReadXml(mem)
                DataSet1.Merge(DataSet2)

                dt1 = DataSet1.Tables("SMSTEXT")
                dv2 = New DataView(dt1)
                ' Only rows in the Sent folder are shown after the merge.
                dv2.RowFilter = "FOLDER = 'Sent'"
                dg.DataSource = dv2
                dg.Update()
                dg.Sort(dg.Columns("RECEIVED"), System.ComponentModel.ListSortDirection.Descending)
                ' After the descending sort, row 0 holds the newest sent time; synch sends it as
                ' the sent watermark.
                lastSent = dg.Rows(0).Cells("RECEIVED").Value
                DataSet1.WriteXml("sms.xml")
            End If

            ' Keeps in bmsg only the text after "</SENT>".
            If bmsg.Length > start + 6 Then
                bmsg = Mid(bmsg, start + 7)
            End If

        ElseIf bmsg.Contains("SMSTEXT") Then
            ' A single message: it is deserialized into the sms field, which popupmsg later reads
            ' when the balloon is clicked.
            serializer = New XmlSerializer(GetType(SMSTEXT))
            Dim bm As Byte() = System.Text.Encoding.Unicode.GetBytes(bmsg)
            mem = New MemoryStream(bm)
            mem.Position = 0
            sms = serializer.Deserialize(mem)
            ' A new message may mean newer items exist, so the device is asked for everything
            ' after the current watermarks.
            synch()
            NotifyIcon1.Visible = True
            ' The balloon shows the sender and text; clicking it opens popupmsg with a reply box.
            NotifyIcon1.BalloonTipTitle = "Message From " & sms.CONTACTNAME
            NotifyIcon1.BalloonTipText = sms.BODY
            NotifyIcon1.ShowBalloonTip(100)
            NotifyIcon1.Text = "New Message from " & sms.CONTACTNAME
        Else
            ' These checks are independent, so one message carrying several of these tags triggers
            ' each matching helper in turn.
            If bmsg.Contains("<FOLDERS") Then
                setFolders(bmsg)
            End If
            If bmsg.Contains("<DELETE") Then
                deleteItems(bmsg)
            End If
            If bmsg.Contains("<Contacts") Then
                ContactList(bmsg)
            End If
            If bmsg.Contains("<SMSSENT") Then
                DeleteWaiting(bmsg)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deserializes the contact list at the start of the bmsg field and saves it to contacts.xml.
    ''' It adds one tree node per new person under "Contacts", then reloads ContactsDataset from the
    ''' saved file.
    ''' </summary>
    Private Sub ContactList(ByVal msg As String)

        ' "/Contacts>" is 10 characters, so start + 9 characters runs through the closing ">".
        Dim start As Integer = InStr(msg, "/Contacts>")
        If start > 0 Then
            serializer = New XmlSerializer(GetType(Contacts))
            Dim mem As MemoryStream
            Dim person As Contact
            ' Reads from the bmsg field; ProcessMessage passes that same string in as msg.
            Dim bc As Byte() = System.Text.Encoding.Unicode.GetBytes(bmsg.ToCharArray(), 0, start + 9)
            ' The same UTF-16 bytes that are deserialized here are written to contacts.xml, which
            ' Prefs reads on the next start.
            My.Computer.FileSystem.WriteAllBytes("contacts.xml", bc, False)
            mem = New MemoryStream(bc)
            mem.Position = 0
            cn = serializer.Deserialize(mem)

            ' Assumes a root tree node with the key "Contacts" exists.
            Dim n As TreeNode = TView.Nodes.Find("Contacts", False)(0)
            Dim nodeName As String
            For xx = 0 To cn.person.Length - 1
                person = cn.person(xx)
                nodeName = person.LastName
                If person.FirstName <> "" Then
                    nodeName = nodeName & ", " & person.FirstName
                End If
                ' The node key is "First Last", trimmed, and its text is "Last, First". Example:
                ' Ann Lee gives the key "Ann Lee" and the text "Lee, Ann", and a person with no
                ' first name gives "Lee" for both. An existing key is not added again.
                If n.Nodes.Find(Trim(person.FirstName & " " & person.LastName), False).Length = 0 Then
                    n.Nodes.Add(Trim(person.FirstName & " " & person.LastName), nodeName)
                End If
            Next
        End If
        TView.Update()
        ' The grid's contact view is bound to ContactsDataset, so it is refreshed from the file
        ' just written.
        ContactsDataset.ReadXml("contacts.xml")

        DataGridView1.Update()
    End Sub

    ''' <summary>
    ''' Applies a delete list from the device. It removes each listed ITEMID row from DataSet1,
    ''' saves sms.xml, and rebinds DataGridView1 to the folder it currently shows.
    ''' </summary>
    Private Sub deleteItems(ByVal bmsg As String)
        Dim start As Integer = InStr(bmsg, "/DELETE>")
        If start > 0 Then

            serializer = New XmlSerializer(GetType(DELETE))
            Dim d As DELETE
            Dim b As Byte()
            Dim mem As MemoryStream

            ' "/DELETE>" is 8 characters, so start + 7 characters runs through the closing ">".
            b = System.Text.Encoding.Unicode.GetBytes(bmsg.ToCharArray(), 0, start + 7)
            mem = New MemoryStream(b)
            mem.Position = 0
            d = serializer.Deserialize(mem)
            For yy = 0 To d.SMS.Length - 1
                Dim id As String = d.SMS(yy).ITEMID
                ' FilterText quotes the id for the filter expression. The first row with that id
                ' is deleted; an id not present raises an exception that ProcessMessage does not
                ' catch.
                DataSet1.Tables("SMSTEXT").Select("ITEMID = " & FilterText(id))(0).Delete()
            Next
        End If

        ' DataGridView1.Name holds the name of the folder currently shown (set by
        ' tview_DoubleClick and SMSManager_Load), so this restores the same view.
        Dim x As String = "FOLDER = " & FilterText(DataGridView1.Name)
        Dim dt1 As DataTable = DataSet1.Tables("SMSTEXT")
        DataSet1.WriteXml("sms.xml")
        Dim dv2 As New DataView(dt1)
        dv2.RowFilter = x
        DataGridView1.DataSource = dv2
        DataGridView1.Update()
    End Sub

    ''' <summary>
    ''' Adds the device's folder names as children of the "inbox" node and saves the raw string as a
    ''' user setting, so Prefs can rebuild the folders at the next start.
    ''' </summary>
    Private Sub setFolders(ByVal msg As String)
        Dim folderstr As String = msg
        Dim folder() As String = folderstr.Split(",")
        Dim n As TreeNode = TView.Nodes.Find("inbox", False)(0)
        ' Element 0 is the leading tag. Example: "<FOLDERS>,Work,Family" adds "Work" and "Family",
        ' each only if no child with that key exists yet.
        For y As Long = 1 To folder.Length - 1
            If n.Nodes.Find(folder(y), False).Length = 0 Then
                n.Nodes.Add(folder(y), folder(y))
            End If
        Next

        ' Stored with VB's SaveSetting under the application "PocketSMS", section "Folders", key
        ' "inbox".
        SaveSetting("PocketSMS", "Folders", "inbox", msg)
    End Sub

    ''' <summary>
    ''' Runs on a background thread started by SMSManager_Load. It connects to the device through
    ''' RAPI, starts the listener, launches the device-side client from one of two install paths,
    ''' and warns the user if any step fails.
    ''' </summary>
    Private Sub startRapi()
        Dim device As New RAPI
        started = False
        ' Connect(True, 5) is the OpenNETCF RAPI call; the result is judged by device.Connected,
        ' not by a return value.
        device.Connect(True, 5)

        If device.Connected Then
            Try
                ' The listener starts before the device client is launched, so it is already
                ' accepting when the client connects back.
                If listenerThread.ThreadState = ThreadState.Unstarted Then listenerThread.Start()
                ' Checks the main storage path first and then a storage-card path; started stays
                ' False if neither file exists.
                If device.DeviceFileExists("\Program Files\pocketSMS\Pockpcsocket.exe") Then
                    device.CreateProcess("\Program Files\pocketSMS\Pockpcsocket.exe", "")
                    started = True
                ElseIf device.DeviceFileExists("\Storage Card\Program Files\pocketSMS\Pockpcsocket.exe") Then
                    device.CreateProcess("\Storage Card\Program Files\pocketSMS\Pockpcsocket.exe", "")
                    started = True
                End If
            Catch ex As Exception
                started = False
            End Try
        Else
            started = False
        End If

        ' This dialog is raised from the background thread, not from the form's thread.
        If Not started Then
            MessageBox.Show("Cannot Start or Connect to the Pocket-PC. Please Ensure the Pocket PC Client Application has been Installed Correctly", "Connection Problem", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If

    End Sub

#End Region

#Region "Form Functions"

    ''' <summary>
    ''' Sets up the form. It fills the label and button arrays, starts the device connection in the
    ''' background, builds folders, contacts and grid columns, loads the saved messages, and
    ''' restores the distribution lists.
    ''' </summary>
    Private Sub SMSManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The label arrays let findContact address the five display slots by index.
        LA(0) = LA1
        LA(1) = LA2
        LA(2) = LA3
        LA(3) = LA4
        LA(4) = LA5

        LB(0) = LB1
        LB(1) = LB2
        LB(2) = LB3
        LB(3) = LB4
        LB(4) = LB5

        bt(0) = cb1
        bt(1) = cb2
        bt(2) = cb3

        ' Call buttons stay hidden until findContact finds a contact with a phone number.
        cb1.Visible = False
        cb2.Visible = False
        cb3.Visible = False

        ' RAPI connection and process start may take a while, so they run on their own thread and
        ' the form can still appear.
        Dim rapiThread As New Thread(AddressOf startRapi)

        rapiThread.Start()

        ' Prefs must run first: it creates the DataGridView1 columns that the sorts below look up
        ' by name.
        Prefs()
        Try
            DataSet1.ReadXmlSchema("input.xsd")
            DataSet1.ReadXml("sms.xml")
            Dim dt1 As DataTable = DataSet1.Tables("SMSTEXT")
            Dim dv2 As New DataView(dt1)
            ' The Sent filter is applied first only so that the top row after sorting gives
            ' lastSent; the view then switches to the inbox.
            dv2.RowFilter = "FOLDER = 'Sent'"
            DataGridView1.DataSource = dv2
            DataGridView1.Sort(DataGridView1.Columns("RECEIVED"), System.ComponentModel.ListSortDirection.Descending)
            If DataGridView1.Rows.Count > 0 Then lastSent = DataGridView1.Rows(0).Cells("RECEIVED").Value

            dv2.RowFilter = "FOLDER = 'inbox'"
            ' From here on, DataGridView1.Name records which folder or view the grid shows; other
            ' handlers compare against it.
            DataGridView1.Name = "inbox"
            DataGridView1.Sort(DataGridView1.Columns("RECEIVED"), System.ComponentModel.ListSortDirection.Descending)
            DataGridView1.Visible = True
            ' If the inbox is empty, this index throws, and the remaining lines of this block are
            ' skipped.
            lastinbox = DataGridView1.Rows(0).Cells("RECEIVED").Value
            DataGridView1.Update()

        Catch ex As Exception


        End Try
        ' Set whether or not the saved messages loaded, so resizing works from now on.
        Loaded = True
        ' Restored after the tree already holds its roots, because LoadList attaches list nodes
        ' under existing parents.
        LoadList()
    End Sub


    ''' <summary>
    ''' Tells the device to exit, then stops the listener and closes the form.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Try
            Send(handler, "<EXIT>")
            ' Send is asynchronous, so the two-second pause gives the "<EXIT>" bytes time to leave
            ' before the listener is aborted.
            Thread.Sleep(2000)
            listenerThread.Abort()
        Catch ex As Exception

        End Try
        Me.Close()
    End Sub

    Private Sub SynchroniseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SynchroniseToolStripMenuItem.Click
        synch()
    End Sub

    ''' <summary>
    ''' Sends the sync request. Example: with lastinbox "a" and lastSent "b" the text is
    ''' "&lt;SYNCH&gt;,a,b,&lt;/SYNCH&gt;"; unset watermarks concatenate as empty strings, giving
    ''' "&lt;SYNCH&gt;,,,&lt;/SYNCH&gt;".
    ''' </summary>
    Private Sub synch()
        Dim s(3) As String

        s(0) = "<SYNCH>"
        s(1) = lastinbox
        s(2) = lastSent
        s(3) = "</SYNCH>"
        Send(handler, s(0) & "," & s(1) & "," & s(2) & "," & s(3))
    End Sub

    ''' <summary>
    ''' Opens the last received message (the sms field) in a popup. If the user answers Yes, it
    ''' sends the reply text as a serialized message to the sender's number.
    ''' </summary>
    Private Sub popupmsg(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.BalloonTipClicked
        Dim incoming As New popup

        incoming.Text = sms.CONTACTNAME
        incoming.txtFrom.Text = sms.ADDRESS
        incoming.txtSubject.Text = sms.BODY
        ' The popup returns Yes only when a reply is to be sent; its reply text becomes the new
        ' message body.
        If incoming.ShowDialog = Windows.Forms.DialogResult.Yes Then
            Dim reply As New SMSTEXT
            reply.BODY = incoming.reply
            reply.ADDRESS = incoming.txtFrom.Text
            reply.CONTACTNAME = incoming.Text
            Dim strWriter As New System.IO.StringWriter()
            Dim serializer As New XmlSerializer(GetType(SMSTEXT))
            serializer.Serialize(strWriter, reply)
            Send(handler, strWriter.ToString())
            reply.BODY = Nothing
            strWriter.Dispose()
            ' Requests a sync after sending, so the reply can come back as a sent item.
            synch()
        End If
        incoming.Dispose()
    End Sub

    ''' <summary>
    ''' Restores local state at start-up. It rebuilds the inbox subfolders from the saved setting
    ''' and the Contacts nodes from contacts.xml, loads ContactsDataset, and sets up the columns of
    ''' both grids, then sizes them.
    ''' </summary>
    Public Sub Prefs()

        ' An empty default means no saved folders, so setFolders is skipped.
        Dim foldersetting As String = GetSetting("PocketSMS", "Folders", "inbox", "")
        If foldersetting <> "" Then
            setFolders(foldersetting)
        End If

        Try
            serializer = New XmlSerializer(GetType(Contacts))
            ' A missing or unreadable contacts.xml lands in the empty Catch, leaving the Contacts
            ' node without children.
            Using contactStream As New System.IO.FileStream("contacts.xml", System.IO.FileMode.Open)
                cn = serializer.Deserialize(contactStream)
            End Using
            Dim n As TreeNode = TView.Nodes.Find("Contacts", False)(0)
            Dim nodeName As String
            For xx = 0 To cn.person.Length - 1
                Dim person As Contact
                person = cn.person(xx)
                nodeName = person.LastName
                If person.FirstName <> "" Then
                    nodeName = nodeName & ", " & person.FirstName
                End If
                ' Uses the same node key and text rules as ContactList, so contacts later received
                ' from the device are not added twice.
                If n.Nodes.Find(Trim(person.FirstName & " " & person.LastName), False).Length = 0 Then
                    n.Nodes.Add(Trim(person.FirstName & " " & person.LastName), nodeName)
                End If
            Next
        Catch ex As Exception

        End Try
        Try

            ' Fills the dataset behind the contact grid view; a failure leaves it empty, which
            ' ReconcileContactsAndMessages checks for.
            ContactsDataset.ReadXml("Contacts.xml")
        Catch ex As Exception

        End Try
        Label1.Visible = False
        txtMessage.Visible = False

        ' DataGridView1's message columns must exist before anything in the form refers to them by
        ' name.
        Setsmsgrid()
        ' dg gets the same six column names as DataGridView1, but only RECEIVED is bound by
        ' DataPropertyName and formatted as a date.
        dg.Columns.Add("CONTACTNAME", "CONTACTNAME")
        dg.Columns.Add("BODY", "BODY")
        dg.Columns.Add("RECEIVED", "RECEIVED")
        dg.Columns.Add("ADDRESS", "ADDRESS")
        dg.Columns.Add("FOLDER", "FOLDER")
        dg.Columns.Add("ITEMID", "ITEMID")

        With dg.Columns("RECEIVED")
            .DataPropertyName = "RECEIVED"
            .HeaderText = "Received"
            .Width = 180
            .ValueType = GetType(System.DateTime)
            .DefaultCellStyle.Format = "f"
        End With

        frmsize()
    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView1's message layout. Each column is bound by DataPropertyName to the
    ''' matching SMSTEXT column, and the inbox context menu is attached.
    ''' </summary>
    Private Sub Setsmsgrid()
        ' The grid may hold the contact layout, so the columns are cleared before the message
        ' columns are added.
        DataGridView1.Columns.Clear()
        DataGridView1.ContextMenuStrip = inboxMenu
        DataGridView1.Columns.Add("CONTACTNAME", "CONTACTNAME")
        DataGridView1.Columns.Add("BODY", "BODY")
        DataGridView1.Columns.Add("RECEIVED", "RECEIVED")
        DataGridView1.Columns.Add("ADDRESS", "ADDRESS")
        DataGridView1.Columns.Add("FOLDER", "FOLDER")
        DataGridView1.Columns.Add("ITEMID", "ITEMID")

        With DataGridView1.Columns("RECEIVED")
            .DataPropertyName = "RECEIVED"
            .HeaderText = "Received"
            .Width = 180
            .ValueType = GetType(System.DateTime)
            ' The "f" format shows the full date with a short time.
            .DefaultCellStyle.Format = "f"
        End With
        With DataGridView1.Columns("ADDRESS")
            .DataPropertyName = "ADDRESS"
            .HeaderText = "Number"
            .Width = 100
        End With
        With DataGridView1.Columns("CONTACTNAME")
            .DataPropertyName = "CONTACTNAME"
            .HeaderText = "Contact"
            .Width = 150
        End With
        With DataGridView1.Columns("BODY")
            .DataPropertyName = "BODY"
            .HeaderText = "Message"
            .Width = 500
            .DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
        End With
        With DataGridView1.Columns("FOLDER")
            .DataPropertyName = "FOLDER"
            .HeaderText = "Folder"
            .Width = 100
            .Visible = True
            .DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        End With
        With DataGridView1.Columns("ITEMID")
            .DataPropertyName = "ITEMID"
            .HeaderText = "ID"
            .Width = 10
            ' ITEMID is hidden but must stay, because drag moves, deletes and the outbox all read
            ' a row's id from this cell.
            .Visible = False
            .DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        End With
    End Sub

    ''' <summary>
    ''' Switches DataGridView1 to the contact layout bound to ContactsDataset's Contact table, and
    ''' sets Name to "Contacts" so other handlers treat the grid as contacts.
    ''' </summary>
    Private Sub setGridContacts()
        DataGridView1.Name = "Contacts"
        ' No context menu is attached, so reply, delete and phone actions are not offered on
        ' contact rows.
        DataGridView1.ContextMenuStrip = Nothing
        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add("LastName", "LastName")
        DataGridView1.Columns.Add("FirstName", "FirstName")
        DataGridView1.Columns.Add("MobileTelephoneNumber", "MobileTelephoneNumber")
        DataGridView1.Columns.Add("CompanyName", "CompanyName")
        DataGridView1.Columns.Add("BusinessTelephoneNumber", "BusinessTelephoneNumber")
        DataGridView1.Columns.Add("HomeTelephoneNumber", "HomeTelephoneNumber")

        With DataGridView1.Columns("LastName")
            .DataPropertyName = "LastName"
            .HeaderText = "Last Name"
            .Width = 150
        End With
        With DataGridView1.Columns("FirstName")
            .DataPropertyName = "FirstName"
            .HeaderText = "First Name"
            .Width = 150
        End With
        With DataGridView1.Columns("MobileTelephoneNumber")
            .DataPropertyName = "MobileTelephoneNumber"
            .HeaderText = "Mobile Telephone"
            .Width = 150
            .DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
        End With
        With DataGridView1.Columns("CompanyName")
            .DataPropertyName = "CompanyName"
            .HeaderText = "Company Name"
            .Width = 150
            .Visible = True
            .DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        End With
        With DataGridView1.Columns("BusinessTelephoneNumber")
            .DataPropertyName = "BusinessTelephoneNumber"
            .HeaderText = "Work Telephone"
            .Width = 150
            .Visible = True
            .DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        End With
        With DataGridView1.Columns("HomeTelephoneNumber")
            .DataPropertyName = "HomeTelephoneNumber"
            .HeaderText = "Home Telephone"
            .Width = 150
            .Visible = True
            .DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        End With
        DataGridView1.DataSource = ContactsDataset.Tables("Contact")
    End Sub

    Private Sub frmResized(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MaximizedBoundsChanged
        frmsize()
    End Sub

    ''' <summary>
    ''' Fits the grid to the space right of the tree and above GroupBox1. Example: form width 1000
    ''' and TView.Right 200 give 760; the widths become 92, 77, 153 and 419 after Integer
    ''' conversion.
    ''' </summary>
    Private Sub frmsize()
        'Maximised
        Dim tr As Integer
        tr = TView.Right

        Dim ng As Integer = Me.Width - tr - 40

        DataGridView1.Width = ng
        DataGridView1.Height = GroupBox1.Top - 10 - DataGridView1.Top
        TView.Height = DataGridView1.Height

        ' The four percentages add up to 97%, leaving room for the other columns and the scroll
        ' bar.
        DataGridView1.Columns("RECEIVED").Width = ng * 0.12 + 1
        DataGridView1.Columns("ADDRESS").Width = ng * 0.1 + 1
        DataGridView1.Columns("CONTACTNAME").Width = ng * 0.2 + 1
        DataGridView1.Columns("BODY").Width = ng * 0.55 + 1

    End Sub

    Private Sub ReplyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplyToolStripMenuItem.Click
        reply(DataGridView1)
    End Sub

    Private Sub frmResizend(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        frmsize()
    End Sub

    ''' <summary>
    ''' Replies to the row of the first selected cell in the given grid. It requires a live
    ''' connection, prefills the popup with that row's number, text and contact, and sends the reply
    ''' as a serialized message.
    ''' </summary>
    Private Sub reply(ByVal dg As DataGridView)
        If dg.SelectedCells.Count <= 0 Then Exit Sub
        If handler Is Nothing OrElse handler.Connected = False Then
            MessageBox.Show("Please Connect the Mobile Phone", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Dim x As Long

        ' Only the first selected cell's row is used, even when several rows are selected.
        x = dg.SelectedCells(0).RowIndex
        Dim pn As String
        pn = dg.Rows(x).Cells("ADDRESS").Value

        Dim incoming As New popup
        incoming.txtFrom.Text = pn
        ' showreply is set before ShowDialog, so the popup opens with the reply field available.
        incoming.showreply = True
        incoming.txtSubject.Text = dg.Rows(x).Cells("BODY").Value
        incoming.Text = dg.Rows(x).Cells("CONTACTNAME").Value
        If incoming.ShowDialog = Windows.Forms.DialogResult.Yes Then
            Dim replySms As New SMSTEXT
            replySms.BODY = incoming.reply
            replySms.ADDRESS = incoming.txtFrom.Text
            replySms.CONTACTNAME = incoming.Text
            Dim strWriter As New System.IO.StringWriter()
            Dim serializer As New XmlSerializer(GetType(SMSTEXT))
            serializer.Serialize(strWriter, replySms)
            Send(handler, strWriter.ToString())
            replySms.BODY = Nothing
            strWriter.Dispose()
            synch()
        End If
        incoming.Dispose()

    End Sub

    Private Sub ReplyToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        reply(DataGridView1)
    End Sub

    ''' <summary>
    ''' Stops the listener and closes the device socket, then saves the distribution lists; socket
    ''' errors are ignored so saving still runs.
    ''' </summary>
    Private Sub frm_closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            listenerThread.Abort()
            handler.Close()
        Catch ex As Exception

        End Try
        Me.SaveList()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Shows whatever the double-clicked tree node stands for. Root folders filter messages by
    ''' FOLDER, "Contacts" switches to the contact layout, inbox subfolders filter by folder, and
    ''' contact or distribution-member nodes filter by contact name and show the contact's details.
    ''' </summary>
    Private Sub tview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TView.DoubleClick
        Dim dvx1 As DataView
        Dim dt As DataTable
        Label1.Visible = False
        txtMessage.Visible = False
        dt = DataSet1.Tables("SMSTEXT")
        dvx1 = New DataView(dt)
        If Not TView.SelectedNode Is Nothing Then
            Dim n As TreeNode = TView.SelectedNode

            ' FullPath joins node texts with the tree's path separator, so a root node's path is
            ' its text alone, such as "inbox", and a child's path looks like
            ' "Distribution\Friends".
            Dim Path As String = n.FullPath

            If Path = "inbox" Then
                ' The message columns are restored before filtering, because the contact layout
                ' lacks FOLDER and RECEIVED.
                If DataGridView1.Name = "Contacts" Then
                    Setsmsgrid()
                End If
                DataGridView1.Name = "inbox"
                dvx1.RowFilter = "FOLDER = 'inbox'"
                DataGridView1.DataSource = dvx1
            ElseIf Path = "Sent" Then
                If DataGridView1.Name = "Contacts" Then
                    Setsmsgrid()
                End If
                DataGridView1.Name = "Sent"
                dvx1.RowFilter = "FOLDER = 'Sent'"
                ' The RECEIVED column stays bound to the same data, but its header reads
                ' differently per folder.
                DataGridView1.Columns("RECEIVED").HeaderText = "Sent"
                DataGridView1.DataSource = dvx1
            ElseIf Path = "Outbox" Then
                If DataGridView1.Name = "Contacts" Then
                    Setsmsgrid()
                End If
                DataGridView1.Name = "Outbox"
                dvx1.RowFilter = "FOLDER = 'Outbox'"
                DataGridView1.Columns("RECEIVED").HeaderText = "Send Time"
                DataGridView1.DataSource = dvx1
            ElseIf Path = "Contacts" Then
                ' Rebuilding is skipped when the grid already shows contacts.
                If Not DataGridView1.Name = "Contacts" Then
                    setGridContacts()
                End If
            Else


                If DataGridView1.Name = "Contacts" Then
                    Setsmsgrid()
                End If

                Dim pp As String
                If n.Parent Is Nothing Then
                    pp = ""
                Else
                    pp = n.Parent.Name

                End If

                Dim nn As String = n.Name
                ' Only members of distribution lists carry a phone number in Tag, so a list node
                ' (with an empty Tag) does nothing here.
                If n.FullPath.StartsWith("Distribution\") Then


                    If n.Tag <> "" Then
                        findContact(n.Name)
                        DataGridView1.Columns("RECEIVED").HeaderText = "Recvd/Sent"
                        ' LikeText escapes the name. Example: "O'Brien" gives "CONTACTNAME Like
                        ' '*O''Brien*'", which matches any message whose contact name contains it.
                        dvx1.RowFilter = "CONTACTNAME Like  " & "'*" & LikeText(n.Name) & "*'"
                        DataGridView1.DataSource = dvx1
                        DataGridView1.Name = n.Name
                    End If
                Else
                    ' A child of the inbox is a device folder, so its key is used as the FOLDER
                    ' value.
                    If pp = "inbox" Then
                        DataGridView1.Columns("RECEIVED").HeaderText = "Received"
                        dvx1.RowFilter = "FOLDER = " & FilterText(nn)
                        DataGridView1.DataSource = dvx1
                        DataGridView1.Name = nn
                    End If

                    If pp = "Contacts" Then
                        DataGridView1.Columns("RECEIVED").HeaderText = "Recvd/Sent"
                        ' Contact nodes filter on their display text, "Last, First", which is the
                        ' form ReconcileContacts writes into CONTACTNAME.
                        dvx1.RowFilter = "CONTACTNAME LIKE " & "'*" & LikeText(n.Text) & "*'"
                        DataGridView1.DataSource = dvx1
                        DataGridView1.Name = nn
                        findContact(nn)
                    End If
                End If

            End If

        End If

        ' The contact layout has no RECEIVED column, so only message views are sorted newest
        ' first.
        If DataGridView1.Name = "Contacts" Then

        Else
            DataGridView1.Sort(DataGridView1.Columns("RECEIVED"), System.ComponentModel.ListSortDirection.Descending)
        End If
        DataGridView1.Update()

    End Sub

    ''' <summary>
    ''' Fills the detail labels for a person whose "First Last" equals who. Numbers go into slots 1
    ''' to 4 in the order mobile, office, home, company, and a call button is shown for each phone
    ''' slot; any error is swallowed.
    ''' </summary>
    Public Sub findContact(ByVal who As String)
        Try
            Dim person As Contact = Nothing
            For xx = 0 To cn.person.Length - 1
                person = cn.person(xx)
                ' The comparison is exact and untrimmed. A person without a first name is only
                ' found if who begins with a space; if nothing matches, person ends as Nothing.
                If person.FirstName & " " & person.LastName = who Then
                    Exit For
                Else
                    person = Nothing
                End If
            Next
            cb1.Visible = False
            cb2.Visible = False
            cb3.Visible = False
            Dim i As Integer = 0
            txtSend.Text = ""
            ' The name in who is shown even when no contact matches.
            LA(0).Text = who
            LA(0).Visible = True
            LB(0).Visible = True
            For j = 1 To 4
                LA(j).Visible = False
                LB(j).Visible = False
            Next
            ' Slots fill in order and skip empty fields. Example: a person with only an office
            ' number and a company gets the office number in LA(1) with button cb1, and the
            ' company in LA(2) with no button.
            If person IsNot Nothing Then
                If person.MobileTelephoneNumber <> "" Then
                    i += 1
                    LA(i).Text = person.MobileTelephoneNumber
                    LB(i).Text = "Mobile"
                    LA(i).Visible = True
                    LB(i).Visible = True
                    ' The mobile number is also put into txtSend so Button2 can send to it
                    ' directly.
                    txtSend.Text = person.MobileTelephoneNumber
                    bt(i - 1).Visible = True
                End If
                If person.BusinessTelephoneNumber <> "" Then
                    i += 1
                    LA(i).Text = person.BusinessTelephoneNumber
                    LB(i).Text = "Office"
                    LA(i).Visible = True
                    LB(i).Visible = True
                    bt(i - 1).Visible = True
                End If
                If person.HomeTelephoneNumber <> "" Then
                    i += 1
                    LA(i).Text = person.HomeTelephoneNumber
                    LB(i).Text = "Home"
                    LA(i).Visible = True
                    LB(i).Visible = True
                    bt(i - 1).Visible = True
                End If
                ' There are at most three phone slots before the company, so the three buttons
                ' cover every possible number slot.
                If person.CompanyName <> "" Then
                    i += 1
                    LA(i).Text = person.CompanyName
                    LB(i).Text = "Company"
                    LA(i).Visible = True
                    LB(i).Visible = True
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' SizeChanged can fire while the form is still loading, before the grid columns exist, so
    ''' resizing waits for Loaded.
    ''' </summary>
    Private Sub frmsizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If Loaded Then
            frmsize()
        End If
    End Sub

    ''' <summary>
    ''' Handles a drop of grid rows on the tree. On a distribution list it adds members; on a folder
    ''' it moves the selected messages there locally, sends a MOVE list to the device, and refreshes
    ''' the current view.
    ''' </summary>
    Private Sub Dropped(ByVal sender As Object, ByVal e As DragEventArgs) Handles TView.DragDrop
        Dim dropPoint As New Point(e.X, e.Y)
        ' Drag events give screen coordinates, which must be converted before GetNodeAt can
        ' hit-test.
        Dim loc As Point = TView.PointToClient(dropPoint)
        Dim node As TreeNode = TView.GetNodeAt(loc)
        If node Is Nothing Then Exit Sub

        node.BackColor = TView.BackColor
        CurrentNode = Nothing
        Dim folder As String = node.Text
        ' Any node under "Distribution" is treated as a list target, not as a folder.
        If node.FullPath.StartsWith("Distribution") Then
            NewDistribution(node)
        Else
            Dim a As Long
            Dim b As Boolean
            Dim x As Long
            Dim moves As New MOVE

            Selectedcells = DataGridView1.SelectedCells
            ' Moves into "Sent", or of any selected row already in "Sent", are refused before
            ' anything changes.
            If folder = "Sent" Or Selectedcells.Cast(Of DataGridViewCell).Any(Function(c) c.OwningRow.Cells("Folder").Value = "Sent") Then
                MessageBox.Show("Sorry Transfer to and from the Sent Folder is Not Supported", "Transfer Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim item As String
            Dim row As Long
            ' Several selected cells may belong to the same row, so each ITEMID is added to the
            ' MOVE list only once.
            For x = 0 To Selectedcells.Count - 1
                row = Selectedcells(x).RowIndex
                item = DataGridView1.Rows.Item(row).Cells("ITEMID").Value
                If moves.SMS Is Nothing Then
                    ReDim moves.SMS(0)
                    Dim smsAction As New SMSACTION
                    ' The first entry takes the current folder from the grid's Name; later entries
                    ' read it from the row's Folder cell.
                    smsAction.CURRENT_FOLDER = DataGridView1.Name
                    smsAction.NEW_FOLDER = folder
                    smsAction.ITEMID = item
                    moves.SMS(0) = smsAction
                Else
                    b = False
                    For a = 0 To moves.SMS.Length - 1
                        If moves.SMS(a).ITEMID = item Then
                            b = True
                            Exit For
                        End If
                    Next

                    If Not b Then
                        ' ReDim Preserve grows the array by one slot, which the next lines fill.
                        ReDim Preserve moves.SMS(moves.SMS.Length)
                        Dim smsAction As New SMSACTION

                        smsAction.CURRENT_FOLDER = DataGridView1.Rows.Item(row).Cells("Folder").Value
                        smsAction.ITEMID = item
                        smsAction.NEW_FOLDER = folder
                        moves.SMS(moves.SMS.Length - 1) = smsAction
                    End If
                End If




                ' The Folder cell is changed in the bound row, so DataSet1 reflects the move
                ' before the device confirms it.
                DataGridView1.Rows.Item(row).Cells("Folder").Value = folder
            Next
            ' Commits the pending grid edits into the underlying DataRows before the view is
            ' rebuilt and saved.
            BindingContext(DataGridView1.DataSource).EndCurrentEdit()
            ' Rebuilds the view for the folder being shown, so moved rows drop out of it.
            Select Case UCase(DataGridView1.Name)
                Case "INBOX"
                    DataGridView1.DataSource = DataSet1.Tables("SMSTEXT")
                    DataGridView1.Update()
                    ' In the inbox case the whole dataset is also written to inbox.xml.
                    DataSet1.WriteXml("inbox.xml")
                    Dim filter As String = "FOLDER = 'inbox'"
                    Dim dt1 As DataTable = DataSet1.Tables("SMSTEXT")
                    Dim dv2 As New DataView(dt1)
                    dv2.RowFilter = filter
                    DataGridView1.DataSource = dv2
                Case "SENT"
                Case Else
                    Dim filter As String = "FOLDER = " & FilterText(DataGridView1.Name)
                    Dim dt1 As DataTable = DataSet1.Tables("SMSTEXT")
                    Dim dv2 As New DataView(dt1)
                    dv2.RowFilter = filter
                    DataGridView1.DataSource = dv2
            End Select
            DataGridView1.Update()
            Dim strWriter As New System.IO.StringWriter()
            Dim serializer As New XmlSerializer(GetType(MOVE))
            Try
                serializer.Serialize(strWriter, moves)
                ' The MOVE list is sent after the local change; a serialization or send failure is
                ' ignored and the local move stays.
                Send(handler, strWriter.ToString())
            Catch ex As Exception
            End Try
            ' Saved after the local folder change, so the move persists across restarts.
            DataSet1.WriteXml("sms.xml")
            DataGridView1.Sort(DataGridView1.Columns("RECEIVED"), System.ComponentModel.ListSortDirection.Descending)
            DataGridView1.Update()

        End If
    End Sub

    ''' <summary>
    ''' Builds a DELETE list of the selected messages' ids and, after confirmation, sends it to the
    ''' device. Local rows are only removed when a "&lt;DELETE" message arrives and deleteItems
    ''' applies it.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Dim item As String
        Dim deletes As New DELETE
        Dim a As Long

        Selectedcells = DataGridView1.SelectedCells
        If Selectedcells.Count <= 0 Then Exit Sub
        Dim x As Long
        Dim b As Boolean
        Dim row As Long
        For x = 0 To Selectedcells.Count - 1

            row = Selectedcells(x).RowIndex
            item = DataGridView1.Rows.Item(row).Cells("ITEMID").Value
            If deletes.SMS Is Nothing Then
                ReDim deletes.SMS(0)
                Dim smsAction As New SMSACTION
                smsAction.CURRENT_FOLDER = DataGridView1.Name
                smsAction.ITEMID = item
                deletes.SMS(0) = smsAction
            Else
                b = False
                For a = 0 To deletes.SMS.Length - 1
                    If deletes.SMS(a).ITEMID = item Then
                        b = True
                        Exit For
                    End If
                Next

                If Not b Then
                    ReDim Preserve deletes.SMS(deletes.SMS.Length)
                    Dim smsAction As New SMSACTION

                    smsAction.CURRENT_FOLDER = DataGridView1.Rows.Item(row).Cells("Folder").Value
                    smsAction.ITEMID = item
                    deletes.SMS(deletes.SMS.Length - 1) = smsAction
                End If
            End If
        Next

        ' The count shown is the number of distinct messages, not selected cells; any answer other
        ' than Yes sends nothing.
        If MessageBox.Show("Are you sure you want to delete these " & deletes.SMS.Length.ToString & " Items?", "Delete Items", MessageBoxButtons.YesNoCancel) = Windows.Forms.DialogResult.Yes Then
            Dim strWriter As New System.IO.StringWriter()
            Dim serializer As New XmlSerializer(GetType(DELETE))
            serializer.Serialize(strWriter, deletes)
            Send(handler, strWriter.ToString())
        End If


    End Sub

    ''' <summary>
    ''' On a left press over a row, it records the row for NewDistribution and shows the message
    ''' text and time (or hides them for contacts). It then fills the contact details and starts
    ''' dragging the row.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        If e.Button = MouseButtons.Left Then
            Dim hti As DataGridView.HitTestInfo
            Dim row As DataGridViewRow
            Dim row1 As DataGridViewRow

            hti = DataGridView1.HitTest(e.X, e.Y)
            Dim contactText As String = ""
            If hti.RowIndex >= 0 Then
                ' Saved here so that a drop onto a distribution list adds exactly the row that was
                ' pressed.
                Rowindex = hti.RowIndex
                row = DataGridView1.Rows.Item(hti.RowIndex)
                If DataGridView1.Name = "Contacts" Then
                    Label1.Visible = False
                    txtMessage.Visible = False

                    ' A contact row's name is rebuilt as "First Last", the same form findContact
                    ' compares against.
                    contactText = Trim(DataGridView1.Rows.Item(Rowindex).Cells("FirstName").Value + " " + DataGridView1.Rows.Item(Rowindex).Cells("LastName").Value)
                Else
                    contactText = DataGridView1.Rows.Item(Rowindex).Cells("CONTACTNAME").Value
                    txtMessage.Text = row.Cells("Body").Value
                    Selectedcells = DataGridView1.SelectedCells
                    If row.Cells("Folder").Value = "Sent" Then
                        Label1.Text = "Sent at " & row.Cells("RECEIVED").Value
                    Else
                        Label1.Text = "Received at " & row.Cells("RECEIVED").Value
                    End If
                    Label1.Visible = True
                    txtMessage.Visible = True
                    Label1.Update()
                    txtMessage.Update()
                End If
                ' Runs for both layouts, so the detail labels always follow the row pressed.
                findContact(contactText)

            End If
            If hti.RowIndex > -1 Then
                row1 = DataGridView1.Rows.Item(hti.RowIndex)

                ' DoDragDrop does not return until the drag ends, so Dropped runs while Rowindex
                ' still holds this row.
                If Not row1 Is Nothing Then DataGridView1.DoDragDrop(row1, DragDropEffects.Copy)
            End If

        End If
    End Sub

    Private Sub Tview_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TView.DragEnter
        ' The drop is only delivered if the effect matches what DoDragDrop offered, which is Copy.
        e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' The message menu is enabled only while the device socket is connected; a Nothing handler
    ''' throws and ends up disabling it too.
    ''' </summary>
    Private Sub GridMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles inboxMenu.Opening
        Try
            If handler.Connected Then
                inboxMenu.Enabled = True
            Else : inboxMenu.Enabled = False
            End If
        Catch ex As Exception
            inboxMenu.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Highlights the node under the cursor and restores the colour of the previously highlighted
    ''' node.
    ''' </summary>
    Private Sub tView_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles TView.DragOver
        Dim dragPoint As New Point(e.X, e.Y)
        Dim loc As Point = TView.PointToClient(dragPoint)
        Dim node As TreeNode = TView.GetNodeAt(loc)


        If Not CurrentNode Is Nothing Then CurrentNode.BackColor = TView.BackColor
        CurrentNode = node
        If Not CurrentNode Is Nothing Then CurrentNode.BackColor = Color.Azure

    End Sub

    Private Sub tview_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TView.DragLeave
        If Not CurrentNode Is Nothing Then
            CurrentNode.BackColor = TView.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Shades rows whose Folder is "Sent"; the contact layout has no Folder column, so it is
    ''' skipped.
    ''' </summary>
    Private Sub cellformatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        If Not DataGridView1.Name = "Contacts" Then
            Dim row As DataGridViewRow
            row = DataGridView1.Rows(e.RowIndex)
            If row.Cells("Folder").Value = "Sent" Then
                e.CellStyle.BackColor = Color.AliceBlue

            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends txtBody as a new message to the number in txtSend, provided the device is connected
    ''' and a number is present. It then clears the body and requests a sync.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim sms As New SMSTEXT

        If handler Is Nothing OrElse handler.Connected = False Then
            MessageBox.Show("Please Connect the Mobile Phone", "No Connection", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If


        If txtSend.Text <> "" Then
            Dim strWriter As New System.IO.StringWriter()

            sms.BODY = txtBody.Text
            sms.ADDRESS = txtSend.Text
            ' No contact name is sent for a typed message.
            sms.CONTACTNAME = ""
            Dim serializer As New XmlSerializer(GetType(SMSTEXT))
            serializer.Serialize(strWriter, sms)

            Send(handler, strWriter.ToString())
            sms.BODY = Nothing

            strWriter.Dispose()
            txtBody.Text = ""
            synch()
        End If


    End Sub

    Private Sub NotifyIcon1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.Click
        NotifyIcon1.ShowBalloonTip(20000)
    End Sub

    Private Sub NotifyIcon1_BalloonTipClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.BalloonTipClosed
        NotifyIcon1.Visible = False
    End Sub

    ''' <summary>
    ''' Each call button dials the number in the matching label slot: cb1 uses LA(1), cb2 uses
    ''' LA(2), and cb3 uses LA(3).
    ''' </summary>
    Private Sub cb1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb1.Click
        telephone(1)
    End Sub

    Private Sub cb2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb2.Click
        telephone(2)
    End Sub

    Private Sub cb3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb3.Click
        telephone(3)
    End Sub

    Private Sub telephone(ByVal number As Integer)
        ' Example: number 555 gives "<PHONE>,555,</PHONE>".
        Dim phoneMessage As String = "<PHONE>," & LA(number).Text & ",</PHONE>"

        Send(handler, phoneMessage)
    End Sub

#End Region
    ''' <summary>
    ''' Under the inbox it asks the device to create a folder. The node appears only when a
    ''' "&lt;FOLDERS" message comes back and setFolders adds it. Under Distribution it adds a local
    ''' list node and starts editing its name.
    ''' </summary>
    Private Sub NewFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFolderToolStripMenuItem.Click
        Dim foldername As String

        Dim rootFolder As String = ""
        If TView.SelectedNode.FullPath.StartsWith("inbox") Then
            rootFolder = "inbox"
        End If
        If TView.SelectedNode.FullPath.StartsWith("Distribution") Then
            rootFolder = "Distribution"
        End If
        If rootFolder = "" Then Exit Sub


        If rootFolder = "inbox" Then
            Try
                If handler.Connected Then
                    foldername = InputBox("New Folder Name", rootFolder & " Folder Name")
                    ' Sent only while connected; a Nothing handler throws into the empty Catch and
                    ' nothing is sent.
                    Send(handler, "<NEWFOLDER>" & "," & Trim(foldername) & "," & "</NEWFOLDER>")
                End If
            Catch ex As Exception
            End Try
        ElseIf rootFolder = "Distribution" Then
            Dim n As TreeNode = TView.SelectedNode.Nodes.Add("New Distribution List")
            TView.SelectedNode = n
            n.BeginEdit()
            ' The key starts equal to the default text; TView_AfterLabelEdit later sets both to
            ' the typed name.
            n.Name = n.Text

        End If

    End Sub

    Private Sub ContextMenuTView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenuTView.Click

    End Sub

    Private Sub MakePDAVisibleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakePDAVisibleToolStripMenuItem.Click
        ' Command strings share the shape "<TAG>,value,</TAG>"; this one and the contacts request
        ' carry an empty value.
        Send(handler, "<VISIBLE>,,</VISIBLE>")
    End Sub

    Private Sub SynchroniseContactsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SynchroniseContactsToolStripMenuItem.Click
        Send(handler, "<CONTACTS>,,</CONTACTS>")
    End Sub

    ''' <summary>
    ''' Only nodes below "Distribution" may be renamed; folder, contact and root nodes keep their
    ''' names.
    ''' </summary>
    Private Sub TView_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TView.BeforeLabelEdit
        If Not e.Node.FullPath.StartsWith("Distribution\") Then
            e.CancelEdit = True
        End If
    End Sub

    ''' <summary>
    ''' Rewrites Distribution.txt from the tree below the Distribution node, one line per node.
    ''' </summary>
    Private Sub SaveList()
        If My.Computer.FileSystem.FileExists("Distribution.txt") Then
            My.Computer.FileSystem.DeleteFile("Distribution.txt")
        End If

        Dim fs As System.IO.TextWriter
        fs = My.Computer.FileSystem.OpenTextFileWriter("Distribution.txt", False)
        Dim n As TreeNode = TView.Nodes.Find("Distribution", False)(0)
        ProcessNode(n, fs)
        fs.Close()
    End Sub

    ''' <summary>
    ''' Writes each child as "name#tag#parentPath#parentName", depth first, with parents before
    ''' their children. Example: list Friends holding Ann (555) gives
    ''' "Friends##Distribution#Distribution" and then "Ann#555#Distribution\Friends#Friends".
    ''' </summary>
    Public Sub ProcessNode(ByVal node As TreeNode, ByVal fs As System.IO.TextWriter)

        For Each n As TreeNode In node.Nodes
            fs.WriteLine(n.Name & "#" & n.Tag & "#" & node.FullPath & "#" & node.Name)
            If n.Nodes.Count > 0 Then
                ProcessNode(n, fs)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the distribution nodes from Distribution.txt. A missing file, an empty file or a
    ''' bad line leaves the tree as it was, because every failure lands in the outer Catch.
    ''' </summary>
    Private Sub LoadList()
        Dim parentPaths(), numbers(), names(), fields(), parentNames() As String, i As Long

        Try
            Dim fs As System.IO.TextReader
            fs = My.Computer.FileSystem.OpenTextFileReader("Distribution.txt")
            Dim x As Long = 0
            i = 0
            Dim ended As Boolean = False
            Do Until ended
                Try
                    ' At end of file ReadLine returns Nothing and Split throws, which is how the
                    ' loop ends and the file gets closed.
                    fields = fs.ReadLine.Split("#")
                    ' The four arrays grow together, so index x always refers to the same saved
                    ' line.
                    ReDim Preserve names(x), numbers(x), parentPaths(x), parentNames(x)
                    names(x) = fields(0)
                    numbers(x) = fields(1)
                    parentPaths(x) = fields(2)
                    parentNames(x) = fields(3)
                    x += 1
                Catch ex As Exception
                    ended = True
                    fs.Close()
                End Try
            Loop
            Dim n As TreeNode
            Dim parents As TreeNode()

            ' Lines are replayed in file order, so a list node is created before its members look
            ' for it as a parent.
            For x = 0 To parentPaths.Length - 1
                If parentPaths(x) <> "" Then
                    ' Names can repeat in different places, so every node with that key is found
                    ' and the one whose FullPath matches is used.
                    parents = TView.Nodes.Find(parentNames(x), True)
                    For i = 0 To parents.Length - 1
                        If parents(i).FullPath = parentPaths(x) Then
                            n = parents(i).Nodes.Add(names(x))
                            n.Name = names(x)
                            n.Tag = numbers(x)
                            Exit For
                        End If

                    Next

                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds contacts to a distribution list node. After a drag it adds the single row that was
    ''' pressed; otherwise it adds every selected row. Each member's Tag holds its number, and a
    ''' name already in the list, or equal to the list's own name, is skipped.
    ''' </summary>
    Public Sub NewDistribution(ByVal node As TreeNode)
        Dim Item As DataGridViewRow
        Selectedcells = DataGridView1.SelectedCells
        ' Rowindex is still set during a drag started in DataGridView1_MouseDown.
        If Rowindex >= 0 Then
            Dim contactText As String
            Dim mobileNumber As String
            If DataGridView1.Name = "Contacts" Then
                ' In the contact layout the name is "First Last" and the number is the mobile; in
                ' message views they come from CONTACTNAME and ADDRESS.
                contactText = Trim(DataGridView1.Rows.Item(Rowindex).Cells("FirstName").Value + " " + DataGridView1.Rows.Item(Rowindex).Cells("LastName").Value)
                mobileNumber = DataGridView1.Rows.Item(Rowindex).Cells("MobileTelephoneNumber").Value
            Else
                contactText = DataGridView1.Rows.Item(Rowindex).Cells("CONTACTNAME").Value
                mobileNumber = DataGridView1.Rows.Item(Rowindex).Cells("ADDRESS").Value
            End If
            Dim n1 As TreeNode()
            ' The search is recursive, so a contact already in a nested sub-list is not added
            ' again.
            n1 = node.Nodes.Find(contactText, True)
            If n1.Length = 0 And node.Name <> contactText Then
                Dim n2 As TreeNode
                n2 = node.Nodes.Add(contactText)
                n2.Name = contactText
                n2.Tag = mobileNumber
            End If
            ' Reset so a later drop without a fresh press uses the selection branch.
            Rowindex = -1
        Else

            Dim x As Long
            For x = 0 To Selectedcells.Count - 1
                Item = Selectedcells(x).OwningRow
                Dim contactText As String
                Dim mobileNumber As String

                If DataGridView1.Name = "Contacts" Then
                    contactText = Trim(Item.Cells("FirstName").Value + " " + Item.Cells("LastName").Value)
                    mobileNumber = Item.Cells("MobileTelephoneNumber").Value
                Else
                    contactText = Item.Cells("CONTACTNAME").Value
                    mobileNumber = Item.Cells("ADDRESS").Value
                End If
                Dim n1 As TreeNode()
                n1 = node.Nodes.Find(contactText, True)
                If n1.Length = 0 And node.Name <> contactText Then
                    Dim n2 As TreeNode
                    n2 = node.Nodes.Add(contactText)
                    n2.Name = contactText
                    n2.Tag = mobileNumber
                End If


            Next
        End If
    End Sub

    Private Sub DataGridView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp

        If e.Button = MouseButtons.Left Then
            ' Clears the pressed row so that later drops use the selected cells instead.
            Rowindex = -1

        End If
    End Sub

    Private Sub TView_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TView.AfterLabelEdit
        TView.Update()
        Dim newLabel As String
        newLabel = e.Label
        ' Name is kept equal to the label, so Find by key, tview_DoubleClick and SaveList use the
        ' new name.
        e.Node.Name = newLabel
        e.Node.Text = newLabel

    End Sub

    Private Sub TView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TView.MouseDown
        If e.Button = MouseButtons.Right Then
            ' The menu depends on the node that is currently selected: lists get
            ' ContextMenuStrip1, inbox folders get ContextMenuTView, and anything else gets the
            ' form's own menu.
            TView.ContextMenuStrip = ContextMenuStrip
            If TView.SelectedNode.FullPath.StartsWith("Distribution") Then TView.ContextMenuStrip = ContextMenuStrip1 Else If TView.SelectedNode.FullPath.StartsWith("inbox") Then TView.ContextMenuStrip = ContextMenuTView
        End If

    End Sub

    Private Sub AddListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddListToolStripMenuItem.Click
        ' Adds a nested list under the selected node and starts editing its name.
        Dim n As TreeNode = TView.SelectedNode.Nodes.Add("New Distribution List")
        TView.SelectedNode = n
        n.BeginEdit()
        n.Name = n.Text
    End Sub

    Private Sub DeleteListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteListToolStripMenuItem.Click
        Dim n As TreeNode = TView.SelectedNode

        ' Removes the selected node with all its children; Distribution.txt changes only when
        ' SaveList runs at close.
        n.Remove()

    End Sub

    ''' <summary>
    ''' Schedules one message to every distinct number in the selected list and its sub-lists. A
    ''' dialog collects the text and send time, and an Outbox row is added to DataSet1 for
    ''' ProcessOutbox to send when due.
    ''' </summary>
    Private Sub SendGroupSMSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendGroupSMSToolStripMenuItem.Click

        Dim node As TreeNode = TView.SelectedNode
        Dim contactNames() As String, numbers() As String
        ' Processlist fills both arrays ByRef, with names and numbers in matching order.
        Processlist(contactNames, numbers, node)

        Dim n As String = ""
        Dim GroupText As New frmGroupSMS
        ' A node with a Tag is a single member, not a list, so nothing is sent.
        If node.Tag <> "" Then
            Exit Sub

        Else

            GroupText.pDate.Value = Today
            GroupText.pTime.Value = Now
            ' Example: members Ann (555) and Bob (777) give recipients "Ann, Bob" and the ADDRESS
            ' "555, 777".
            For x = 0 To numbers.Length - 1
                GroupText.txtRecipients.Text = GroupText.txtRecipients.Text & contactNames(x)
                n = n & numbers(x)
                If Not x = numbers.Length - 1 Then
                    GroupText.txtRecipients.Text = GroupText.txtRecipients.Text & ", "
                    n = n & ", "
                End If

            Next
            GroupText.ShowDialog()
            If GroupText.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim dt As DataTable
                Dim dr As DataRow
                dt = DataSet1.Tables("SMSTEXT")
                dr = dt.Rows.Add()
                dr("CONTACTNAME") = GroupText.txtRecipients.Text
                dr("BODY") = GroupText.txtMessage.Text
                ' Date and time pickers are combined into one scheduled DateTime, which
                ' ProcessOutbox compares with the current time.
                dr("RECEIVED") = GroupText.pDate.Value.Date + GroupText.pTime.Value.TimeOfDay
                dr("ADDRESS") = n
                dr("FOLDER") = "Outbox"
                ' The id prefix marks list messages; Now gives a different id for each second.
                dr("ITEMID") = "List::" & Now
            End If
        End If
        GroupText.Dispose()

    End Sub
    ''' <summary>
    ''' Walks a list and all its sub-lists depth first. It appends each member with a non-empty Tag,
    ''' and a number already collected is skipped, so the first name seen for a number wins.
    ''' </summary>
    Private Sub Processlist(ByRef contacts() As String, ByRef numbers() As String, ByVal node As TreeNode)
        Dim found As Boolean = False
        For Each n As TreeNode In node.Nodes
            Dim nodeName As String = n.Name
            Dim number As String = n.Tag
            If number <> "" Then
                found = False
                If numbers Is Nothing Then
                    ReDim Preserve numbers(0)
                    numbers(0) = number
                    ReDim Preserve contacts(0)
                    contacts(0) = nodeName
                Else
                    For y As Long = 0 To numbers.Length - 1
                        If numbers(y) = number Then
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then
                        Dim length As Long = numbers.Length
                        ReDim Preserve numbers(length)
                        numbers(length) = number
                        ReDim Preserve contacts(length)
                        contacts(length) = nodeName
                    End If
                End If
            End If
            If n.Nodes.Count > 0 Then
                Processlist(contacts, numbers, n)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Runs while the device is connected. Every 30 seconds it takes the Outbox rows whose time has
    ''' come and sends each to the device 10 seconds apart, marking each row "Waiting Sent" so it is
    ''' not sent again.
    ''' </summary>
    Private Sub ProcessOutbox()
        Dim dt As DataTable
        dt = DataSet1.Tables("SMSTEXT")
        Dim dv2 As New DataView(dt)
        Dim serializer As XmlSerializer = New XmlSerializer(GetType(SMSTEXT))
        ' Exits when the socket drops; AcceptCallback starts a new thread for the next connection.
        Do While handler.Connected

            Dim nowText As String = Date.Now.ToString

            ' The table is bound to the grid, so it is filtered, read and changed on the form's thread.
            Me.Invoke(New MethodInvoker(Sub() dv2.RowFilter = "FOLDER = 'Outbox'" & " AND " & "RECEIVED <= " & "'" & nowText & "'"))

            If dv2.Count > 0 Then
                ' Marking a row "Waiting Sent" removes it from this filtered view, so the loop
                ' runs backwards to keep the lower indices valid. Example: three due rows are sent
                ' as indices 2, 1 and 0.
                For x = dv2.Count - 1 To 0 Step -1
                    If Not handler.Connected Then Exit Do
                    Dim sms As New SMSTEXT
                    Me.Invoke(New MethodInvoker(Sub()
                                                    Dim drv As DataRowView
                                                    drv = dv2.Item(x)
                                                    Dim dr As DataRow
                                                    dr = drv.Row
                                                    sms.BODY = dr.Item("BODY")
                                                    sms.ADDRESS = dr.Item("ADDRESS")
                                                    sms.CONTACTNAME = dr.Item("CONTACTNAME")
                                                    sms.ITEMID = dr.Item("ITEMID")
                                                    ' Rows stay in the table under "Waiting Sent" until
                                                    ' DeleteWaiting removes them.
                                                    dr.Item("FOLDER") = "Waiting Sent"
                                                End Sub))
                    Dim strWriter As New System.IO.StringWriter()
                    serializer.Serialize(strWriter, sms)

                    Send(handler, strWriter.ToString())
                    sms.BODY = Nothing

                    strWriter.Dispose()
                    ' Ten seconds between messages, then 30 seconds before the next scan.
                    Thread.Sleep(10000)
                Next
            End If
            Thread.Sleep(30000)
        Loop
    End Sub

    ''' <summary>
    ''' Handles a sent confirmation of the form "&lt;SMSSENT&gt;,id,..." by deleting the "Waiting
    ''' Sent" rows whose ITEMID equals the second field.
    ''' </summary>
    Private Sub DeleteWaiting(ByVal bmsg As String)
        Dim fields() As String = bmsg.Split(",")
        Dim dt As DataTable
        dt = DataSet1.Tables("SMSTEXT")
        Dim dv2 As New DataView(dt)
        Dim dr As DataRow
        dv2.RowFilter = "FOLDER = 'Waiting Sent'" & " AND " & "ITEMID = " & FilterText(fields(1))
        ' Deleted rows leave the view, so it is walked from the end.
        For x = dv2.Count - 1 To 0 Step -1
            Dim drv As DataRowView
            drv = dv2.Item(x)
            dr = drv.Row
            dr.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Turns a value into a quoted filter-expression literal. Example: O'Brien gives 'O''Brien',
    ''' and Nothing gives ''.
    ''' </summary>
    Private Shared Function FilterText(ByVal value As String) As String
        If value Is Nothing Then value = ""
        Return "'" & value.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Escapes text for use inside a LIKE pattern: the wildcards * and %, and the brackets, are
    ''' wrapped in [ ], and quotes are doubled. Example: "50%*" gives "50[%][*]".
    ''' </summary>
    Private Shared Function LikeText(ByVal value As String) As String
        Dim sb As New StringBuilder
        If value Is Nothing Then value = ""
        For Each c As Char In value
            If c = "*"c OrElse c = "%"c OrElse c = "["c OrElse c = "]"c Then
                sb.Append("[").Append(c).Append("]")
            ElseIf c = "'"c Then
                sb.Append("''")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    Private Sub PhoneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhoneToolStripMenuItem.Click
        ' Calls the ADDRESS of the first selected cell's row.
        If DataGridView1.SelectedCells.Count <= 0 Then Exit Sub
        Dim x As Long = DataGridView1.SelectedCells(0).RowIndex
        Dim number As String = DataGridView1.Rows(x).Cells("ADDRESS").Value
        Send(handler, "<PHONE>," & number & ",</PHONE>")
    End Sub

    Private Sub ReconcileContactsAndMessagesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReconcileContactsAndMessagesToolStripMenuItem.Click
        ' Reconciling needs the Contact table loaded; an absent or empty table stops here with a
        ' message.
        If ContactsDataset.Tables("Contact") Is Nothing OrElse ContactsDataset.Tables("Contact").Rows.Count = 0 Then
            MessageBox.Show("There are No Contacts to Reconcile", "No Contacts", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Call ReconcileContacts()

    End Sub

    ''' <summary>
    ''' Rewrites CONTACTNAME for every stored message. Each comma-separated number in ADDRESS is
    ''' matched by its last 10 characters against the ends of mobile numbers, and the matches are
    ''' joined as "Last, First; Last, First". It then saves sms.xml and refreshes the message view.
    ''' </summary>
    Private Sub ReconcileContacts()
        Dim dt As DataTable = ContactsDataset.Tables("Contact")
        Dim dr As DataRow
        Dim dv As DataView
        Dim mobile As String, messageIndex As Long, contactName As String, number As String
        Dim numbers() As String, filter As String

        Dim messages As DataTable = DataSet1.Tables("SMSTEXT")

        Dim newcontactname As String
        dv = New DataView(dt)

        For messageIndex = 0 To messages.Rows.Count - 1
            number = DataSet1.Tables("SMSTEXT").Rows(messageIndex).Item("ADDRESS")

            contactName = DataSet1.Tables("SMSTEXT").Rows(messageIndex).Item("CONTACTNAME")

            ' Group messages store several numbers separated by commas; each is looked up on its
            ' own.
            numbers = number.Split(",")
            newcontactname = ""
            For Each na As String In numbers
                ' Only the last 10 characters are compared, so numbers with and without a country
                ' prefix still match. Example: "+441234567890" becomes "1234567890".
                If na.Length > 10 Then
                    mobile = na.Substring(na.Length - 10)
                Else : mobile = na
                End If
                ' The leading * makes the pattern match any mobile number ending in those
                ' characters; the first matching contact is used.
                filter = "MobileTelephoneNumber LIKE '*" & LikeText(mobile) & "'"
                dv.RowFilter = filter
                If dv.Count > 0 Then
                    dr = dv.Item(0).Row
                    ' The name is built as "Last, First", or just one part when the other is
                    ' blank, matching the text of the Contacts tree nodes.
                    contactName = Trim(dr.Item("Lastname"))
                    If Trim(dr.Item("Firstname")) <> "" Then
                        If contactName <> "" Then
                            contactName = contactName & ", "
                        End If
                        contactName = contactName & Trim(dr.Item("Firstname"))
                    End If

                    ' Names are joined with "; " so they stay apart from the commas inside each
                    ' "Last, First".
                    If Trim(newcontactname) <> "" Then
                        newcontactname = newcontactname & "; "
                    End If
                    newcontactname = newcontactname & contactName


                End If
            Next

            ' Messages with no matching number keep their existing contact name.
            If newcontactname <> "" Then DataSet1.Tables("SMSTEXT").Rows(messageIndex).Item("CONTACTNAME") = newcontactname

        Next
        DataSet1.WriteXml("sms.xml")

        ' The message view is rebuilt for the current folder so the new names show; the contact
        ' layout is left alone.
        If Not DataGridView1.Name = "Contacts" Then
            filter = "FOLDER = " & FilterText(DataGridView1.Name)
            Dim dt1 As DataTable = DataSet1.Tables("SMSTEXT")
            Dim dv2 As New DataView(dt1)
            dv2.RowFilter = filter
            DataGridView1.DataSource = dv2
            DataGridView1.Sort(DataGridView1.Columns("RECEIVED"), System.ComponentModel.ListSortDirection.Descending)
            DataGridView1.Update()
        End If

    End Sub
End Class
