' Saves an assistance order from this form and adds a few input shortcuts. Saving first checks the
' technician and the order number, and for state 3 it also asks for confirmation and checks stock.
' It then fixes the order number and builds rows through oDados for the header, new equipment,
' operational, material and external lines, and the client, queuing each insert, update or delete
' in one statement list that GravaemTransacao commits at the end. The flags bNovaOrdem,
' bNovoEquip, bAlterar and iEstado choose the branches, and the RegistosAApagar and
' ConsumosAApagar arrays list the rows queued for deletion. Date text boxes turn into date pickers
' on focus, and Ctrl+L or the client button opens the client and equipment lists.
Imports isiGcoConnector2022S
Imports isiKernel2022S
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms

Partial Public Class FrmAssistencia
    Inherits Form


    ''' <summary>
    ''' Header, equipment, line and client writes are collected in sqlLista and committed together at
    ''' the end. Consumption documents are created by GravaConsumos before that commit, and
    ''' documents of removed material lines are deleted through mDocCom. Neither goes through
    ''' sqlLista, which is why a failed commit lists documents to cancel by hand.
    ''' </summary>
    Private Sub Bt_Conf_Click(sender As Object, e As EventArgs) Handles Bt_Conf.Click

        Dim sqlLista As New List(Of String)
        Dim oTable As DataTable
        Dim lNumero As Long
        Dim i As Short
        Dim oRecord As Syncfusion.Grouping.Record
        Dim k As Short
        Dim msg As String

        Dim sMsgStock As String = ""


        ' The technician is required only when bAlterar is set; with bAlterar False the check is
        ' skipped and an empty Cb_TecResol value is saved.
        If bAlterar And Cb_TecResol.SelectedValue = "" Then
            MsgBox("Para Confirmar deve associar um ´Técnico!", MsgBoxStyle.Information, "Assistências")
            Exit Sub
        End If

        ' States 3 and 4 both finish the assistance, so they need a number already shown in
        ' Tb_Numero; this runs before any number is computed.
        If (iEstado = 3 Or iEstado = 4) And Tb_Numero.Text = "" Then
            MsgBox("Não pode Terminar a Assistencia pois ainda não tem Número!", MsgBoxStyle.Information, "Assistências")
            Exit Sub
        End If

        ' Only state 3 asks for confirmation and checks stock; state 4 finishes without either,
        ' and no consumption documents are made for it further down.
        If iEstado = 3 Then
            msg = "Vai proceder ao término da Assistência." & vbCrLf & "Verifique se não errou na Assistência a terminar." & vbCrLf & "Após Confirmar não é possível repor o estado anterior"
            If MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "") = MsgBoxResult.Yes Then
                'parte do stock
                ' ******************************************************************
                'VERIFICAR SE EXISTE STOCK DO ARTIGO
                TestaStock(sMsgStock)
                ' TestaStock fills sMsgStock with the articles short of quantity; any text at all
                ' aborts the save before anything is queued or written.
                If sMsgStock > "" Then
                    msg = "Existem artigos com quantidade insuficiente!" & vbCrLf
                    msg = msg & sMsgStock & vbCrLf
                    msg = msg & "A Assistência não será terminada."
                    MsgBox(msg, MsgBoxStyle.Information, "Assistências")
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If


        ' A new order takes the highest stored MaxOrdem plus one, so 41 gives 42 and an empty
        ' result gives 1; otherwise the number typed in Tb_Numero is reused.
        If bNovaOrdem Then
            oTable = oDados.LerMaxOrdem()
            If oTable.Rows.Count = 0 Then
                lNumero = 1
            Else
                lNumero = oTable.Rows(0)("MaxOrdem") + 1
            End If
        Else
            lNumero = RotinasBase.TransformaEmLong(Me.Tb_Numero.Text)
        End If
        ' The header read decides between insert and update; a number with no stored header takes
        ' the insert branch.
        oTable = oDados.LerOrdemCab(lNumero)
        If oTable.Rows.Count = 0 Then
            Dim oLinha As DataRow
            oLinha = oTable.NewRow
            oLinha("NoOrdem") = lNumero
            oLinha("Data") = Dtp_DtEntrada.Value
            oLinha("Equipamento") = Me.tb_Equip.Text
            oLinha("Cliente") = Me.Tb_Cliente.Text
            ' Garantia is stored as 1 or 0 rather than as a Boolean.
            If cb_Garantia.Checked Then
                oLinha("Garantia") = 1
            Else
                oLinha("Garantia") = 0
            End If

            oLinha("Avaria") = Tb_Avaria.Text
            oLinha("EstadoEquip") = tb_EstadoEquip.Text
            oLinha("LocalEquip") = Tb_Local.Text
            ' An unchecked picker means no date, so the column gets DBNull instead of the value
            ' the picker shows.
            If dtp_DataPrev.Checked Then
                oLinha("DataPrevista") = dtp_DataPrev.Value
            Else
                oLinha("DataPrevista") = DBNull.Value
            End If

            If dtp_DataEntrega.Checked Then
                oLinha("DataEntrega") = dtp_DataEntrega.Value
            Else
                oLinha("DataEntrega") = DBNull.Value
            End If
            If Dtp_DataTerm.Checked Then
                oLinha("DataTerminada") = Dtp_DataTerm.Value
            Else
                oLinha("DataTerminada") = DBNull.Value
            End If
            If Dtp_DataEnc.Checked Then
                oLinha("DataEncerrada") = Dtp_DataEnc.Value
            Else
                oLinha("DataEncerrada") = DBNull.Value
            End If
            oLinha("Tecnico") = Cb_TecResol.SelectedValue
            oLinha("Obs") = Tb_Obs.Text
            ' On insert the raw state is stored, so state 4 is saved as 4 here, while the update
            ' branch stores 3 for it.
            oLinha("Estado") = iEstado
            ' State 4 keeps the typed work text and appends a blank line and the SEM REPARAÇÃO
            ' marker; the update branch does the same.
            If iEstado = 4 Then
                oLinha("Trabalhos") = Tb_Trabalhos.Text & vbCrLf & vbCrLf & "SEM REPARAÇÃO"
            Else
                oLinha("Trabalhos") = Tb_Trabalhos.Text
            End If
            ' Prioridade stores the combo's position, not a value, so reordering cb_Prior's items
            ' changes the meaning of saved orders.
            oLinha("Prioridade") = cb_Prior.SelectedIndex
            oLinha("Acessorios") = Tb_Acess.Text
            oLinha("RefCli") = Tb_RefCli.Text
            oTable.Rows.Add(oLinha)
            oDados.PreparaOrdemCab_Inserir(oTable, sqlLista)

        Else
            ' Updates touch DataTerminada only for states 3 and 4 and never write DataEncerrada,
            ' unlike the insert branch, which copies both from their pickers.
            oTable.Rows(0)("Data") = Dtp_DtEntrada.Value
            oTable.Rows(0)("Equipamento") = Me.tb_Equip.Text
            oTable.Rows(0)("Cliente") = Me.Tb_Cliente.Text
            If cb_Garantia.Checked Then
                oTable.Rows(0)("Garantia") = 1
            Else
                oTable.Rows(0)("Garantia") = 0
            End If
            oTable.Rows(0)("Avaria") = Tb_Avaria.Text
            oTable.Rows(0)("EstadoEquip") = tb_EstadoEquip.Text
            oTable.Rows(0)("LocalEquip") = Tb_Local.Text
            If Me.dtp_DataPrev.Checked Then
                oTable.Rows(0)("DataPrevista") = Me.dtp_DataPrev.Value
            Else
                oTable.Rows(0)("DataPrevista") = DBNull.Value
            End If
            If Me.dtp_DataEntrega.Checked Then
                oTable.Rows(0)("DataEntrega") = Me.dtp_DataEntrega.Value
            Else
                oTable.Rows(0)("DataEntrega") = DBNull.Value
            End If

            ' Finishing stamps the current clock time and ignores Dtp_DataTerm.
            If iEstado = 3 Or iEstado = 4 Then
                oTable.Rows(0)("DataTerminada") = Now
            End If
            oTable.Rows(0)("Tecnico") = Cb_TecResol.SelectedValue
            If iEstado = 4 Then
                oTable.Rows(0)("Estado") = 3
            Else
                oTable.Rows(0)("Estado") = iEstado
            End If

            oTable.Rows(0)("Obs") = Tb_Obs.Text
            If iEstado = 4 Then
                oTable.Rows(0)("Trabalhos") = Tb_Trabalhos.Text & vbCrLf & vbCrLf & "SEM REPARAÇÃO"
            Else
                oTable.Rows(0)("Trabalhos") = Tb_Trabalhos.Text
            End If
            oTable.Rows(0)("Prioridade") = cb_Prior.SelectedIndex
            oTable.Rows(0)("Acessorios") = Tb_Acess.Text
            oTable.Rows(0)("RefCli") = Tb_RefCli.Text
            oDados.PreparaOrdemCab_Update(oTable, sqlLista, lNumero)

        End If

        ' The read only supplies the table's shape: a new row is always added and queued as an
        ' insert, whatever rows the read returned.
        If bNovoEquip Then
            'Atualizar/Inserir Equipamento
            oTable = oDados.LerEquipamento(tb_Equip.Text)
            Dim oLinha As DataRow
            oLinha = oTable.NewRow
            oLinha("NS") = tb_Equip.Text
            oLinha("Descr") = tb_DescrEquip.Text
            oLinha("Marca") = Tb_Marca.Text
            oLinha("Modelo") = Tb_Modelo.Text
            oTable.Rows.Add(oLinha)
            oDados.PreparaEquip_Inserir(oTable, sqlLista)
        End If

        'Ver se tem linha operacionais
        k = Grid_Opera.Table.Records.Count - 1

        ' k is Count minus one, so an empty grid gives -1 and the loop does not run. A record is
        ' saved only when Descritor is filled and Qtd converts to more than zero; other records
        ' are skipped, and rows are removed only through RegistosAApagar_Ope.
        For i = 0 To k
            oRecord = Grid_Opera.Table.Records(i)
            If Not IsDBNull(oRecord.GetValue("Descritor")) And RotinasBase.TransformaEmDouble(oRecord.GetValue("Qtd")) > 0 Then
                'Esta preenchido e a Qtd maior que 0
                oTable = oDados.LerLinhaOpera(RotinasBase.TransformaEmLong(Me.Tb_Numero.Text), RotinasBase.TransformaEmLong(oRecord.GetValue("Id")))
                ' Existing lines are found by Tb_Numero converted with TransformaEmLong plus the
                ' record's Id, not by lNumero, while a newly inserted line is stamped with
                ' lNumero.
                If oTable.Rows.Count = 0 Then
                    Dim oLinha As DataRow
                    oLinha = oTable.NewRow
                    oLinha("NoOrdem") = lNumero
                    oLinha("Descritor") = oRecord.GetValue("Descritor").ToString
                    oLinha("Descritivo") = oRecord.GetValue("Descritivo").ToString
                    oLinha("Qtd") = RotinasBase.TransformaEmDouble(oRecord.GetValue("Qtd").ToString)
                    oLinha("PUnitario") = RotinasBase.TransformaEmDouble(oRecord.GetValue("PUnitario").ToString)
                    oLinha("Desconto") = RotinasBase.TransformaEmDouble(oRecord.GetValue("Desconto").ToString)
                    oLinha("Tecnico") = oRecord.GetValue("Tecnico").ToString
                    ' Faturar arrives as text; empty text or "False" becomes False, and any other
                    ' text, such as "True", is stored as it stands.
                    If oRecord.GetValue("Faturar").ToString = "" Or oRecord.GetValue("Faturar").ToString = "False" Then
                        oLinha("Faturar") = False
                    Else
                        oLinha("Faturar") = oRecord.GetValue("Faturar").ToString
                    End If
                    oLinha("PCusto") = RotinasBase.TransformaEmDouble(oRecord.GetValue("PCusto").ToString)
                    oLinha("Equipamento") = tb_Equip.Text
                    oTable.Rows.Add(oLinha)
                    oDados.PreparaLinhaOpera_Inserir(oTable, sqlLista)
                Else
                    oTable.Rows(0)("Descritor") = oRecord.GetValue("Descritor").ToString
                    oTable.Rows(0)("Descritivo") = oRecord.GetValue("Descritivo").ToString
                    oTable.Rows(0)("Qtd") = RotinasBase.TransformaEmDouble(oRecord.GetValue("Qtd").ToString)
                    oTable.Rows(0)("PUnitario") = RotinasBase.TransformaEmDouble(oRecord.GetValue("PUnitario").ToString)
                    oTable.Rows(0)("Desconto") = RotinasBase.TransformaEmDouble(oRecord.GetValue("Desconto").ToString)
                    oTable.Rows(0)("Tecnico") = oRecord.GetValue("Tecnico").ToString
                    ' The update branch copies Faturar's text without the empty-to-False mapping
                    ' used on insert.
                    oTable.Rows(0)("Faturar") = oRecord.GetValue("Faturar").ToString
                    oTable.Rows(0)("PCusto") = RotinasBase.TransformaEmDouble(oRecord.GetValue("PCusto").ToString)
                    oTable.Rows(0)("Equipamento") = tb_Equip.Text

                    oDados.PreparaLinhaOpera_Update(oTable, sqlLista, RotinasBase.TransformaEmLong(Me.Tb_Numero.Text), RotinasBase.TransformaEmLong(oRecord.GetValue("Id")))
                End If
            End If
        Next
        ' Deletion arrays are read from index 1 to UBound, so index 0 is never used; UBound 0
        ' deletes nothing, and UBound 2 queues entries 1 and 2.
        i = UBound(RegistosAApagar_Ope)
        If i > 0 Then
            For k = 1 To i
                oDados.PreparaApagarLinhaOpera(RegistosAApagar_Ope(k), sqlLista)
            Next
        End If

        'verificar se tem lançamentos de materiais
        Dim vNumDoc As String() = New String(0) {}
        Dim vTipoDoc As String() = New String(0) {}

        ' Consumption documents are created only for state 3, before the material lines are read,
        ' because each line stores its document number in DocConsumo.
        If iEstado = 3 Then
            GravaConsumos(vNumDoc, vTipoDoc)
        End If

        ' Same selection rule as the operational grid, keyed on Artigo instead of Descritor.
        k = Grid_Materiais.Table.Records.Count - 1

        For i = 0 To k
            oRecord = Grid_Materiais.Table.Records(i)
            If Not IsDBNull(oRecord.GetValue("Artigo")) And RotinasBase.TransformaEmDouble(oRecord.GetValue("Qtd")) > 0 Then
                'Esta preenchido e a Qtd maior que 0
                oTable = oDados.LerLinhaMat(RotinasBase.TransformaEmLong(Me.Tb_Numero.Text), RotinasBase.TransformaEmLong(oRecord.GetValue("Id")))
                If oTable.Rows.Count = 0 Then
                    Dim oLinha As DataRow
                    oLinha = oTable.NewRow
                    oLinha("NoOrdem") = lNumero
                    oLinha("Arm") = oRecord.GetValue("Arm").ToString
                    oLinha("Artigo") = oRecord.GetValue("Artigo").ToString
                    oLinha("Qtd") = RotinasBase.TransformaEmDouble(oRecord.GetValue("Qtd").ToString)
                    oLinha("Unidade") = oRecord.GetValue("Unidade").ToString
                    oLinha("PUnitario") = RotinasBase.TransformaEmDouble(oRecord.GetValue("PUnitario").ToString)
                    oLinha("Desconto") = RotinasBase.TransformaEmDouble(oRecord.GetValue("Desconto").ToString)
                    If oRecord.GetValue("Faturar").ToString = "" Or oRecord.GetValue("Faturar").ToString = "False" Then
                        oLinha("Faturar") = False
                    Else
                        oLinha("Faturar") = oRecord.GetValue("Faturar").ToString
                    End If
                    oLinha("PCusto") = RotinasBase.TransformaEmDouble(oRecord.GetValue("PCusto").ToString)
                    oLinha("Equipamento") = tb_Equip.Text
                    If iEstado <> 3 Then
                        oLinha("DocConsumo") = ""
                    Else
                        ' vNumDoc is indexed by the grid record's position i, so GravaConsumos
                        ' must leave an entry at each record's index; an array shorter than the
                        ' grid would throw here.
                        oLinha("DocConsumo") = vNumDoc(i)
                    End If

                    oTable.Rows.Add(oLinha)
                    oDados.PreparaLinhaMat_Inserir(oTable, sqlLista)
                Else
                    oTable.Rows(0)("Arm") = oRecord.GetValue("Arm").ToString
                    oTable.Rows(0)("Artigo") = oRecord.GetValue("Artigo").ToString
                    oTable.Rows(0)("Qtd") = RotinasBase.TransformaEmDouble(oRecord.GetValue("Qtd").ToString)
                    oTable.Rows(0)("Unidade") = oRecord.GetValue("Unidade").ToString
                    oTable.Rows(0)("PUnitario") = RotinasBase.TransformaEmDouble(oRecord.GetValue("PUnitario").ToString)
                    oTable.Rows(0)("Desconto") = RotinasBase.TransformaEmDouble(oRecord.GetValue("Desconto").ToString)
                    oTable.Rows(0)("Faturar") = oRecord.GetValue("Faturar").ToString
                    oTable.Rows(0)("PCusto") = RotinasBase.TransformaEmDouble(oRecord.GetValue("PCusto").ToString)
                    oTable.Rows(0)("Equipamento") = tb_Equip.Text
                    ' Outside state 3 DocConsumo is set to empty, so saving an existing line in
                    ' another state clears any document number stored earlier.
                    If iEstado <> 3 Then
                        oTable.Rows(0)("DocConsumo") = ""
                    Else
                        oTable.Rows(0)("DocConsumo") = vNumDoc(i)
                    End If

                    oDados.PreparaLinhaMat_Update(oTable, sqlLista, RotinasBase.TransformaEmLong(Me.Tb_Numero.Text), RotinasBase.TransformaEmLong(oRecord.GetValue("Id")))
                End If
            End If
        Next
        ' ConsumosAApagar is read with the same index k as RegistosAApagar_Mat, so the two arrays
        ' must stay paired entry by entry.
        i = UBound(RegistosAApagar_Mat)
        If i > 0 Then
            For k = 1 To i
                oDados.PreparaApagarLinhaMat(RegistosAApagar_Mat(k), sqlLista)
                'Se tipo 2 então vai buscar Nº Documento e anula doc
                If ConsumosAApagar(k) > "" Then
                    Dim vDoc() As String
                    ' The stored reference is split on slashes and needs at least four parts;
                    ' Delete takes parts 0, 3, 1 and 2 in that order, so "A/B/C/D" becomes
                    ' Delete(A, D, B, C).
                    vDoc = Split(ConsumosAApagar(k), "/")
                    mDocCom = New DocumentoComercial(Variaveis.mApiXGCO)
                    ' The delete runs at once and is not undone if the later commit fails; a
                    ' failed delete only shows a message, and the loop goes on with the next
                    ' entry.
                    Dim tResult As Result = mDocCom.Delete(vDoc(0), vDoc(3), vDoc(1), vDoc(2))
                    If Not tResult.Sucesso Then MsgBox("Deve anular manualmente o documento " & ConsumosAApagar(k) & vbCrLf & tResult.Mensagem, MsgBoxStyle.Critical, "Assistências")
                End If
            Next
        End If

        k = Grid_Externo.Table.Records.Count - 1

        For i = 0 To k
            oRecord = Grid_Externo.Table.Records(i)
            ' External lines need both Fornec and Descritor filled and have no quantity test.
            If Not IsDBNull(oRecord.GetValue("Fornec")) And Not IsDBNull(oRecord.GetValue("Descritor")) Then
                'Esta preenchido o fornecedor
                oTable = oDados.LerLinhaExterno(RotinasBase.TransformaEmLong(Me.Tb_Numero.Text), RotinasBase.TransformaEmLong(oRecord.GetValue("Id")))
                If oTable.Rows.Count = 0 Then
                    Dim oLinha As DataRow
                    oLinha = oTable.NewRow
                    oLinha("NoOrdem") = lNumero
                    ' Data is set to the current time only on insert; updates keep the stored
                    ' date.
                    oLinha("Data") = Now
                    oLinha("Fornec") = oRecord.GetValue("Fornec").ToString
                    oLinha("Descritor") = oRecord.GetValue("Descritor").ToString
                    oLinha("Descritivo") = oRecord.GetValue("Descritivo").ToString
                    oLinha("Valor") = RotinasBase.TransformaEmDouble(oRecord.GetValue("Valor").ToString)
                    If oRecord.GetValue("Faturar").ToString = "" Or oRecord.GetValue("Faturar").ToString = "False" Then
                        oLinha("Faturar") = False
                    Else
                        oLinha("Faturar") = oRecord.GetValue("Faturar").ToString
                    End If
                    oLinha("ValorCusto") = RotinasBase.TransformaEmDouble(oRecord.GetValue("ValorCusto").ToString)
                    oLinha("Equipamento") = tb_Equip.Text
                    oTable.Rows.Add(oLinha)
                    oDados.PreparaLinhaExterno_Inserir(oTable, sqlLista)
                Else
                    oTable.Rows(0)("Fornec") = oRecord.GetValue("Fornec").ToString
                    oTable.Rows(0)("Descritor") = oRecord.GetValue("Descritor").ToString
                    oTable.Rows(0)("Descritivo") = oRecord.GetValue("Descritivo").ToString
                    oTable.Rows(0)("Valor") = RotinasBase.TransformaEmDouble(oRecord.GetValue("Valor").ToString)
                    oTable.Rows(0)("ValorCusto") = RotinasBase.TransformaEmDouble(oRecord.GetValue("ValorCusto").ToString)
                    oTable.Rows(0)("Faturar") = oRecord.GetValue("Faturar").ToString
                    oTable.Rows(0)("Equipamento") = tb_Equip.Text
                    oDados.PreparaLinhaExterno_Update(oTable, sqlLista, RotinasBase.TransformaEmLong(Me.Tb_Numero.Text), RotinasBase.TransformaEmLong(oRecord.GetValue("Id")))
                End If
            End If
        Next

        i = UBound(RegistosAApagar_Ext)
        If i > 0 Then
            For k = 1 To i
                oDados.PreparaApagarLinhaExt(RegistosAApagar_Ext(k), sqlLista)
            Next
        End If

        'gravar dados cliente
        oTable = oDados.LerCliente_ATI(lNumero)
        ' The client snapshot is looked up by lNumero, unlike the line tables, and both branches
        ' always write Morada2 and Pais as empty text.
        If oTable.Rows.Count = 0 Then
            Dim oLinha As DataRow
            oLinha = oTable.NewRow
            oLinha("NoOrdem") = lNumero
            oLinha("Cliente") = Tb_Cliente.Text
            oLinha("Nome") = Tb_NomeCli.Text
            oLinha("Morada") = Tb_Morada.Text
            oLinha("Localida") = Tb_Locali.Text
            oLinha("CodPost") = Tb_Postal.Text
            oLinha("Morada2") = ""
            oLinha("Pais") = ""
            oLinha("Telefone") = Tb_TelCli.Text
            oLinha("eMail") = Tb_Mail.Text
            oLinha("NIF") = Tb_NIF.Text
            oLinha("Contacto") = tb_Contacto.Text
            oTable.Rows.Add(oLinha)
            oDados.PreparaCliente_ATI_Inserir(oTable, sqlLista)
        Else
            oTable.Rows(0)("NoOrdem") = lNumero
            oTable.Rows(0)("Cliente") = Tb_Cliente.Text
            oTable.Rows(0)("Nome") = Tb_NomeCli.Text
            oTable.Rows(0)("Morada") = Tb_Morada.Text
            oTable.Rows(0)("Localida") = Tb_Locali.Text
            oTable.Rows(0)("CodPost") = Tb_Postal.Text
            oTable.Rows(0)("Morada2") = ""
            oTable.Rows(0)("Pais") = ""
            oTable.Rows(0)("Telefone") = Tb_TelCli.Text
            oTable.Rows(0)("eMail") = Tb_Mail.Text
            oTable.Rows(0)("NIF") = Tb_NIF.Text
            oTable.Rows(0)("Contacto") = tb_Contacto.Text
            oDados.PreparaCliente_ATI_Update(oTable, sqlLista, lNumero)
        End If

        Dim bAvisar As Boolean = False

        ' This commits every statement queued in sqlLista, including the deletions queued after the
        ' saves.
        If oDados.GravaemTransacao(sqlLista) Then
            ' Success is announced only for a new order, since only then was the number computed
            ' here rather than typed.
            If bNovaOrdem Then
                MsgBox("Foi criada a Assistência Número " & lNumero, MsgBoxStyle.Information, "Assistências")
            End If
        Else
            ' verifica se existem documentos para anular manualmente
            i = UBound(vNumDoc)
            ' UBound must be above 0, because index 0 is never listed here. Only non-empty entries
            ' are added.
            If i > 0 Then
                msg = "Erro na gravação!" & vbCrLf & "Deve anular manualmente os seguintes documentos."
                For k = 1 To i
                    If vNumDoc(k) > "" Then
                        msg = msg & vNumDoc(k) & vbCrLf
                        bAvisar = True
                    End If
                Next
                If bAvisar Then
                    MsgBox(msg, MsgBoxStyle.Critical, "Assistências")
                End If
            End If
        End If
        ' bAvisar is reset because this second check runs after either commit outcome, so
        ' missing-consumption warnings appear even when the transaction succeeded.
        bAvisar = False
        i = UBound(vTipoDoc)
        If i > 0 Then
            msg = "Erro na gravação!" & vbCrLf & "Não foram gravados os Consumos para os Artigos." & vbCrLf & "Deve verificar e tornar a gravar"
            For k = 1 To i
                If vTipoDoc(k) > "" Then
                    msg = msg & vTipoDoc(k) & vbCrLf
                    bAvisar = True
                End If
            Next
            If bAvisar Then
                MsgBox(msg, MsgBoxStyle.Critical, "Assistências")
            End If
        End If
        ' Every path that reaches the end calls bt_sair_Click with the same sender and arguments,
        ' whatever the commit result; only the early Exit Sub checks skip it.
        bt_sair_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Replaces the text box with its date picker on focus. The picker starts at now but unchecked,
    ''' so saving without checking it stores DBNull, and focus moves to the picker before the text
    ''' box is hidden.
    ''' </summary>
    Private Sub Tb_DataPrev_GotFocus(sender As Object, e As EventArgs) Handles Tb_DataPrev.GotFocus
        dtp_DataPrev.Value = Now
        dtp_DataPrev.Checked = False
        dtp_DataPrev.Visible = True
        dtp_DataPrev.Select()
        Tb_DataPrev.Visible = False
    End Sub

    ''' <summary>
    ''' Same swap for the delivery date; dtp_DataEntrega is saved only when it is checked.
    ''' </summary>
    Private Sub Tb_DataEntrega_GotFocus(sender As Object, e As EventArgs) Handles Tb_DataEntrega.GotFocus
        dtp_DataEntrega.Value = Now
        dtp_DataEntrega.Checked = False
        dtp_DataEntrega.Visible = True
        dtp_DataEntrega.Select()
        Tb_DataEntrega.Visible = False
    End Sub

    ''' <summary>
    ''' ListaClientes returns the chosen code or empty text. A pick fills Tb_Cliente and sends TAB
    ''' so focus leaves the box as if the user had tabbed out; bValidar records whether a client was
    ''' picked.
    ''' </summary>
    Private Sub Bt_Cliente_Click(sender As Object, e As EventArgs) Handles Bt_Cliente.Click
        Dim oClientes As New cl_Listas
        Dim cCliente As String
        cCliente = oClientes.ListaClientes()
        If cCliente > "" Then
            Me.Tb_Cliente.Text = cCliente
            Me.Tb_Cliente.Select()
            SendKeys.Send("{TAB}")
            bValidar = True
        Else
            Me.Tb_Cliente.Select()
            bValidar = False
        End If
        oClientes = Nothing
    End Sub

    ''' <summary>
    ''' Ctrl+L opens the equipment list through bt_Equip_Click, and other keys do nothing; the test
    ''' runs on key release and reads e.Control at that moment.
    ''' </summary>
    Private Sub tb_Equip_KeyUp(sender As Object, e As KeyEventArgs) Handles tb_Equip.KeyUp

        Dim UserKey As Keys = e.KeyCode

        Select Case UserKey
            Case Keys.L
                If e.Control = True Then
                    bt_Equip_Click(sender, e)
                End If
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Ctrl+L here runs Bt_Cliente_Click, the same path as pressing the client button.
    ''' </summary>
    Private Sub Tb_Cliente_KeyUp(sender As Object, e As KeyEventArgs) Handles Tb_Cliente.KeyUp
        Dim UserKey As Keys = e.KeyCode

        Select Case UserKey
            Case Keys.L
                If e.Control = True Then
                    Bt_Cliente_Click(sender, e)
                End If
            Case Else
        End Select
    End Sub
End Class
