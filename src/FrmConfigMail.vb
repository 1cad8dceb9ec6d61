Imports Geral.ini

''' <summary>
''' The SMTP settings that Cl_EnviarMail.Enviar takes — server, port, sender account, password and
''' TLS — kept in the session INI file under [SMTP].
''' </summary>
Public Class FrmConfigMail
    Inherits System.Windows.Forms.Form
    Friend WithEvents Tb_Servidor As New TextBox With {.Location = New Point(120, 15), .Width = 250}
    Friend WithEvents Tb_Porta As New TextBox With {.Location = New Point(120, 45), .Width = 60}
    Friend WithEvents Tb_Conta As New TextBox With {.Location = New Point(120, 75), .Width = 250}
    Friend WithEvents Tb_Password As New TextBox With {.Location = New Point(120, 105), .Width = 150, .PasswordChar = "*"c}
    Friend WithEvents Cb_Tls As New CheckBox With {.Location = New Point(120, 135), .Text = "Usa TLS", .AutoSize = True}
    Friend WithEvents Bt_Conf As New Button With {.Text = "&Confirmar", .Location = New Point(214, 170)}
    ''' <summary>
    ''' CausesValidation False lets Sair close the form even while the focused box would fail
    ''' validation. Bt_Conf_Click also closes through bt_sair_Click, after it has written the
    ''' settings.
    ''' </summary>
    Friend WithEvents bt_sair As New Button With {.Text = "&Sair", .Location = New Point(295, 170), .CausesValidation = False}

    Public Sub New()
        Me.Text = "Configuração do E-Mail"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(385, 205)
        ' Each label sits at y = 18 + 30·i, three pixels below its box. For example, i = 2 gives
        ' 78, beside Tb_Conta at 75. The TLS check box carries its own text, so it gets no label.
        Dim sLabels() As String = {"Servidor SMTP", "Porta", "Conta", "Password"}
        For i = 0 To 3
            Me.Controls.Add(New Label With {.Text = sLabels(i), .Location = New Point(12, 18 + 30 * i), .AutoSize = True})
        Next
        Me.Controls.AddRange(New Control() {Tb_Servidor, Tb_Porta, Tb_Conta, Tb_Password, Cb_Tls, Bt_Conf, bt_sair})
    End Sub

    Private Sub FrmConfigMail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The form is centred on the screen's working area with integer division. A
        ' 1040-pixel-high area and a 244-pixel form give Top = 520 − 122 = 398.
        Me.Top = (My.Computer.Screen.WorkingArea.Height \ 2) - (Me.Height \ 2)
        Me.Left = (My.Computer.Screen.WorkingArea.Width \ 2) - (Me.Width \ 2)
        ' My.Forms.FrmMain is VB's default instance of the main form, which VB creates on first
        ' access if none exists yet.
        Me.Icon = My.Forms.FrmMain.Icon
        ' KeyPreview lets FrmConfigMail_KeyDown see Enter and Escape before the focused control
        ' does.
        Me.KeyPreview = True
        Dim Ini As New Geral.ini
        Ini.FicheiroIni = mySession.FicheiroIni
        Tb_Servidor.Text = Ini.Ler("SMTP", "Servidor", False)
        Tb_Porta.Text = Ini.Ler("SMTP", "Porta", False)
        Tb_Conta.Text = Ini.Ler("SMTP", "Conta", False)
        Tb_Password.Text = Ini.Ler("SMTP", "Password", False)
        ' Only the text "1", as Bt_Conf_Click writes it, checks the box. Any other stored text
        ' leaves it clear.
        Cb_Tls.Checked = Ini.Ler("SMTP", "UsaTls", False) = "1"
    End Sub

    Private Sub FrmConfigMail_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyData = Keys.Enter Then
            ' SuppressKeyPress keeps the focused control from also getting Enter, so Enter only
            ' moves focus on, as Tab would.
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
        If e.KeyData = Keys.Escape Then
            e.SuppressKeyPress = True
            ' Escape moves focus back one control, as Shift+Tab would, instead of closing the
            ' form, which sets no CancelButton.
            SendKeys.Send("+{TAB}")
        End If
    End Sub

    Private Sub Bt_Conf_Click(sender As Object, e As EventArgs) Handles Bt_Conf.Click
        Dim Ini As New Geral.ini
        Ini.FicheiroIni = mySession.FicheiroIni
        Ini.Escrever("SMTP", "Servidor", Tb_Servidor.Text, False)
        Ini.Escrever("SMTP", "Porta", Tb_Porta.Text, False)
        Ini.Escrever("SMTP", "Conta", Tb_Conta.Text, False)
        Ini.Escrever("SMTP", "Password", Tb_Password.Text, False)
        Ini.Escrever("SMTP", "UsaTls", If(Cb_Tls.Checked, "1", "0"), False)
        bt_sair_Click(sender, e)
    End Sub

    Private Sub bt_sair_Click(sender As Object, e As EventArgs) Handles bt_sair.Click
        Me.Close()
    End Sub
End Class
