' A web form for composing an email with sender, recipients, subject, body, attachment names, body
' format and priority, then sending it through SmtpMail. On the first request the two drop-down
' lists are filled from the MailPriority and MailFormat enums. The send handler casts the item
' values back to those enums. Attachment names build up in the list box through the Add and Remove
' buttons. At send time each name is looked up in the site's Attachments folder.
Imports System.Web.Mail
Imports System.Web.UI.WebControls

Public Class MailMessageDemo
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    Protected WithEvents btnClear As System.Web.UI.WebControls.Button
    Protected WithEvents btnSend As System.Web.UI.WebControls.Button
    Protected WithEvents txtBody As System.Web.UI.WebControls.TextBox
    Protected WithEvents Label5 As System.Web.UI.WebControls.Label
    Protected WithEvents txtSubject As System.Web.UI.WebControls.TextBox
    Protected WithEvents Label4 As System.Web.UI.WebControls.Label
    Protected WithEvents txtTo As System.Web.UI.WebControls.TextBox
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    Protected WithEvents txtFrom As System.Web.UI.WebControls.TextBox
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As System.Web.UI.WebControls.Label
    Protected WithEvents txtCC As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtBCC As System.Web.UI.WebControls.TextBox
    Protected WithEvents Label7 As System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As System.Web.UI.WebControls.Label
    Protected WithEvents lstAttachments As System.Web.UI.WebControls.ListBox
    Protected WithEvents btnAdd As System.Web.UI.WebControls.Button
    Protected WithEvents txtAttachment As System.Web.UI.WebControls.TextBox
    Protected WithEvents btnRemove As System.Web.UI.WebControls.Button
    Protected WithEvents Label10 As System.Web.UI.WebControls.Label
    Protected WithEvents ddlFormat As System.Web.UI.WebControls.DropDownList
    Protected WithEvents Label8 As System.Web.UI.WebControls.Label
    Protected WithEvents ddlPriority As System.Web.UI.WebControls.DropDownList
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Filling only on the first request keeps the user's choices. Refilling on every postback
        ' would reset the selection before btnSend_Click reads SelectedItem, because click
        ' handlers run after Load.
        If Not Page.IsPostBack Then
            FillListWithEnum(ddlPriority, GetType(MailPriority))
            FillListWithEnum(ddlFormat, GetType(MailFormat))
        End If
    End Sub

    Private Sub FillListWithEnum(ByVal lc As ListControl, ByVal typ As Type)
        Dim li As ListItem
        ' A type that is not an enum leaves the list as it was.
        If typ.IsEnum Then
            lc.Items.Clear()
            For Each en As Object In [Enum].GetValues(typ)
                ' Text is the member's name and Value is CStr of the member, which btnSend_Click
                ' turns back into the enum with CInt.
                li = New ListItem([Enum].GetName(typ, en), CStr(en))
                lc.Items.Add(li)
            Next
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Empty input is ignored, but the same name can be added more than once.
        If txtAttachment.Text <> String.Empty Then
            lstAttachments.Items.Add(txtAttachment.Text)
            txtAttachment.Text = String.Empty
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim i As Integer
        i = lstAttachments.SelectedIndex
        ' SelectedIndex is -1 when nothing is selected, so a click without a selection changes
        ' nothing.
        If i > -1 Then
            lstAttachments.Items.RemoveAt(i)
        End If
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim mm As MailMessage
        Dim li As ListItem

        ' A new message is built on every click, so nothing carries over from an earlier send.
        mm = New MailMessage()

        mm.From = txtFrom.Text
        mm.To = txtTo.Text
        mm.Cc = txtCC.Text
        mm.Bcc = txtBCC.Text
        mm.Subject = txtSubject.Text
        mm.Body = txtBody.Text

        ' Only the file-name part of each entry is used. For example, "C:\docs\a.txt" becomes
        ' a.txt inside the mapped Attachments folder, not the path the user typed.
        For Each li In lstAttachments.Items
            mm.Attachments.Add(New MailAttachment(System.IO.Path.Combine(Server.MapPath("Attachments"), System.IO.Path.GetFileName(li.Text))))
        Next
        ' With nothing chosen, a DropDownList's SelectedItem is its first item, so the first enum
        ' member is sent.
        mm.BodyFormat = CType(CInt(ddlFormat.SelectedItem.Value), MailFormat)
        mm.Priority = CType(CInt(ddlPriority.SelectedItem.Value), MailPriority)
        SmtpMail.Send(mm)
    End Sub
End Class
