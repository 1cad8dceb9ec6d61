' Parameters, users and e-mail.
Public Class ConfiguracaoTests
    ''' <summary>
    ''' Each test starts on a new database named t_config, so parameter row 1 and user tec1 written
    ''' by one test are never seen by the next.
    ''' </summary>
    <SetUp> Public Sub Prepara()
        NovaBase("t_config")
    End Sub

    <Test> Public Sub FrmParametros_GravaLeEApaga()
        Dim f As New FrmParametros
        Abre(f, Sub()
                    f.Tb_Setor.Text = "S1" : f.Tb_ArmMP.Text = "A1" : f.Tb_CF.Text = "CF" : f.Tb_TpCI.Text = "CI" : f.Tb_SeCI.Text = "2026"
                    f.Tb_Hora.Text = "25" : f.Tb_CL.Text = "1" : f.Tb_CLTel.Text = "2" : f.cb_Preco.SelectedIndex = 2 : f.Cb_Detalhe.Checked = True
                    f.Tb_Remete.Text = "oficina@example.com" : f.Tb_Assunto.Text = "Assistência"
                    f.Bt_Conf.PerformClick()
                End Sub)
        ' Rows(0) throws if the save wrote no row with key 1, so this line alone already fails a
        ' save that did nothing.
        Dim r = New Cl_Dados().LerParametros(1).Rows(0)
        Assert.That({r("Setor"), r("Arm"), r("ClienteCF"), r("TpDocCI"), r("SerieCI"), r("CLMail"), r("CLTel")}, [Is].EqualTo({"S1", "A1", "CF", "CI", "2026", "1", "2"}))
        Assert.That({r("CustoHora"), r("TipoPreco"), r("Detalhe")}, [Is].EqualTo({25D, 2, 1}))
        Assert.That(New Geral.ini With {.FicheiroIni = mySession.FicheiroIni}.Ler("EMAIL_Clientes", "Remetente", False), [Is].EqualTo("oficina@example.com"))

        ' reopened, changed (existing row 1), then deleted
        f = New FrmParametros
        Abre(f, Sub()
                    Assert.That(f.Tb_Assunto.Text, [Is].EqualTo("Assistência"))
                    Assert.That(f.cb_Preco.SelectedIndex, [Is].EqualTo(2))
                    f.Tb_Setor.Text = "S2"
                    f.Bt_Conf.PerformClick()
                End Sub)
        Assert.That(New Cl_Dados().LerParametros(1).Rows(0)("Setor"), [Is].EqualTo("S2"))
        ' a write or a delete the database refuses is told, and the form stays open
        Executa("CREATE TRIGGER recusa_upd BEFORE UPDATE ON isi_ELBEREN_Parametros FOR EACH ROW SIGNAL SQLSTATE '45000'")
        Executa("CREATE TRIGGER recusa_del BEFORE DELETE ON isi_ELBEREN_Parametros FOR EACH ROW SIGNAL SQLSTATE '45000'")
        ' The answers are queued in the order the form asks: OK closes the message about the
        ' refused save, and Yes confirms the delete that Anular asks about, which the trigger then
        ' also refuses.
        Respostas.Enqueue(DialogResult.OK) : Respostas.Enqueue(DialogResult.Yes)
        f = New FrmParametros
        Abre(f, Sub()
                    f.Tb_Setor.Text = "S3"
                    f.Bt_Conf.PerformClick()
                    Assert.That(Mensagens.Last(), Does.Contain("Erro na gravação dos Parâmetros"))
                    Assert.That(f.Visible, [Is].True)
                    f.bt_Anular.PerformClick()
                    Assert.That(f.Visible, [Is].True)
                End Sub)
        ' After both refusals the row still holds S2, so neither S3 nor the delete reached the
        ' table.
        Assert.That(New Cl_Dados().LerParametros(1).Rows(0)("Setor"), [Is].EqualTo("S2"))
        Executa("DROP TRIGGER recusa_upd") : Executa("DROP TRIGGER recusa_del")
        Respostas.Enqueue(DialogResult.Yes)
        f = New FrmParametros
        Abre(f, Sub() f.bt_Anular.PerformClick())
        Assert.That(New Cl_Dados().LerParametros(1).Rows.Count, [Is].EqualTo(0))
    End Sub

    ' With no parameter row yet, the e-mail fields come from ELBEREN.ini and the printer lists are filled.
    <Test> Public Sub FrmParametros_SemLinhaMostraOIniEAsImpressoras()
        ' The subject is written only to the ini while no parameter row exists, so the form can
        ' only have taken it from there. The next checks need a printer named PDF to be installed
        ' on the test machine.
        Call New Geral.ini With {.FicheiroIni = mySession.FicheiroIni}.Escrever("EMAIL_Clientes", "Assunto", "Assistência", False)
        Dim f As New FrmParametros
        Abre(f, Sub()
                    Assert.That(f.Tb_Assunto.Text, [Is].EqualTo("Assistência"))
                    Assert.That(f.cb_Impr.Items, Has.Member("PDF"))
                    Assert.That(f.Cb_ImprA4.Items, Has.Member("PDF"))
                End Sub)
    End Sub

    ''' <summary>
    ''' Creates user tec1, checks that the password is stored in a reversible form that is not the
    ''' plain text and that the user can log in, then goes through a refused save, a successful
    ''' rename and a delete.
    ''' </summary>
    <Test> Public Sub FrmUtilizadores_CriaAlteraEApaga()
        Dim f As New FrmUtilizadores
        Abre(f, Sub()
                    f.Tb_codigo.Focus()
                    f.Tb_codigo.Text = "tec1"
                    f.tb_nome.Focus()
                    f.tb_nome.Text = "Carla Técnica" : f.tb_password.Text = "segredo1" : f.cb_Nivel.SelectedIndex = 1
                    f.Tb_Mail.Text = "carla@example.com" : f.Tb_CustoHora.Text = "15"
                    f.Bt_Conf.PerformClick()
                End Sub)
        Dim dt = New Cl_Utilizadores().Ler("tec1")
        Assert.That({dt.Rows(0)("Nome"), dt.Rows(0)("Nivel")}, [Is].EqualTo({"Carla Técnica", 1}))
        ' The stored value must differ from the typed one, yet Desencripta returns it and
        ' Arranque.Entrar accepts the pair.
        Assert.That(dt.Rows(0)("Password"), [Is].Not.EqualTo("segredo1"))
        Assert.That(New Geral.Base().Desencripta(dt.Rows(0)("Password")), [Is].EqualTo("segredo1"))
        Assert.That(Arranque.Entrar("tec1", "segredo1"), [Is].True)

        f = New FrmUtilizadores
        Abre(f, Sub()
                    f.Tb_codigo.Focus()
                    f.Tb_codigo.Text = "tec1"
                    f.tb_nome.Focus()
                    Assert.That(f.tb_password.Text, [Is].EqualTo("segredo1"))
                    ' a save the database refuses is told, and leaves the user as it was
                    Executa("CREATE TRIGGER recusa BEFORE INSERT ON isi_Utilizadores_EXT FOR EACH ROW SIGNAL SQLSTATE '45000'")
                    f.tb_nome.Text = "Carla Silva"
                    f.Bt_Conf.PerformClick()
                    Assert.That(Mensagens.Last(), Does.Contain("Erro na gravação do Utilizador"))
                    Assert.That(f.tb_nome.Text, [Is].EqualTo("Carla Silva"))
                    Assert.That(New Cl_Utilizadores().Ler("tec1").Rows(0)("Nome"), [Is].EqualTo("Carla Técnica"))
                    Executa("DROP TRIGGER recusa")
                    f.Bt_Conf.PerformClick()
                    Assert.That(New Cl_Utilizadores().Ler("tec1").Rows(0)("Nome"), [Is].EqualTo("Carla Silva"))
                    Respostas.Enqueue(DialogResult.Yes)
                    ' The code is entered and left again so that tec1 is loaded before Anular; the
                    ' Yes queued above answers its confirmation.
                    f.Tb_codigo.Focus()
                    f.Tb_codigo.Text = "tec1"
                    f.tb_nome.Focus()
                    f.Bt_Anular.PerformClick()
                End Sub)
        Assert.That(New Cl_Utilizadores().Utilizador_Get_Light("tec1").Rows.Count, [Is].EqualTo(0))
    End Sub

    ''' <summary>
    ''' Waits half a second for the mail to reach the log, then reads the whole log that the SMTP
    ''' side of these tests writes under Raiz/.run. FileShare.ReadWrite lets the file be opened
    ''' while another process still holds it for writing.
    ''' </summary>
    Private Function CaixaSmtp() As String
        Threading.Thread.Sleep(500)
        Using s As New IO.FileStream(IO.Path.Combine(Raiz, ".run", "smtp.log"), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite), r As New IO.StreamReader(s)
            Return r.ReadToEnd()
        End Using
    End Function

    <Test> Public Sub Enviar_SemTlsEntregaComTlsRecusaLicenca()
        Dim sErro As String = ""
        ' The log is read whole and holds every mail sent so far, so a fresh GUID subject lets the
        ' checks find this message alone.
        Dim sAssunto As String = "Teste " & Guid.NewGuid().ToString("N")
        Assert.That(New Cl_EnviarMail().Enviar("oficina@example.com", "ana@example.com;bruno@example.com", sAssunto, "Texto do aviso", "cc@example.com", "", sErro,
                                               "conta", "pw", "2525", "127.0.0.1", "", "0"), [Is].True, sErro)
        Dim sCaixa = CaixaSmtp()
        Assert.That(sCaixa, Does.Contain("Subject: " & sAssunto))
        Assert.That(sCaixa, Does.Contain("From: oficina@example.com"))
        ' The two recipients, given separated by a semicolon, come out as one To header joined by
        ' ", ".
        Assert.That(sCaixa, Does.Contain("To: ana@example.com, bruno@example.com"))
        Assert.That(sCaixa, Does.Contain("Texto do aviso"))
        ' The same call with the last argument "1" instead of "0" returns False, and sErro, passed
        ' by reference, is filled with text that mentions "license".
        Assert.That(New Cl_EnviarMail().Enviar("oficina@example.com", "ana@example.com", "x", "y", "", "", sErro, "conta", "pw", "2525", "127.0.0.1", "", "1"), [Is].False)
        Assert.That(sErro, Does.Contain("license"))
    End Sub

    ' Ending an order whose client has an e-mail address: Yes tells the client.
    <Test> Public Sub Encerrar_AvisaOClientePorEmail()
        ' the SMTP settings through FrmConfigMail, opened from FrmParametros
        AoAbrir("Configuração do E-Mail") = Sub(m)
                                                Dim c = CType(m, FrmConfigMail)
                                                c.Tb_Servidor.Text = "127.0.0.1" : c.Tb_Porta.Text = "2525" : c.Cb_Tls.Checked = False
                                                c.Bt_Conf.PerformClick()
                                            End Sub
        Dim p As New FrmParametros
        Abre(p, Sub()
                    p.Bt_EMail.PerformClick()
                    p.Tb_Remete.Text = "oficina@example.com" : p.Tb_Assunto.Text = "Assistência"
                    p.Bt_Conf.PerformClick()
                End Sub)
        Dim fm As New FrmConfigMail
        ' A new FrmConfigMail shows the values confirmed above, so they were stored and did not
        ' just stay in the closed form.
        Abre(fm, Sub() Assert.That({fm.Tb_Servidor.Text, fm.Tb_Porta.Text, fm.Cb_Tls.Checked}, [Is].EqualTo({"127.0.0.1", "2525", False})))
        ' Order 77 is created in state 0, and its client row carries the e-mail address that the
        ' closing mail is sent to.
        Executa("INSERT INTO isi_ELBEREN_Ordem_Cab (NoOrdem, Data, Equipamento, Cliente, Garantia, Tecnico, Estado, Prioridade, Trabalhos, Avaria, EstadoEquip, LocalEquip, Acessorios, RefCli, Obs) " &
                "VALUES (77, NOW(), 'NS1', 'C001', 0, 'admin', 0, 1, 'Troca de fonte', '', '', '', '', '', '')")
        Executa("INSERT INTO isi_ELBEREN_Clientes (NoOrdem, Cliente, Nome, eMail) VALUES (77, 'C001', 'Ana Sousa', 'ana@example.com')")
        Respostas.Enqueue(DialogResult.Yes)
        Dim f As New FrmAssistencia With {.bNovaOrdem = False, .inNumero = 77}
        Abre(f, Sub()
                    ' Selects state index 4 before Encerrar; the Yes queued above answers the
                    ' question about telling the client.
                    f.cb_Estado.SelectedIndex = 4
                    f.Bt_Encerrar.PerformClick()
                End Sub)
        Dim sCaixa = CaixaSmtp()
        ' The subject is the Assunto parameter, a space and the order number ("Assistência 77").
        ' Because it holds non-ASCII text it is sent Q-encoded in UTF-8, with ê as =C3=AA and the
        ' space as =20.
        Assert.That(sCaixa, Does.Contain("Subject: =?utf-8?Q?Assist=C3=AAncia=2077?="))
        Assert.That(sCaixa, Does.Contain("To: ana@example.com"))
    End Sub
End Class
