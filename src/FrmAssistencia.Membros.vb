Imports isiGcoConnector2022S
Imports Syncfusion.Windows.Forms.Grid.Grouping

''' <summary>
''' Opening, loading and laying out the service order, its totals, stock test and consumption
''' documents, and the handlers of its buttons and boxes.
''' </summary>
Partial Public Class FrmAssistencia

    ''' <summary>
    ''' Centres the form on the working area with integer division: a 1080-high area and a 600-high
    ''' form give Top = 540 − 300 = 240. KeyPreview lets FrmAssistencia_KeyDown see each key before
    ''' the focused control does.
    ''' </summary>
    Private Sub FrmAssistencia_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Top = My.Computer.Screen.WorkingArea.Height \ 2 - Me.Height \ 2
        Me.Left = My.Computer.Screen.WorkingArea.Width \ 2 - Me.Width \ 2
        Me.Icon = FrmMain.Icon
        Me.KeyPreview = True

        ' Only the first row of parameter set 1 is read. With no row, every setting keeps the
        ' value it already had, including the CI type, series and sector that GravaConsumos later
        ' passes to Inserir.
        Dim dt As DataTable = oDados.LerParametros(1)
        If dt.Rows.Count > 0 Then
            Dim r As DataRow = dt.Rows(0)
            sSetor = TransformaEmString(r("Setor"))
            sArmazem = TransformaEmString(r("Arm"))
            sClienteCF = TransformaEmString(r("ClienteCF"))
            sTpDocCIN = TransformaEmString(r("TpDocCI"))
            sSerieCIN = TransformaEmString(r("SerieCI"))
            sTpDocFT = TransformaEmString(r("TpDocFt"))
            sSerieFT = TransformaEmString(r("SerieFt"))
            sTpDocOrc = TransformaEmString(r("TpDocOrc"))
            sSerieOrc = TransformaEmString(r("SerieOrc"))
            dCustoHora = TransformaEmDouble(r("CustoHora"))
            ' Detalhe and Barras are integer flags, and only the value 1 turns them on. Barras
            ' decides in ActGrelhaCampos_Materiais whether the bar-code column gets a title or is
            ' hidden.
            bFacDetalhe = TransformaEmInteiro(r("Detalhe")) = 1
            iTipoPreco = TransformaEmInteiro(r("TipoPreco"))
            sCLMail = TransformaEmString(r("CLMail"))
            sCLTel = TransformaEmString(r("CLTel"))
            bBarras = TransformaEmInteiro(r("Barras")) = 1
        End If

        ' The blank technician sorts first and is the one selected until an order is loaded.
        dt = oDados.ListaTecnicosAtr
        Dim drRes As DataRow = dt.NewRow
        drRes("CodResol") = ""
        drRes("NomeResol") = ""
        dt.Rows.Add(drRes)
        Dim mydtView As New DataView(dt)
        mydtView.Sort = "CodResol"
        With Me.Cb_TecResol
            ' ToTable copies the rows in the view's sorted order, so the combo lists technicians
            ' by CodResol and not in the order ListaTecnicosAtr returned them.
            .DataSource = mydtView.ToTable
            .DisplayMember = "NomeResol"
            .ValueMember = "CodResol"
        End With

        ' The index of each list is the code stored in Prioridade, and the iEstado Bt_Conf_Click knows.
        cb_Prior.Items.Clear()
        cb_Prior.Items.AddRange(New Object() {"Baixa", "Normal", "Urgente", "Imediata"})
        cb_Estado.Items.Clear()
        ' The index follows cb_Estado's order, so 3 is "Terminada", the stored Estado that
        ' AvisaCliente requires before it offers to e-mail the client.
        cb_Estado.Items.AddRange(New Object() {"Pendente", "Orçamento", "Aguarda Peças", "Terminada", "Sem Reparação"})

        ' These tables are held in fields because the column set-ups hand them to Coluna as combo
        ' lists. They are read once, here, for the whole life of the form.
        dtDescritores = oDados.ListaDescritoresbyCodigo
        dtTecnicos = oDados.ListaTecnicosGrelha
        dtArmazens = oDados.ListaArmazens
        dtArtigos = oDados.ListaArtigosbyCodigo
        dtArtigosNome = oDados.ListaArtigosByNome
        dtUnidades = oDados.ListaUnidades
        dtFornec = oDados.ListaFornec

        iUserNivel = mySession.User_Nivel
        ' Index 0 is never used: Bt_Conf_Click reads these from 1.
        ReDim RegistosAApagar_Ope(0)
        ReDim RegistosAApagar_Mat(0)
        ReDim RegistosAApagar_Ext(0)
        ReDim ConsumosAApagar(0)
    End Sub

    Private Sub FrmAssistencia_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' For an existing order, calling Tb_Numero_Validating directly reuses the lookup that a
        ' typed number gets. The fresh CancelEventArgs passed to it is not looked at afterwards.
        If Not bNovaOrdem Then
            bAlterar = True
            Bt_Encerrar.Visible = True
            Tb_Numero.Text = inNumero
            Tb_Numero_Validating(Tb_Numero, New System.ComponentModel.CancelEventArgs)
        Else
            iEstado = 0
            lb_Estado.Text = "Pendente"
            Dtp_DtEntrada.Value = Today
            ' A new order binds each grid to the table read for number 0. Each ActGrelhaCampos
            ' call also hooks deletion tracking and the totals to the table it binds.
            ActGrelha(Grid_Opera, True, True, True)
            ActGrelhaCampos_Opera(Grid_Opera, oDados.LerOpera(0))
            ActGrelha(Grid_Materiais, True, True, True)
            ActGrelhaCampos_Materiais(Grid_Materiais, oDados.LerMaterial(0))
            ActGrelha(Grid_Externo, True, True, True)
            ActGrelhaCampos_Externo(Grid_Externo, oDados.LerServExterno(0))
            ' CalculaTotais runs once by hand here, because the RowChanged and RowDeleted handlers
            ' only fire on later changes.
            CalculaTotais()
            Tb_Cliente.Select()
        End If
    End Sub

    Private Sub FrmAssistencia_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While a grid is being edited Enter and Escape belong to the grid.
        If IgnoraKeyDown Then Exit Sub
        ' Enter moves to the next control and Escape to the previous one by sending Tab or
        ' Shift+Tab. SuppressKeyPress keeps the original key from reaching the focused control.
        If e.KeyData = Keys.Enter Then
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
        If e.KeyData = Keys.Escape Then
            e.SuppressKeyPress = True
            SendKeys.Send("+{TAB}")
        End If
    End Sub

    Private Sub Grelhas_Enter(sender As Object, e As EventArgs) Handles Grid_Opera.Enter, Grid_Materiais.Enter, Grid_Externo.Enter
        ' The three grids share this one flag, set on Enter and cleared on Leave, which
        ' FrmAssistencia_KeyDown checks first.
        IgnoraKeyDown = True
    End Sub

    Private Sub Grelhas_Leave(sender As Object, e As EventArgs) Handles Grid_Opera.Leave, Grid_Materiais.Leave, Grid_Externo.Leave
        IgnoraKeyDown = False
    End Sub

    Private Sub Tb_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Tb_Cliente.KeyPress
        ' A typed code is looked up when the box is left.
        bValidar = True
    End Sub

    ''' <summary>
    ''' Fills the client boxes from the client stored with order lNumero; with no row, every box
    ''' keeps its text. The postal description is looked up from the code just written, and cleared
    ''' when that code is unknown.
    ''' </summary>
    Private Sub LerCliente_ATI(ByVal lNumero As Long)
        Dim oData As DataTable = oDados.LerCliente_ATI(lNumero)
        If oData.Rows.Count > 0 Then
            Dim r As DataRow = oData.Rows(0)
            Tb_Cliente.Text = TransformaEmString(r("Cliente"))
            Tb_NomeCli.Text = TransformaEmString(r("Nome"))
            Tb_Morada.Text = TransformaEmString(r("Morada"))
            Tb_Locali.Text = TransformaEmString(r("Localida"))
            Tb_Postal.Text = TransformaEmString(r("CodPost"))
            Tb_TelCli.Text = TransformaEmString(r("Telefone"))
            Tb_Mail.Text = TransformaEmString(r("eMail"))
            Tb_NIF.Text = TransformaEmString(r("NIF"))
            tb_Contacto.Text = TransformaEmString(r("Contacto"))
            Dim oDataPostal As DataTable = oDados.LerPostal(Tb_Postal.Text)
            If oDataPostal.Rows.Count > 0 Then
                Desc_CPostal.Text = oDataPostal.Rows(0)("Descr").ToString
            Else
                Desc_CPostal.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' The three flags map to AllowNew, AllowRemove and AllowEdit. Column sorting is turned off, so
    ''' the user cannot re-order lines by clicking a header.
    ''' </summary>
    Sub ActGrelha(ByVal Grid As GridGroupingControl, ByVal bPodeAdicionar As Boolean, ByVal bPodeApagar As Boolean, ByVal bPodeEditar As Boolean)
        With Grid
            .GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Metro
            .Table.DefaultRecordRowHeight = 20
            .Table.DefaultColumnHeaderRowHeight = 20
            .TableOptions.AllowSortColumns = False
            .TableDescriptor.AllowEdit = bPodeEditar
            .TableDescriptor.AllowNew = bPodeAdicionar
            .TableDescriptor.AllowRemove = bPodeApagar
            .TopLevelGroupOptions.ShowCaption = False
            .BorderStyle = System.Windows.Forms.BorderStyle.None
        End With
    End Sub

    ''' <summary>Width and header of a column; an empty header hides it.</summary>
    Private Sub Coluna(ByVal Grid As GridGroupingControl, ByVal sNome As String, ByVal iLargura As Integer, ByVal sTitulo As String,
                       Optional ByVal bSoLeitura As Boolean = False, Optional ByVal dtLista As DataTable = Nothing)
        ' Removing a name only from VisibleColumns keeps the field in the bound table. So the
        ' hidden Id still travels with each row, and AApagar can read it.
        If sTitulo = "" Then
            Grid.TableDescriptor.VisibleColumns.Remove(sNome)
            Exit Sub
        End If
        With Grid.TableDescriptor.Columns(sNome)
            .Width = iLargura
            .HeaderText = sTitulo
            .ReadOnly = bSoLeitura
            ' A lookup table turns the cell into a combo whose stored and shown values are both
            ' the table's first column, so the user picks a code rather than a name.
            If dtLista IsNot Nothing Then
                .Appearance.AnyRecordFieldCell.DataSource = dtLista
                .Appearance.AnyRecordFieldCell.ValueMember = dtLista.Columns(0).ColumnName
                .Appearance.AnyRecordFieldCell.DisplayMember = dtLista.Columns(0).ColumnName
                .Appearance.AnyRecordFieldCell.CellType = "ComboBox"
            End If
        End With
    End Sub

    ''' <summary>
    ''' Each call adds a RowDeleting handler and, through SegueTotais, two more handlers to dt. It
    ''' must therefore run once per table, or deletions and totals would be handled more than once.
    ''' </summary>
    Private Sub ActGrelhaCampos_Opera(ByVal Grid As GridGroupingControl, ByVal dt As DataTable)
        Grid.DataSource = dt
        Coluna(Grid, "Data", 0, "")
        Coluna(Grid, "Id", 0, "")
        Coluna(Grid, "Descritor", 110, "Descritor", False, dtDescritores)
        Coluna(Grid, "Descritivo", 300, "Descritivo")
        Coluna(Grid, "Qtd", 70, "Qtd")
        Coluna(Grid, "PUnitario", 80, "P.Unitário")
        Coluna(Grid, "Desconto", 70, "Desc.%")
        Coluna(Grid, "Tecnico", 100, "Técnico", False, dtTecnicos)
        Coluna(Grid, "Faturar", 60, "Faturar")
        Coluna(Grid, "PCusto", 80, "P.Custo")
        ' AApagar's result is discarded here; for labour lines only the Id list matters.
        AddHandler dt.RowDeleting, Sub(s, a) AApagar(RegistosAApagar_Ope, a.Row)
        SegueTotais(dt)
    End Sub

    Private Sub ActGrelhaCampos_Materiais(ByVal Grid As GridGroupingControl, ByVal dt As DataTable)
        Grid.DataSource = dt
        Coluna(Grid, "Id", 0, "")
        Coluna(Grid, "Arm", 70, "Armazém", False, dtArmazens)
        Coluna(Grid, "Artigo", 110, "Artigo", False, dtArtigos)
        ' With bar codes off, the column gets an empty title, and Coluna hides it.
        Coluna(Grid, "Barras", 100, If(bBarras, "Cod.Barras", ""))
        Coluna(Grid, "Nome", 250, "Descrição", True)
        Coluna(Grid, "Qtd", 70, "Qtd")
        Coluna(Grid, "Unidade", 60, "Un.", False, dtUnidades)
        Coluna(Grid, "PUnitario", 80, "P.Unitário")
        Coluna(Grid, "Desconto", 70, "Desc.%")
        Coluna(Grid, "Faturar", 60, "Faturar")
        Coluna(Grid, "PCusto", 80, "P.Custo")
        Coluna(Grid, "DocConsumo", 150, "Doc.Consumo", True)
        Coluna(Grid, "Alterado", 0, "")
        ' When a stored material line is removed, its DocConsumo is placed at the same index as
        ' its Id, so ConsumosAApagar(k) belongs to RegistosAApagar_Mat(k). Resizing to the Id
        ' list's upper bound keeps both arrays the same length. A line with Id 0 records nothing
        ' in either array.
        AddHandler dt.RowDeleting, Sub(s, a)
                                       If AApagar(RegistosAApagar_Mat, a.Row) Then
                                           ReDim Preserve ConsumosAApagar(UBound(RegistosAApagar_Mat))
                                           ConsumosAApagar(UBound(ConsumosAApagar)) = TransformaEmString(a.Row("DocConsumo"))
                                       End If
                                   End Sub
        SegueTotais(dt)
    End Sub

    Private Sub ActGrelhaCampos_Externo(ByVal Grid As GridGroupingControl, ByVal dt As DataTable)
        Grid.DataSource = dt
        Coluna(Grid, "Id", 0, "")
        Coluna(Grid, "Data", 0, "")
        Coluna(Grid, "Fornec", 90, "Fornecedor", False, dtFornec)
        Coluna(Grid, "Nome", 200, "Nome", True)
        Coluna(Grid, "Descritor", 110, "Descritor", False, dtDescritores)
        Coluna(Grid, "Descritivo", 250, "Descritivo")
        Coluna(Grid, "Valor", 80, "Valor")
        Coluna(Grid, "ValorCusto", 80, "Valor Custo")
        Coluna(Grid, "Faturar", 60, "Faturar")
        AddHandler dt.RowDeleting, Sub(s, a) AApagar(RegistosAApagar_Ext, a.Row)
        SegueTotais(dt)
    End Sub

    ''' <summary>A removed line already stored is listed for deletion when the order is saved.</summary>
    Private Function AApagar(ByRef vRegistos() As Long, ByVal oLinha As DataRow) As Boolean
        ' An Id that converts to 0 has nothing stored to delete, so the array is left as it is and
        ' False is returned. Otherwise the array grows by one, so from ReDim (0) the first Id
        ' lands at index 1, then 2, and so on.
        Dim lId As Long = TransformaEmLong(oLinha("Id"))
        If lId = 0 Then Return False
        ReDim Preserve vRegistos(UBound(vRegistos) + 1)
        vRegistos(UBound(vRegistos)) = lId
        Return True
    End Function

    ' The totals follow every change of a line.
    Private Sub SegueTotais(ByVal dt As DataTable)
        ' RowChanged covers added and edited rows, and RowDeleted covers removed ones. Being
        ' DataTable events, they also fire for changes made in code, not only in the grid.
        AddHandler dt.RowChanged, Sub(s, a) CalculaTotais()
        AddHandler dt.RowDeleted, Sub(s, a) CalculaTotais()
    End Sub

    ''' <summary>
    ''' The "Valores" tab, by the rules of Cl_Dados.LerAssFatCustos: a line sells Qtd × PUnitario ×
    ''' (1 − Desconto/100), rounded to 2 with halves away from zero as SQL's round does, when Faturar;
    ''' labour and materials cost Qtd × PCusto; an outside service sells Valor and costs ValorCusto
    ''' when Faturar.
    ''' </summary>
    Private Sub CalculaTotais()
        ' Reading the records ends a line being edited, which runs CalculaTotais for that change
        ' first; so they are all read before the totals start.
        Dim oOpera = Grid_Opera.Table.Records, oMateriais = Grid_Materiais.Table.Records, oExternos = Grid_Externo.Table.Records
        ' The sale adds up over all three grids into a local. The three cost totals are form
        ' fields, so they are reset here before summing.
        Dim dVenda As Decimal = 0
        dTotalMao = 0
        dTotalMat = 0
        dTotalExterno = 0
        ' Labour and material lines share one loop because both carry Qtd, PUnitario, Desconto,
        ' PCusto and Faturar; the collection a line comes from picks its cost total. Example: Qtd
        ' 2, PUnitario 12.50, Desconto 10 sells 22.50, while Qtd 1, PUnitario 0.25, Desconto 50
        ' gives 0.125, which rounds to 0.13.
        For Each oRecords In {oOpera, oMateriais}
            For i = 0 To oRecords.Count - 1
                Dim r = oRecords(i)
                Dim dQtd As Decimal = TransformaEmDouble(r.GetValue("Qtd"))
                ' Any non-zero Faturar counts as billed. The cost below is added whether or not
                ' the line is billed.
                If TransformaEmDouble(r.GetValue("Faturar")) <> 0 Then
                    dVenda += Math.Round(dQtd * CDec(TransformaEmDouble(r.GetValue("PUnitario"))) * (1 - CDec(TransformaEmDouble(r.GetValue("Desconto"))) / 100), 2, MidpointRounding.AwayFromZero)
                End If
                Dim dCusto As Decimal = Math.Round(dQtd * CDec(TransformaEmDouble(r.GetValue("PCusto"))), 2, MidpointRounding.AwayFromZero)
                If oRecords Is oOpera Then dTotalMao += dCusto Else dTotalMat += dCusto
            Next
        Next
        ' An outside service adds to both the sale and the cost only when Faturar is set, unlike
        ' labour and materials, whose cost always counts.
        For i = 0 To oExternos.Count - 1
            Dim r = oExternos(i)
            If TransformaEmDouble(r.GetValue("Faturar")) <> 0 Then
                dVenda += CDec(TransformaEmDouble(r.GetValue("Valor")))
                dTotalExterno += CDec(TransformaEmDouble(r.GetValue("ValorCusto")))
            End If
        Next
        dTotalAssist = dVenda
        Dim dCustoTotal As Decimal = dTotalMao + dTotalMat + dTotalExterno
        ' VAT is dIva23 per cent of the whole sale, rounded once on the total rather than per
        ' line.
        Dim dIva As Decimal = Math.Round(dVenda * dIva23 / 100, 2, MidpointRounding.AwayFromZero)
        Dim dMargem As Decimal = dVenda - dCustoTotal
        Tb_Mao.Text = dTotalMao.ToString("n2")
        Tb_Mat.Text = dTotalMat.ToString("n2")
        Tb_SerExterno.Text = dTotalExterno.ToString("n2")
        Tb_TotalCusto.Text = dCustoTotal.ToString("n2")
        Tb_ValorInt.Text = dVenda.ToString("n2")
        Tb_IvaInt.Text = dIva.ToString("n2")
        Tb_TotalInt.Text = (dVenda + dIva).ToString("n2")
        Tb_MrgValor.Text = dMargem.ToString("n2")
        ' Both margins are guarded against a zero divisor and show 0.00 in that case. Example: a
        ' sale of 150 and a cost of 100 give a margin of 50, which is 50.00 on cost and 33.33 on
        ' sale.
        Tb_MrgCusto.Text = If(dCustoTotal = 0, 0D, Math.Round(dMargem / dCustoTotal * 100, 2)).ToString("n2")
        Tb_MrgVenda.Text = If(dVenda = 0, 0D, Math.Round(dMargem / dVenda * 100, 2)).ToString("n2")
    End Sub

    ''' <summary>Lists each material line, without a consumption document, that lacks stock.</summary>
    Private Sub TestaStock(ByRef sMsg As String)
        ' sMsg is only appended to, one line per short article, so the caller can tell from
        ' whether it grew. Lines with no article, or already consumed, are skipped.
        Dim oRecords = Grid_Materiais.Table.Records
        For i = 0 To oRecords.Count - 1
            Dim r = oRecords(i)
            If IsDBNull(r.GetValue("Artigo")) OrElse TransformaEmString(r.GetValue("DocConsumo")) > "" Then Continue For
            Dim dt As DataTable = oDados.LerArtArm(r.GetValue("Artigo").ToString, r.GetValue("Arm").ToString)
            ' An article with no row for that warehouse counts as stock 0, so any positive Qtd is
            ' reported. Each line is tested on its own: two lines of one article and warehouse are
            ' each compared with the full stock.
            Dim dStock As Double = If(dt.Rows.Count > 0, TransformaEmDouble(dt.Rows(0)("Stock")), 0)
            If dStock < TransformaEmDouble(r.GetValue("Qtd")) Then
                sMsg = sMsg & r.GetValue("Artigo").ToString & " - Armazém " & r.GetValue("Arm").ToString & vbCrLf
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates an internal consumption document for each material line that has none, and puts its
    ''' reference TpDoc/Serie/Numero/Setor at the line's index of vNumDoc; a line keeps the document
    ''' it has. A failure adds the article and the reason to vTipoDoc from index 1.
    ''' </summary>
    Private Sub GravaConsumos(ByRef vNumDoc() As String, ByRef vTipoDoc() As String)
        Dim oRecords = Grid_Materiais.Table.Records
        ' vNumDoc gets one slot per material record, index for index with the grid. Math.Max keeps
        ' a single slot when the grid is empty.
        ReDim vNumDoc(Math.Max(oRecords.Count - 1, 0))
        For i = 0 To oRecords.Count - 1
            Dim r = oRecords(i)
            vNumDoc(i) = TransformaEmString(r.GetValue("DocConsumo"))
            ' A line that already has a document keeps its reference. A line with no article, or a
            ' Qtd of 0 or less, gets no document, and its slot stays as read.
            If vNumDoc(i) > "" OrElse IsDBNull(r.GetValue("Artigo")) OrElse TransformaEmDouble(r.GetValue("Qtd")) <= 0 Then Continue For
            mDocCom = New DocumentoComercial(Variaveis.mApiXGCO)
            ' Inserir gets the CI type, series and sector read in Load, plus the line's warehouse,
            ' article and quantity as Decimal.
            Dim tResult = mDocCom.Inserir(sTpDocCIN, sSerieCIN, sSetor, r.GetValue("Arm").ToString, r.GetValue("Artigo").ToString, CDec(TransformaEmDouble(r.GetValue("Qtd"))))
            If tResult.Sucesso Then
                ' The parts are joined as TpDoc/Serie/Numero/Setor: type T, series S, number 15
                ' and sector 2 give "T/S/15/2". bt_Anular_Click splits this on "/" and uses parts
                ' 0, 3, 1, 2, so the part order must not change.
                vNumDoc(i) = sTpDocCIN & "/" & sSerieCIN & "/" & tResult.Numero & "/" & sSetor
            Else
                ' A failure is collected instead of stopping the loop, so later lines still get
                ' their documents. The failed line's slot keeps its empty reference.
                ReDim Preserve vTipoDoc(UBound(vTipoDoc) + 1)
                vTipoDoc(UBound(vTipoDoc)) = r.GetValue("Artigo").ToString & " - " & tResult.Mensagem
            End If
        Next
    End Sub

    Private Sub tb_Equip_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tb_Equip.Validating
        ' An empty code leaves bNovoEquip and the description boxes as they were.
        If tb_Equip.Text = "" Then Exit Sub
        Dim oEquipa As DataTable = oDados.LerEquipamento(tb_Equip.Text)
        If oEquipa.Rows.Count > 0 Then
            tb_DescrEquip.Text = TransformaEmString(oEquipa.Rows(0)("Descr"))
            Tb_Marca.Text = TransformaEmString(oEquipa.Rows(0)("Marca"))
            Tb_Modelo.Text = TransformaEmString(oEquipa.Rows(0)("Modelo"))
            bNovoEquip = False
        Else
            ' Bt_Conf_Click inserts an equipment it does not know.
            bNovoEquip = True
        End If
    End Sub

    Private Sub bt_Equip_Click(sender As Object, e As EventArgs) Handles bt_Equip.Click
        Dim oListas As New cl_Listas
        Dim sEquip As String = oListas.ListaEquipamentos()
        ' An empty choice leaves the box untouched. A chosen code is validated at once, so the
        ' description, make and model fill without leaving the box.
        If sEquip > "" Then
            tb_Equip.Text = sEquip
            tb_Equip_Validating(tb_Equip, New System.ComponentModel.CancelEventArgs)
        End If
        tb_Equip.Select()
        oListas = Nothing
    End Sub

    ''' <summary>A Portuguese NIF: 9 digits, the last a mod-11 check of the other eight.</summary>
    Public Shared Function NIFValido(ByVal sNIF As String) As Boolean
        ' Weights 9 down to 2 apply to the first eight digits. Example: 123456789 gives
        ' 9+16+21+24+25+24+21+16 = 156; 156 Mod 11 = 2, and 11 − 2 = 9, which matches the last
        ' digit, so it is valid.
        If Len(sNIF) <> 9 OrElse Not sNIF.All(Function(c) Char.IsDigit(c)) Then Return False
        Dim iSoma As Integer = 0
        For i = 0 To 7
            iSoma += Val(sNIF(i)) * (9 - i)
        Next
        ' Mod binds tighter than subtraction, so this is 11 − (iSoma Mod 11). Remainders 0 and 1
        ' give 11 and 10, which both become check digit 0.
        Dim iControlo As Integer = 11 - iSoma Mod 11
        If iControlo >= 10 Then iControlo = 0
        Return iControlo = Val(sNIF(8))
    End Function

    Private Sub Tb_NIF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Tb_NIF.Validating
        ' An empty NIF, and the value NIFCF, pass without the check. Setting Cancel keeps the
        ' focus in the box until the NIF is valid or emptied.
        If Tb_NIF.Text = "" Or Tb_NIF.Text = NIFCF Then Exit Sub
        If Not NIFValido(Tb_NIF.Text) Then
            MsgBox("NIF inválido!", MsgBoxStyle.Information, "Assistências")
            e.Cancel = True
        End If
    End Sub

    Private Sub bt_Anular_Click(sender As Object, e As EventArgs) Handles bt_Anular.Click
        ' Only a stored order can be voided; a new order or an empty number does nothing.
        If bNovaOrdem Or Tb_Numero.Text = "" Then Exit Sub
        If MsgBox("Confirma a anulação da Assistência? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Assistências") = MsgBoxResult.Yes Then
            ' The order's lines go with it, all or none.
            Dim lNumero As Long = TransformaEmLong(Tb_Numero.Text)
            Dim sqlLista As New List(Of String)
            ' Labour, material and outside-service deletions are only gathered into sqlLista here.
            ' They run together later, in GravaemTransacao.
            For Each r As DataRow In oDados.LerOpera(lNumero).Rows : oDados.PreparaApagarLinhaOpera(TransformaEmLong(r("Id")), sqlLista) : Next
            For Each r As DataRow In oDados.LerMaterial(lNumero).Rows
                oDados.PreparaApagarLinhaMat(TransformaEmLong(r("Id")), sqlLista)
                ' a consumed line's document is deleted, as Bt_Conf_Click does, so its stock returns
                If TransformaEmString(r("DocConsumo")) > "" Then
                    Dim vDoc() As String = Split(TransformaEmString(r("DocConsumo")), "/")
                    mDocCom = New DocumentoComercial(Variaveis.mApiXGCO)
                    ' Delete runs here, before GravaemTransacao, with the stored reference split
                    ' back into type, sector, series and number: parts 0, 3, 1 and 2 of the form
                    ' GravaConsumos writes.
                    mDocCom.Delete(vDoc(0), vDoc(3), vDoc(1), vDoc(2))
                End If
            Next
            For Each r As DataRow In oDados.LerServExterno(lNumero).Rows : oDados.PreparaApagarLinhaExt(TransformaEmLong(r("Id")), sqlLista) : Next
            ' AndAlso stops at the first step that returns False, so the order and its client
            ' record are voided only after the lines are deleted. Success closes the form through
            ' bt_sair_Click.
            If oDados.GravaemTransacao(sqlLista) AndAlso oDados.AnulaAssistencia(lNumero) AndAlso oDados.AnulaCliente_ATI(lNumero) Then
                bt_sair_Click(sender, e)
            Else
                MsgBox("Erro na anulação da Assistência!", MsgBoxStyle.Critical, "Assistências")
            End If
        End If
    End Sub

    Private Sub Bt_Encerrar_Click(sender As Object, e As EventArgs) Handles Bt_Encerrar.Click
        ' No selection does nothing. Otherwise the chosen state becomes iEstado and is saved
        ' through Bt_Conf_Click, and bAvisaCliente makes the form offer the e-mail when it closes.
        If cb_Estado.SelectedIndex < 0 Then Exit Sub
        iEstado = cb_Estado.SelectedIndex
        bAvisaCliente = True
        Bt_Conf_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Set only by Bt_Encerrar_Click and read when the form closes.
    ''' </summary>
    Private bAvisaCliente As Boolean

    Private Sub FrmAssistencia_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' AvisaCliente reads the order back from the database, so it acts on the state that was
        ' stored, not on what the boxes show.
        If bAvisaCliente Then AvisaCliente()
    End Sub

    ''' <summary>
    ''' Once the order is stored as ended, a client with an e-mail address may be told by e-mail,
    ''' with the EMAIL_Clientes settings of FrmParametros and the SMTP settings of FrmConfigMail.
    ''' </summary>
    Private Sub AvisaCliente()
        Dim oData As DataTable = oDados.LerOrdemCab(TransformaEmLong(Tb_Numero.Text))
        ' A missing order, any stored state other than 3, or an empty e-mail box ends here without
        ' asking the user.
        If oData.Rows.Count = 0 OrElse TransformaEmInteiro(oData.Rows(0)("Estado")) <> 3 OrElse Tb_Mail.Text = "" Then Exit Sub
        If MsgBox("Pretende avisar o cliente por e-mail?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Assistências") <> MsgBoxResult.Yes Then Exit Sub
        Dim Ini As New Geral.ini
        Ini.FicheiroIni = mySession.FicheiroIni
        Dim sPara As String = Tb_Mail.Text
        Dim sParaTambem As String = Ini.Ler("EMAIL_Clientes", "Para", False)
        ' Extra addresses from the ini are joined to the client's address with a semicolon.
        If sParaTambem > "" Then sPara = sPara & ";" & sParaTambem
        ' The body is HTML, so the line breaks in Trabalhos are turned into <br>, and the subject
        ' is the ini's Assunto followed by the order number.
        Dim sTexto As String = "Assistência número " & Tb_Numero.Text & "<br>" &
            "Equipamento: " & tb_Equip.Text & " - " & tb_DescrEquip.Text & "<br>" &
            "Trabalhos: " & Replace(TransformaEmString(oData.Rows(0)("Trabalhos")), vbCrLf, "<br>")
        Dim sErro As String = ""
        Dim oMail As New Cl_EnviarMail
        ' UsaTls is passed as "1" only when the ini holds exactly "1"; any other value, including
        ' an empty one, gives "0". Any send errors come back in sErro.
        Dim bOk As Boolean = oMail.Enviar(Ini.Ler("EMAIL_Clientes", "Remetente", False), sPara,
            Ini.Ler("EMAIL_Clientes", "Assunto", False) & " " & Tb_Numero.Text, sTexto,
            Ini.Ler("EMAIL_Clientes", "CC", False), Ini.Ler("EMAIL_Clientes", "BCC", False), sErro,
            Ini.Ler("SMTP", "Conta", False), Ini.Ler("SMTP", "Password", False), Ini.Ler("SMTP", "Porta", False),
            Ini.Ler("SMTP", "Servidor", False), "", If(Ini.Ler("SMTP", "UsaTls", False) = "1", "1", "0"))
        ' An error text is shown even when Enviar reports success.
        If Not bOk Or sErro > "" Then MsgBox(sErro, MsgBoxStyle.Critical, "Assistências")
    End Sub
End Class
