Imports System.Web.Mail

Public Class SmtpMailSend
  Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

  Protected WithEvents Label2 As System.Web.UI.WebControls.Label
  Protected WithEvents Label4 As System.Web.UI.WebControls.Label
  Protected WithEvents Label5 As System.Web.UI.WebControls.Label
  Protected WithEvents btnSend As System.Web.UI.WebControls.Button
  Protected WithEvents btnClear As System.Web.UI.WebControls.Button
  Protected WithEvents txtFrom As System.Web.UI.WebControls.TextBox
  Protected WithEvents txtSubject As System.Web.UI.WebControls.TextBox
  Protected WithEvents txtBody As System.Web.UI.WebControls.TextBox
  Protected WithEvents txtTo As System.Web.UI.WebControls.TextBox
  Protected WithEvents Label3 As System.Web.UI.WebControls.Label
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
    'Put user code to initialize the page here
  End Sub

  Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
    txtFrom.Text = ""
    txtTo.Text = ""
    txtSubject.Text = ""
    txtBody.Text = ""
  End Sub

  Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
      SmtpMail.Send(txtFrom.Text, txtTo.Text, txtSubject.Text, txtBody.Text)
  End Sub
End Class
