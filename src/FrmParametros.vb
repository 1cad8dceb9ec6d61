' Edits one settings record, number 1, read and written through Cl_Dados, along with e-mail and
' printer settings kept in the INI file named by mySession.FicheiroIni. On load the form centres
' itself and fills the price list. LerParametros then copies row 0 into the controls and sets
' rsMode from whether a row came back. Bt_Conf_Click uses rsMode to add a row to myDt or to
' overwrite row 0. It writes the table back, and only after that succeeds does it write the INI
' values and close the form. LerParametros must run before Bt_Conf_Click, because Bt_Conf_Click
' relies on myDt and rsMode.
Imports ELBEREN.RotinasBase
Imports Geral.ini

Public Class FrmParametros
    ''' <summary>
    ''' Set to True on every closing path in this form.
    ''' </summary>
    Private myQueroSair As Boolean = False
    ''' <summary>
    ''' Holds the table returned by LerParametros(1), so Bt_Conf_Click can edit the same table,
    ''' write it back, or roll it back with RejectChanges.
    ''' </summary>
    Private myDt As DataTable
    Private oDados As New Cl_Dados

    ''' <summary>
    ''' Chooses between inserting a new row and updating row 0 when saving.
    ''' </summary>
    Private rsMode As RsTipo

    Public Enum RsTipo
        None
        NewRecord
        UpdateRecord
    End Enum
    Private Sub FrmParametros_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Integer division centres the form in the working area. For example, a working height of
        ' 1040 and a form height of 400 give 520 - 200 = 320.
        Me.Top = (My.Computer.Screen.WorkingArea.Height \ 2) - (Me.Height \ 2)
        Me.Left = (My.Computer.Screen.WorkingArea.Width \ 2) - (Me.Width \ 2)
        Me.Icon = My.Forms.FrmMain.Icon

        ' The item order sets the index stored as TipoPreco: PVP1 is 0, PVP2 is 1 and PVP3 is 2.
        cb_Preco.Items.Clear()
        cb_Preco.Items.Add("PVP1")
        cb_Preco.Items.Add("PVP2")
        cb_Preco.Items.Add("PVP3")

        ' Lets the form's KeyDown see keys before the focused control does.
        Me.KeyPreview = True
        LerParametros()
    End Sub

    Private Sub FrmParametros_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enter moves focus forward like Tab, and Escape moves it back like Shift+Tab. Suppressing
        ' the key stops the control from also acting on it.
        If e.KeyData = Keys.Enter Then
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
        If e.KeyData = Keys.Escape Then
            e.SuppressKeyPress = True
            SendKeys.Send("+{TAB}")
        End If
    End Sub

    Private Sub FrmParametros_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        myQueroSair = True
        ' Closing is never cancelled.
        e.Cancel = False
    End Sub


    Sub LerParametros()
        myDt = oDados.LerParametros(1)
        If myDt.Rows.Count > 0 Then
            Me.Tb_Setor.Text = myDt.Rows(0)("Setor").ToString
            Me.Tb_ArmMP.Text = myDt.Rows(0)("Arm").ToString
            Me.Tb_CF.Text = myDt.Rows(0)("ClienteCF").ToString
            Me.Tb_TpFt.Text = myDt.Rows(0)("TpDocFt").ToString
            Me.Tb_SeFt.Text = myDt.Rows(0)("SerieFt").ToString
            Me.Tb_Desc.Text = myDt.Rows(0)("DescFat").ToString()

            ' The stored cost is parsed, then shown with two decimals and group separators for the
            ' current culture. In an English culture, 1234.5 becomes "1,234.50".
            Dim Valor As Decimal = TransformaEmDouble(myDt.Rows(0)("CustoHora").ToString())
            Me.Tb_Hora.Text = Valor.ToString("n2")


            Me.Tb_TpCI.Text = myDt.Rows(0)("TpDocCI").ToString
            Me.Tb_SeCI.Text = myDt.Rows(0)("SerieCI").ToString
            Me.Tb_CL.Text = myDt.Rows(0)("CLMail").ToString()
            Me.Tb_CLTel.Text = myDt.Rows(0)("CLTel").ToString()
            ' The stored index picks the matching item, so 0 selects PVP1.
            Me.cb_Preco.SelectedIndex = myDt.Rows(0)("TipoPreco").ToString()
            ' Only a stored 1 checks the box. Any other value leaves it unchecked. Barras below
            ' works the same way.
            If myDt.Rows(0)("Detalhe") = 1 Then
                Me.Cb_Detalhe.Checked = True
            Else
                Me.Cb_Detalhe.Checked = False
            End If

            Me.Tb_TpOrc.Text = myDt.Rows(0)("TpDocOrc").ToString()
            Me.Tb_SeOrc.Text = myDt.Rows(0)("SerieOrc").ToString()

            If myDt.Rows(0)("Barras") = 1 Then
                Me.Cb_Barras.Checked = True
            Else
                Me.Cb_Barras.Checked = False
            End If

            ' A row exists, so saving will overwrite row 0.
            rsMode = RsTipo.UpdateRecord
        Else
            ' No row came back, so saving will add a new row numbered 1.
            rsMode = RsTipo.NewRecord
        End If

        ' The e-mail fields and printer lists are filled whether or not row 1 exists.
        Dim Ini As New Geral.ini
        Ini.FicheiroIni = mySession.FicheiroIni
        Me.Tb_Para.Text = Ini.Ler("EMAIL_Clientes", "Para", False)
        Me.Tb_Assunto.Text = Ini.Ler("EMAIL_Clientes", "Assunto", False)
        Me.Tb_CC.Text = Ini.Ler("EMAIL_Clientes", "CC", False)
        Me.Tb_BCC.Text = Ini.Ler("EMAIL_Clientes", "BCC", False)
        Me.Tb_Remete.Text = Ini.Ler("EMAIL_Clientes", "Remetente", False)

        Dim myImprList As String
        ' Both printer lists are filled before their Text is set from the INI, so a saved printer
        ' name can match an installed one.
        For Each myImprList In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cb_Impr.Items.Add(myImprList)
        Next

        Me.cb_Impr.Text = Ini.Ler("ETQ", "Impressora Etiquetas", False)

        For Each myImprList In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            Cb_ImprA4.Items.Add(myImprList)
        Next

        Me.Cb_ImprA4.Text = Ini.Ler("A4", "Impressora A4", False)
    End Sub

    Private Sub Bt_Conf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_Conf.Click
        Try
            If rsMode = RsTipo.NewRecord Then
                ' NewRow gives the row the table's own columns. Numero is fixed at 1, the same
                ' record that LerParametros(1) and ApagarParametros(1) use.
                Dim myRow As DataRow = myDt.NewRow
                myRow("Numero") = 1
                myRow("Setor") = Me.Tb_Setor.Text
                myRow("Arm") = Me.Tb_ArmMP.Text
                myRow("ClienteCF") = Me.Tb_CF.Text
                myRow("TpDocFt") = Me.Tb_TpFt.Text
                myRow("SerieFt") = Me.Tb_SeFt.Text
                myRow("DescFat") = Me.Tb_Desc.Text
                ' The cost shown as formatted text is parsed back into a number before storing.
                myRow("CustoHora") = TransformaEmDouble(Me.Tb_Hora.Text)
                myRow("TpDocCI") = Me.Tb_TpCI.Text
                myRow("SerieCI") = Me.Tb_SeCI.Text
                ' Stores the selected position. This is -1 when no item is selected.
                myRow("TipoPreco") = Me.cb_Preco.SelectedIndex
                myRow("CLMail") = Me.Tb_CL.Text
                myRow("CLTel") = Me.Tb_CLTel.Text
                If Me.Cb_Detalhe.Checked Then
                    myRow("Detalhe") = 1
                Else
                    myRow("Detalhe") = 0
                End If
                myRow("TpDocOrc") = Me.Tb_TpOrc.Text
                myRow("SerieOrc") = Me.Tb_SeOrc.Text
                If Me.Cb_Barras.Checked Then
                    myRow("Barras") = 1
                Else
                    myRow("Barras") = 0
                End If


                myDt.Rows.Add(myRow)
            Else
                ' Update mode rewrites every field of row 0, including Numero, from the controls.
                myDt.Rows(0)("Numero") = 1
                myDt.Rows(0)("Setor") = Me.Tb_Setor.Text
                myDt.Rows(0)("Arm") = Me.Tb_ArmMP.Text
                myDt.Rows(0)("ClienteCF") = Me.Tb_CF.Text
                myDt.Rows(0)("TpDocFt") = Me.Tb_TpFt.Text
                myDt.Rows(0)("SerieFt") = Me.Tb_SeFt.Text
                myDt.Rows(0)("DescFat") = Me.Tb_Desc.Text
                myDt.Rows(0)("CustoHora") = TransformaEmDouble(Me.Tb_Hora.Text)
                myDt.Rows(0)("TpDocCI") = Me.Tb_TpCI.Text
                myDt.Rows(0)("SerieCI") = Me.Tb_SeCI.Text
                myDt.Rows(0)("TipoPreco") = Me.cb_Preco.SelectedIndex
                myDt.Rows(0)("CLMail") = Me.Tb_CL.Text
                myDt.Rows(0)("CLTel") = Me.Tb_CLTel.Text
                If Me.Cb_Detalhe.Checked Then
                    myDt.Rows(0)("Detalhe") = 1
                Else
                    myDt.Rows(0)("Detalhe") = 0
                End If
                myDt.Rows(0)("TpDocOrc") = Me.Tb_TpOrc.Text
                myDt.Rows(0)("SerieOrc") = Me.Tb_SeOrc.Text
                If Me.Cb_Barras.Checked Then
                    myDt.Rows(0)("Barras") = 1
                Else
                    myDt.Rows(0)("Barras") = 0
                End If
            End If
            ' A False result becomes an exception, so the same Catch block handles it.
            If Not oDados.EscreverParametros(myDt, 1) Then Throw New Exception("Erro na gravação dos Parâmetros!")
        Catch ex As Exception
            ' The form stays open with what was typed, and the table as it was read.
            myDt.RejectChanges()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "")
            Exit Sub
        End Try

        ' These INI values are written once the table write has succeeded.
        Dim Ini As New Geral.ini
        Ini.FicheiroIni = mySession.FicheiroIni
        Ini.Escrever("EMAIL_Clientes", "Remetente", Me.Tb_Remete.Text, False)
        Ini.Escrever("EMAIL_Clientes", "Para", Me.Tb_Para.Text, False)
        Ini.Escrever("EMAIL_Clientes", "Assunto", Me.Tb_Assunto.Text, False)
        Ini.Escrever("EMAIL_Clientes", "CC", Me.Tb_CC.Text, False)
        Ini.Escrever("EMAIL_Clientes", "BCC", Me.Tb_BCC.Text, False)

        Ini.Escrever("ETQ", "Impressora Etiquetas", Me.cb_Impr.Text, False)
        Ini.Escrever("A4", "Impressora A4", Me.Cb_ImprA4.Text, False)


        ' Closes the form through the same path as the exit button, and only after a successful
        ' save.
        bt_sair_Click(sender, e)
    End Sub

    Private Sub bt_cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_cancelar.Click
        myQueroSair = True
        Me.Close()
    End Sub

    Private Sub bt_Anular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Anular.Click
        Dim Sucesso As Boolean
        Sucesso = False
        If MsgBox("Confirma a anulação dos Parâmetros? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
            ' Record 1 is deleted only after a Yes answer. The form closes only if deletion
            ' succeeds. Otherwise it stays open and shows no message here.
            Sucesso = oDados.ApagarParametros(1)
            If Sucesso Then bt_sair_Click(sender, e)
        End If
    End Sub

    Private Sub bt_sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_sair.Click
        myQueroSair = True
        Me.Close()
    End Sub

    Private Sub Bt_EMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_EMail.Click
        ' The mail settings dialog opens modally. It is disposed afterwards because a form shown
        ' with ShowDialog is not disposed when it closes.
        Dim FrmEmail As New FrmConfigMail
        FrmEmail.ShowDialog()
        FrmEmail.Dispose()
        FrmEmail = Nothing

    End Sub
End Class
