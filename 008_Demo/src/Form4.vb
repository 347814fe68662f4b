''' <summary>
''' Asks for the SIM PIN; Form1 reads TextBox1 when the dialog is closed with OK.
''' </summary>
Public Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PasswordChar only masks the PIN on screen, and Text still returns the plain digits that
    ''' Form1 reads.
    ''' </summary>
    Friend WithEvents TextBox1 As New TextBox With {.PasswordChar = "*"c, .Location = New Point(80, 16), .Width = 136}
    Friend WithEvents buttonOK As New Button With {.Text = "OK", .Location = New Point(56, 48), .DialogResult = DialogResult.OK}
    ''' <summary>
    ''' This button closes the dialog with DialogResult.Cancel, and CancelButton below makes Esc do
    ''' the same, so a caller can tell a cancel apart from OK.
    ''' </summary>
    Friend WithEvents buttonCancel As New Button With {.Text = "Cancel", .Location = New Point(144, 48), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Text = "Enter Pincode"
        Me.ClientSize = New Size(232, 80)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.AcceptButton = buttonOK
        Me.CancelButton = buttonCancel
        Me.Controls.AddRange(New Control() {New Label With {.Text = "&Pincode:", .Location = New Point(16, 19), .Width = 60}, TextBox1, buttonOK, buttonCancel})
    End Sub
End Class
