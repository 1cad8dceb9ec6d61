''' <summary>
''' Maintains user records (code, name, password, level, email and hourly cost) through a
''' code-driven edit cycle. Leaving the code field runs Tb_codigo_Validating, which loads the record
''' through Cl_Utilizadores.Ler into dtUtil and sets rsMode to update or new. Bt_Conf_Click relies
''' on that state: it adds a row or edits row 0 of the same table, then hands the table to Escrever.
''' myQueroSair lets cancel, exit and closing skip the lookup. The cost field is kept to one culture
''' decimal separator while typing and is reformatted to two decimals on leaving.
''' </summary>
Public Class FrmUtilizadores
    ''' <summary>
    ''' Set by cancel, exit and closing so that Tb_codigo_Validating returns without reading, and
    ''' cleared again by LimpaForm.
    ''' </summary>
    Private myQueroSair As Boolean = False
    ''' <summary>
    ''' Holds the table from Ler for the current code, and is the same object that confirm changes,
    ''' writes, or rolls back with RejectChanges.
    ''' </summary>
    Private dtUtil As DataTable
    Private DecimalSeparator As String = Application.CurrentCulture.NumberFormat.NumberDecimalSeparator
    Public Enum RsTipo
        NewRecord = 1
        UpdateRecord = 2
    End Enum
    ''' <summary>
    ''' Set only in Tb_codigo_Validating: UpdateRecord when Ler returned a row, and NewRecord
    ''' otherwise.
    ''' </summary>
    Dim rsMode As RsTipo

    Private Sub frmUtilizadores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Integer division centres the form in the working area, which excludes the taskbar.
        Me.Top = My.Computer.Screen.WorkingArea.Height \ 2 - Me.Height \ 2
        Me.Left = My.Computer.Screen.WorkingArea.Width \ 2 - Me.Width \ 2

        Me.Icon = FrmMain.Icon
        Me.Text = "Utilizadores"
        ' Lets the form see Enter before the focused control, so KeyDown can turn Enter into Tab.
        Me.KeyPreview = True
        LimpaForm()
    End Sub

    Private Sub frmUtilizadores_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyData = Keys.Enter Then
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub LimpaForm()

        Tb_codigo.Text = ""
        tb_nome.Text = ""
        tb_password.Text = ""

        cb_Nivel.Items.Clear()
        ' The item order is significant because the selected index is stored as Nivel: 0 is
        ' Operador, 1 is Gestor and 2 is Administrador.
        cb_Nivel.Items.Add("Operador")
        cb_Nivel.Items.Add("Gestor")
        cb_Nivel.Items.Add("Administrador")
        cb_Nivel.SelectedIndex = 0

        Tb_Mail.Text = ""
        Tb_CustoHora.Text = ""

        lb_Codigo.BorderStyle = BorderStyle.None
        lb_nome.BorderStyle = BorderStyle.None
        lb_nivel.BorderStyle = BorderStyle.None
        lb_password.BorderStyle = BorderStyle.None

        ' Clearing the flag means the next code entered is looked up again.
        myQueroSair = False

    End Sub

    Private Sub Bt_lista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_lista.Click
        Dim mysel As String
        Dim cls As cl_Listas
        cls = New cl_Listas
        mysel = cls.Utilizadores

        ' A non-empty code is placed in the field, and Tab then moves focus off it, which raises
        ' Tb_codigo_Validating and loads the record.
        If mysel > "" Then
            Tb_codigo.Text = mysel
            Tb_codigo.Select()
            SendKeys.Send("{TAB}")
        Else
            Tb_codigo.Select()
        End If
        cls = Nothing
    End Sub

    Private Sub Tb_codigo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Tb_codigo.Validating
        If myQueroSair = True Then e.Cancel = False : Exit Sub
        ' A blank code skips Ler, so dtUtil and rsMode keep their previous values.
        If Trim(Tb_codigo.Text) = "" Then e.Cancel = False : Exit Sub

        Dim cls As Cl_Utilizadores
        cls = New Cl_Utilizadores
        dtUtil = cls.Ler(Tb_codigo.Text)

        ' Only the first returned row is used.
        If dtUtil.Rows.Count > 0 Then
            rsMode = RsTipo.UpdateRecord
            tb_nome.Text = CStr(dtUtil.Rows(0).Item("Nome"))
            ' The stored Nivel is used directly as the combo index.
            cb_Nivel.SelectedIndex = CInt(dtUtil.Rows(0).Item("Nivel"))

            Dim cls_Geral As New Geral.Base
            tb_password.Text = cls_Geral.Desencripta(CStr(dtUtil.Rows(0).Item("Password")))
            Tb_Mail.Text = CStr(dtUtil.Rows(0).Item("eMail"))
            Dim Valor As Decimal
            ' The value passes through a string and TransformaEmDouble, then shows with "n2"; for
            ' example, a stored 12.5 shows as 12.50 where the separator is a point.
            Valor = CDec(RotinasBase.TransformaEmDouble(dtUtil.Rows(0).Item("CustoHora").ToString))
            Tb_CustoHora.Text = Valor.ToString("n2")

        Else
            ' dtUtil stays as the empty table from Ler, so confirm can call NewRow with its
            ' columns.
            rsMode = RsTipo.NewRecord
        End If

    End Sub

    Private Sub Bt_Conf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_Conf.Click
        ' With no code there is no user read by Tb_codigo_Validating to write.
        If Trim(Tb_codigo.Text) = "" Then Tb_codigo.Select() : Exit Sub
        Try
            If rsMode = RsTipo.NewRecord Then
                Dim dtRow As DataRow
                dtRow = dtUtil.NewRow
                dtRow("CodUtil") = Tb_codigo.Text
                dtRow("Nome") = tb_nome.Text
                dtRow("Password") = tb_password.Text
                dtRow("Nivel") = cb_Nivel.SelectedIndex
                dtRow("eMail") = Tb_Mail.Text
                dtRow("CustoHora") = RotinasBase.TransformaEmDouble(Tb_CustoHora.Text)
                dtUtil.Rows.Add(dtRow)

            Else
                dtUtil.Rows(0).Item("Nome") = tb_nome.Text
                dtUtil.Rows(0).Item("Password") = tb_password.Text
                dtUtil.Rows(0).Item("Nivel") = cb_Nivel.SelectedIndex
                dtUtil.Rows(0).Item("eMail") = Tb_Mail.Text
                dtUtil.Rows(0).Item("CustoHora") = RotinasBase.TransformaEmDouble(Tb_CustoHora.Text)

            End If

            Dim cls As Cl_Utilizadores
            cls = New Cl_Utilizadores
            ' A false return is turned into an exception, so write failures and column errors
            ' share one handler.
            If Not cls.Escrever(dtUtil, Tb_codigo.Text) Then Throw New Exception("Erro na gravação do Utilizador!")
        Catch ex As Exception
            ' The form keeps what was typed, and the table goes back to what was read.
            dtUtil.RejectChanges()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Utilizadores")
            Exit Sub
        End Try
        ' The form is cleared only after a successful write.
        LimpaForm()
        Tb_codigo.Select()
    End Sub

    Private Sub Bt_cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_cancelar.Click
        myQueroSair = True
        LimpaForm()
        Tb_codigo.Select()
    End Sub

    Private Sub Bt_sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_sair.Click
        myQueroSair = True
        Me.Close()
    End Sub

    Private Sub frmUtilizadores_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        myQueroSair = True
        ' Lets the close proceed even if a control's validation had cancelled it.
        e.Cancel = False
    End Sub

    Private Sub Bt_Anular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_Anular.Click
        Dim Resp As Boolean = False

        ' DefaultButton2 makes No the default answer.
        If MsgBox("Confirma a anulação do Utilizador? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Assistências") = MsgBoxResult.Yes Then
            Dim cls As Cl_Utilizadores
            cls = New Cl_Utilizadores
            Resp = cls.Apagar(Tb_codigo.Text)
            ' The form is cleared only when Apagar reports success, and nothing is shown
            ' otherwise.
            If Resp = True Then
                LimpaForm()
                Tb_codigo.Select()
            End If
        End If

    End Sub

    Private Sub Tb_CustoHora_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tb_CustoHora.KeyPress

        ' Because And binds tighter than Or, this rejects punctuation other than the separator,
        ' any letter and any symbol, while digits, the separator and control keys such as
        ' Backspace pass.
        If ((Char.IsPunctuation(e.KeyChar)) And (e.KeyChar.ToString <> DecimalSeparator) Or Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) Then
            e.Handled = True
        End If

        ' With a comma separator, any punctuation key, such as '.', becomes ',' and is accepted;
        ' otherwise only ',' is mapped, so with a '.' separator typing ',' yields '.'.
        If DecimalSeparator = "," Then
            If Char.IsPunctuation(e.KeyChar) Then
                e.KeyChar = CChar(DecimalSeparator)
                e.Handled = False
            End If
        Else
            If e.KeyChar.ToString = "," Then
                e.KeyChar = CChar(DecimalSeparator)
                e.Handled = False
            End If
        End If
    End Sub

    Private Sub Tb_CustoHora_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tb_CustoHora.LostFocus
        Dim Valor As Decimal
        Valor = CDec(RotinasBase.TransformaEmDouble(Tb_CustoHora.Text))
        ' For example, "7.5" becomes "7.50" where the separator is a point.
        Tb_CustoHora.Text = Valor.ToString("n2")
    End Sub

    Private Sub Tb_CustoHora_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tb_CustoHora.TextChanged

        If Tb_CustoHora.Text.Contains(DecimalSeparator) Then
            Dim First As Integer = Tb_CustoHora.Text.IndexOf(DecimalSeparator)
            Dim Last As Integer = Tb_CustoHora.Text.LastIndexOf(DecimalSeparator)
            ' A second separator removes the character just before the caret, which is the one
            ' just typed: typing '.' after the 1 in "1.5" gives "1..5", and that is reduced back
            ' to "1.5". Setting Text raises TextChanged again, but with one separator left the
            ' handler stops.
            If First <> Last Then
                Dim myPos As Integer = Tb_CustoHora.SelectionStart - 1
                Tb_CustoHora.Text = Tb_CustoHora.Text.Remove(Tb_CustoHora.SelectionStart - 1, 1)
                Tb_CustoHora.SelectionStart = myPos
            End If
        End If
    End Sub

End Class
