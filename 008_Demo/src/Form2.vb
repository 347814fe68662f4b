''' <summary>
''' Send options read by Form1 when it sends: unicode, multipart and flash.
''' </summary>
Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each box starts unchecked, so Unicode, Multi and Flash all read False until the user ticks a
    ''' box.
    ''' </summary>
    Friend WithEvents checkUnicode As New CheckBox With {.Text = "&Unicode", .Location = New Point(16, 16), .Width = 200}
    Friend WithEvents checkMulti As New CheckBox With {.Text = "&Multipart", .Location = New Point(16, 40), .Width = 200}
    Friend WithEvents checkFlash As New CheckBox With {.Text = "&Flash", .Location = New Point(16, 64), .Width = 200}
    ''' <summary>
    ''' DialogResult.OK on the button closes a modal ShowDialog with OK without any Click handler,
    ''' and AcceptButton below makes Enter do the same.
    ''' </summary>
    Friend WithEvents buttonOK As New Button With {.Text = "OK", .Location = New Point(144, 96), .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.Text = "Send Options"
        Me.ClientSize = New Size(232, 128)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.AcceptButton = buttonOK
        Me.Controls.AddRange(New Control() {checkUnicode, checkMulti, checkFlash, buttonOK})
    End Sub

    ''' <summary>
    ''' The properties read the live Checked state, so Form1 gets whatever the boxes show at the
    ''' moment it reads them.
    ''' </summary>
    Public ReadOnly Property Unicode() As Boolean
        Get
            Return checkUnicode.Checked
        End Get
    End Property

    Public ReadOnly Property Multi() As Boolean
        Get
            Return checkMulti.Checked
        End Get
    End Property

    Public ReadOnly Property Flash() As Boolean
        Get
            Return checkFlash.Checked
        End Get
    End Property
End Class
