''' <summary>Asks for user and password until they are right; Cancel ends the program.</summary>
Public Class FrmLogin
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' MaxLength stops typing at 10 characters, in this box and in the password box.
    ''' </summary>
    Friend WithEvents Tb_Utilizador As New TextBox With {.Location = New Point(100, 15), .Width = 150, .MaxLength = 10}
    Friend WithEvents Tb_Password As New TextBox With {.Location = New Point(100, 45), .Width = 150, .MaxLength = 10, .PasswordChar = "*"c}
    Friend WithEvents Bt_Conf As New Button With {.Text = "&Confirmar", .Location = New Point(94, 80)}
    Friend WithEvents Bt_cancelar As New Button With {.Text = "C&ancelar", .Location = New Point(175, 80), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Text = "ELBEREN"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(270, 115)
        Me.Controls.Add(New Label With {.Text = "Utilizador", .Location = New Point(15, 18), .AutoSize = True})
        Me.Controls.Add(New Label With {.Text = "Password", .Location = New Point(15, 48), .AutoSize = True})
        Me.Controls.AddRange(New Control() {Tb_Utilizador, Tb_Password, Bt_Conf, Bt_cancelar})
        ' AcceptButton makes Enter click Confirmar. CancelButton makes Escape click Cancelar,
        ' whose DialogResult of Cancel closes the dialog with that result.
        Me.AcceptButton = Bt_Conf
        Me.CancelButton = Bt_cancelar
    End Sub

    Private Sub Bt_Conf_Click(sender As Object, e As EventArgs) Handles Bt_Conf.Click
        If Entrar(Tb_Utilizador.Text, Tb_Password.Text) Then
            ' Setting DialogResult closes the modal form and hands OK back to the caller of
            ' ShowDialog.
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("Utilizador ou password errados!", MsgBoxStyle.Information, "ELBEREN")
            ' On a wrong pair the form stays open, as Bt_Conf has no DialogResult of its own. The
            ' password is cleared and focus goes back to the user name.
            Tb_Password.Text = ""
            Tb_Utilizador.Select()
        End If
    End Sub
End Class
