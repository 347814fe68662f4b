''' <summary>
''' Receive options read by Form1 when it receives: message storage and delete after receive.
''' </summary>
Public Class Form3
    Inherits System.Windows.Forms.Form

    Friend WithEvents comboStorage As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(80, 16), .Width = 136}
    Friend WithEvents checkDelete As New CheckBox With {.Text = "&Delete messages after receive", .Location = New Point(16, 48), .Width = 200}
    Friend WithEvents buttonOK As New Button With {.Text = "OK", .Location = New Point(144, 80), .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.Text = "Receive Options"
        Me.ClientSize = New Size(232, 112)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.AcceptButton = buttonOK
        ' The index of the item is the storage number passed to the device.
        comboStorage.Items.AddRange(New Object() {"Default", "SIM", "Device memory"})
        comboStorage.SelectedIndex = 0
        Me.Controls.AddRange(New Control() {New Label With {.Text = "&Storage:", .Location = New Point(16, 19), .Width = 60}, comboStorage, checkDelete, buttonOK})
    End Sub

    Public ReadOnly Property Storage() As Integer
        Get
            Return comboStorage.SelectedIndex
        End Get
    End Property

    Public ReadOnly Property Delete() As Boolean
        Get
            Return checkDelete.Checked
        End Get
    End Property
End Class
