<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMSManager
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("inbox")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sent")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Outbox")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Contacts")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Distribution")
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMSManager))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SynchroniseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakePDAVisibleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SynchroniseContactsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReconcileContactsAndMessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataSet1 = New System.Data.DataSet()
        Me.DataSet2 = New System.Data.DataSet()
        Me.inboxMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PhoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TView = New System.Windows.Forms.TreeView()
        Me.ContextMenuTView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cb3 = New System.Windows.Forms.Button()
        Me.cb2 = New System.Windows.Forms.Button()
        Me.cb1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtSend = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtBody = New System.Windows.Forms.TextBox()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LA5 = New System.Windows.Forms.Label()
        Me.LA4 = New System.Windows.Forms.Label()
        Me.LA3 = New System.Windows.Forms.Label()
        Me.LA2 = New System.Windows.Forms.Label()
        Me.LA1 = New System.Windows.Forms.Label()
        Me.LB2 = New System.Windows.Forms.Label()
        Me.LB5 = New System.Windows.Forms.Label()
        Me.LB4 = New System.Windows.Forms.Label()
        Me.LB3 = New System.Windows.Forms.Label()
        Me.LB1 = New System.Windows.Forms.Label()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendGroupSMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContactsDataset = New System.Data.DataSet()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.inboxMenu.SuspendLayout()
        Me.ContextMenuTView.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.ContactsDataset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(650, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(66, 22)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "start server"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(913, 24)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SynchroniseToolStripMenuItem, Me.MakePDAVisibleToolStripMenuItem, Me.SynchroniseContactsToolStripMenuItem, Me.ReconcileContactsAndMessagesToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'SynchroniseToolStripMenuItem
        '
        Me.SynchroniseToolStripMenuItem.Name = "SynchroniseToolStripMenuItem"
        Me.SynchroniseToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.SynchroniseToolStripMenuItem.Text = "Synchronise"
        '
        'MakePDAVisibleToolStripMenuItem
        '
        Me.MakePDAVisibleToolStripMenuItem.Name = "MakePDAVisibleToolStripMenuItem"
        Me.MakePDAVisibleToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.MakePDAVisibleToolStripMenuItem.Text = "Make PDA Visible"
        '
        'SynchroniseContactsToolStripMenuItem
        '
        Me.SynchroniseContactsToolStripMenuItem.Name = "SynchroniseContactsToolStripMenuItem"
        Me.SynchroniseContactsToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.SynchroniseContactsToolStripMenuItem.Text = "Synchronise Contacts"
        '
        'ReconcileContactsAndMessagesToolStripMenuItem
        '
        Me.ReconcileContactsAndMessagesToolStripMenuItem.Name = "ReconcileContactsAndMessagesToolStripMenuItem"
        Me.ReconcileContactsAndMessagesToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.ReconcileContactsAndMessagesToolStripMenuItem.Text = "Reconcile Contacts and Messages"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        '
        'DataSet2
        '
        Me.DataSet2.DataSetName = "NewDataSet"
        '
        'inboxMenu
        '
        Me.inboxMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem, Me.ReplyToolStripMenuItem, Me.PhoneToolStripMenuItem})
        Me.inboxMenu.Name = "inboxMenu"
        Me.inboxMenu.Size = New System.Drawing.Size(117, 70)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ReplyToolStripMenuItem
        '
        Me.ReplyToolStripMenuItem.Name = "ReplyToolStripMenuItem"
        Me.ReplyToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.ReplyToolStripMenuItem.Text = "Reply"
        '
        'PhoneToolStripMenuItem
        '
        Me.PhoneToolStripMenuItem.Name = "PhoneToolStripMenuItem"
        Me.PhoneToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.PhoneToolStripMenuItem.Text = "Phone"
        '
        'TView
        '
        Me.TView.AllowDrop = True
        Me.TView.ContextMenuStrip = Me.ContextMenuTView
        Me.TView.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TView.HideSelection = False
        Me.TView.HotTracking = True
        Me.TView.ItemHeight = 20
        Me.TView.LabelEdit = True
        Me.TView.LineColor = System.Drawing.Color.RoyalBlue
        Me.TView.Location = New System.Drawing.Point(6, 31)
        Me.TView.Name = "TView"
        TreeNode1.Name = "inbox"
        TreeNode1.Text = "inbox"
        TreeNode2.Name = "All"
        TreeNode2.Text = "Sent"
        TreeNode3.Name = "Outbox"
        TreeNode3.Text = "Outbox"
        TreeNode4.Name = "Contacts"
        TreeNode4.Text = "Contacts"
        TreeNode5.Name = "Distribution"
        TreeNode5.Text = "Distribution"
        Me.TView.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5})
        Me.TView.Size = New System.Drawing.Size(203, 505)
        Me.TView.TabIndex = 9
        '
        'ContextMenuTView
        '
        Me.ContextMenuTView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewFolderToolStripMenuItem})
        Me.ContextMenuTView.Name = "ContextMenuTView"
        Me.ContextMenuTView.ShowImageMargin = False
        Me.ContextMenuTView.Size = New System.Drawing.Size(115, 26)
        '
        'NewFolderToolStripMenuItem
        '
        Me.NewFolderToolStripMenuItem.Name = "NewFolderToolStripMenuItem"
        Me.NewFolderToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.NewFolderToolStripMenuItem.Text = "New Folder"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.inboxMenu
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(223, 31)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(632, 505)
        Me.DataGridView1.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.GroupBox1.Controls.Add(Me.cb3)
        Me.GroupBox1.Controls.Add(Me.cb2)
        Me.GroupBox1.Controls.Add(Me.cb1)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.txtSend)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtBody)
        Me.GroupBox1.Controls.Add(Me.txtMessage)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.LA5)
        Me.GroupBox1.Controls.Add(Me.LA4)
        Me.GroupBox1.Controls.Add(Me.LA3)
        Me.GroupBox1.Controls.Add(Me.LA2)
        Me.GroupBox1.Controls.Add(Me.LA1)
        Me.GroupBox1.Controls.Add(Me.LB2)
        Me.GroupBox1.Controls.Add(Me.LB5)
        Me.GroupBox1.Controls.Add(Me.LB4)
        Me.GroupBox1.Controls.Add(Me.LB3)
        Me.GroupBox1.Controls.Add(Me.LB1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 542)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(845, 128)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Details"
        '
        'cb3
        '
        Me.cb3.Location = New System.Drawing.Point(175, 82)
        Me.cb3.Name = "cb3"
        Me.cb3.Size = New System.Drawing.Size(32, 21)
        Me.cb3.TabIndex = 37
        Me.cb3.Text = "Call"
        Me.cb3.UseVisualStyleBackColor = True
        '
        'cb2
        '
        Me.cb2.Location = New System.Drawing.Point(175, 59)
        Me.cb2.Name = "cb2"
        Me.cb2.Size = New System.Drawing.Size(32, 21)
        Me.cb2.TabIndex = 36
        Me.cb2.Text = "Call"
        Me.cb2.UseVisualStyleBackColor = True
        '
        'cb1
        '
        Me.cb1.Location = New System.Drawing.Point(175, 36)
        Me.cb1.Name = "cb1"
        Me.cb1.Size = New System.Drawing.Size(32, 21)
        Me.cb1.TabIndex = 35
        Me.cb1.Text = "Call"
        Me.cb1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(737, 28)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 20)
        Me.Button2.TabIndex = 34
        Me.Button2.Text = "Send"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtSend
        '
        Me.txtSend.Location = New System.Drawing.Point(505, 29)
        Me.txtSend.Name = "txtSend"
        Me.txtSend.Size = New System.Drawing.Size(215, 20)
        Me.txtSend.TabIndex = 33
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(503, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 13)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Quick Message"
        '
        'txtBody
        '
        Me.txtBody.Location = New System.Drawing.Point(506, 55)
        Me.txtBody.Multiline = True
        Me.txtBody.Name = "txtBody"
        Me.txtBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBody.Size = New System.Drawing.Size(271, 67)
        Me.txtBody.TabIndex = 31
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(213, 29)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(271, 93)
        Me.txtMessage.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(210, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Label1"
        '
        'LA5
        '
        Me.LA5.AutoSize = True
        Me.LA5.Location = New System.Drawing.Point(87, 109)
        Me.LA5.Name = "LA5"
        Me.LA5.Size = New System.Drawing.Size(82, 13)
        Me.LA5.TabIndex = 28
        Me.LA5.Text = "Company Name"
        Me.LA5.Visible = False
        '
        'LA4
        '
        Me.LA4.AutoSize = True
        Me.LA4.Location = New System.Drawing.Point(87, 86)
        Me.LA4.Name = "LA4"
        Me.LA4.Size = New System.Drawing.Size(75, 13)
        Me.LA4.TabIndex = 27
        Me.LA4.Text = "Home Number"
        Me.LA4.Visible = False
        '
        'LA3
        '
        Me.LA3.AutoSize = True
        Me.LA3.Location = New System.Drawing.Point(87, 63)
        Me.LA3.Name = "LA3"
        Me.LA3.Size = New System.Drawing.Size(78, 13)
        Me.LA3.TabIndex = 26
        Me.LA3.Text = "Mobile Number"
        Me.LA3.Visible = False
        '
        'LA2
        '
        Me.LA2.AutoSize = True
        Me.LA2.Location = New System.Drawing.Point(87, 40)
        Me.LA2.Name = "LA2"
        Me.LA2.Size = New System.Drawing.Size(75, 13)
        Me.LA2.TabIndex = 25
        Me.LA2.Text = "Office Number"
        Me.LA2.Visible = False
        '
        'LA1
        '
        Me.LA1.AutoSize = True
        Me.LA1.Location = New System.Drawing.Point(87, 17)
        Me.LA1.Name = "LA1"
        Me.LA1.Size = New System.Drawing.Size(75, 13)
        Me.LA1.TabIndex = 24
        Me.LA1.Text = "Contact Name"
        Me.LA1.Visible = False
        '
        'LB2
        '
        Me.LB2.AutoSize = True
        Me.LB2.Location = New System.Drawing.Point(19, 40)
        Me.LB2.Name = "LB2"
        Me.LB2.Size = New System.Drawing.Size(35, 13)
        Me.LB2.TabIndex = 23
        Me.LB2.Text = "Office"
        Me.LB2.Visible = False
        '
        'LB5
        '
        Me.LB5.AutoSize = True
        Me.LB5.Location = New System.Drawing.Point(19, 109)
        Me.LB5.Name = "LB5"
        Me.LB5.Size = New System.Drawing.Size(51, 13)
        Me.LB5.TabIndex = 22
        Me.LB5.Text = "Company"
        Me.LB5.Visible = False
        '
        'LB4
        '
        Me.LB4.AutoSize = True
        Me.LB4.Location = New System.Drawing.Point(19, 86)
        Me.LB4.Name = "LB4"
        Me.LB4.Size = New System.Drawing.Size(35, 13)
        Me.LB4.TabIndex = 21
        Me.LB4.Text = "Home"
        Me.LB4.Visible = False
        '
        'LB3
        '
        Me.LB3.AutoSize = True
        Me.LB3.Location = New System.Drawing.Point(19, 63)
        Me.LB3.Name = "LB3"
        Me.LB3.Size = New System.Drawing.Size(38, 13)
        Me.LB3.TabIndex = 20
        Me.LB3.Text = "Mobile"
        Me.LB3.Visible = False
        '
        'LB1
        '
        Me.LB1.AutoSize = True
        Me.LB1.Location = New System.Drawing.Point(19, 17)
        Me.LB1.Name = "LB1"
        Me.LB1.Size = New System.Drawing.Size(44, 13)
        Me.LB1.TabIndex = 19
        Me.LB1.Text = "Contact"
        Me.LB1.Visible = False
        '
        'dg
        '
        Me.dg.AllowDrop = True
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dg.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dg.BackgroundColor = System.Drawing.Color.White
        Me.dg.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.ContextMenuStrip = Me.inboxMenu
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg.DefaultCellStyle = DataGridViewCellStyle3
        Me.dg.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dg.Location = New System.Drawing.Point(887, 639)
        Me.dg.Name = "dg"
        Me.dg.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dg.RowHeadersVisible = False
        Me.dg.Size = New System.Drawing.Size(14, 31)
        Me.dg.TabIndex = 15
        Me.dg.Visible = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NotifyIcon1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddListToolStripMenuItem, Me.DeleteListToolStripMenuItem, Me.SendGroupSMSToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(165, 70)
        '
        'AddListToolStripMenuItem
        '
        Me.AddListToolStripMenuItem.Name = "AddListToolStripMenuItem"
        Me.AddListToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.AddListToolStripMenuItem.Text = "Add List"
        '
        'DeleteListToolStripMenuItem
        '
        Me.DeleteListToolStripMenuItem.Name = "DeleteListToolStripMenuItem"
        Me.DeleteListToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.DeleteListToolStripMenuItem.Text = "Delete List"
        '
        'SendGroupSMSToolStripMenuItem
        '
        Me.SendGroupSMSToolStripMenuItem.Name = "SendGroupSMSToolStripMenuItem"
        Me.SendGroupSMSToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SendGroupSMSToolStripMenuItem.Text = "Send Group SMS"
        '
        'ContactsDataset
        '
        Me.ContactsDataset.DataSetName = "NewDataSet"
        '
        'SMSManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(913, 695)
        Me.Controls.Add(Me.dg)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TView)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "SMSManager"
        Me.Text = "V1.0.6 Socket Server Alpha 15th October"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.inboxMenu.ResumeLayout(False)
        Me.ContextMenuTView.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.ContactsDataset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SynchroniseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents DataSet2 As System.Data.DataSet
    Friend WithEvents inboxMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PhoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TView As System.Windows.Forms.TreeView
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ContextMenuTView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LB2 As System.Windows.Forms.Label
    Friend WithEvents LB5 As System.Windows.Forms.Label
    Friend WithEvents LB4 As System.Windows.Forms.Label
    Friend WithEvents LB3 As System.Windows.Forms.Label
    Friend WithEvents LB1 As System.Windows.Forms.Label
    Friend WithEvents LA1 As System.Windows.Forms.Label
    Friend WithEvents LA5 As System.Windows.Forms.Label
    Friend WithEvents LA4 As System.Windows.Forms.Label
    Friend WithEvents LA3 As System.Windows.Forms.Label
    Friend WithEvents LA2 As System.Windows.Forms.Label
    Friend WithEvents dg As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtSend As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBody As System.Windows.Forms.TextBox
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents cb3 As System.Windows.Forms.Button
    Friend WithEvents cb2 As System.Windows.Forms.Button
    Friend WithEvents cb1 As System.Windows.Forms.Button
    Friend WithEvents MakePDAVisibleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SynchroniseContactsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContactsDataset As System.Data.DataSet
    Friend WithEvents SendGroupSMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReconcileContactsAndMessagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
