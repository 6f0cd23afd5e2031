''' <summary>
''' Shows a message dialog that can grow to let the user type a reply. Callers set showreply before
''' showing the form to open it already expanded. btnReply first expands the form and then, labelled
''' Send, closes it with DialogResult.Yes and the typed text in reply, while OK_btn closes it with
''' DialogResult.OK.
''' </summary>
Public Class popup
    
    ''' <summary>
    ''' Read only in popup_Load, so it must be set before the form is shown.
    ''' </summary>
    Public showreply As Boolean
    ''' <summary>
    ''' Filled only when the dialog closes with DialogResult.Yes.
    ''' </summary>
    Public reply As String

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_btn.Click

        If OK_btn.Text = "Reply" Then
            Me.Height = 580
            OK_btn.Text = "Send"
            OK_btn.Text = "Cancel"
            Label3.Visible = True
            TxtReply.Visible = True
        Else
        End If
    End Sub


    Private Sub popup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If showreply = True Then
            displayReply()
            TxtReply.Focus()
        Else
            Me.Height = 350
            Label3.Visible = False
            TxtReply.Visible = False
        End If
    End Sub


    Private Sub btnReply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReply.Click

        ' The caption holds the button's state: Reply means the form is collapsed, and Send, set
        ' by displayReply, means the reply box is open.
        If btnReply.Text = "Reply" Then
            displayReply()
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            reply = TxtReply.Text
            Me.Close()
        End If
    End Sub

    Private Sub OK_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_btn.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Expands the form and retitles btnReply to Send so that its next click submits the reply.
    ''' </summary>
    Private Sub displayReply()
        Me.Height = 580
        btnReply.Text = "Send"
        OK_btn.Text = "Cancel"
        Label3.Visible = True
        TxtReply.Visible = True
        TxtReply.Focus()
    End Sub

End Class
