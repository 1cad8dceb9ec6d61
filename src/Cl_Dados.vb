''' <summary>
''' Builds the SQL text for repair orders, their lines, the order's client data and equipment, and
''' for the lookup tables it reads, then runs it through Geral.AcessoDados using the connection
''' string held in mySession. The read methods build a query, pass it to DataTable_Get and return
''' the resulting table. The Anula methods and ApagarParametros run a single DELETE at once through
''' ExecutaSql. The Prepara methods execute nothing: they append INSERT, UPDATE or DELETE statements
''' to a list owned by the caller. GravaemTransacao later passes that whole list to
''' ExecutaSqlEmTransacao in one call, so every Prepara call for a save must come before it. Text
''' values go through TextoSql, the one run-time column name goes through NomeColunaSql, and whole
''' numbers are concatenated as digits, while decimals have their commas turned into points.
''' </summary>
Public Class Cl_Dados

    ''' <summary>
    ''' Makes a value fit inside a quoted SQL literal. Nothing and DBNull become an empty string,
    ''' and anything else is converted with CStr and has each single quote doubled, so Rua d'Ouro
    ''' becomes Rua d''Ouro. It adds no surrounding quotes, since every caller writes its own.
    ''' Because a null becomes '', the Prepara methods write an empty string, not NULL, for text
    ''' columns whose row value is DBNull.
    ''' </summary>
    Private Function TextoSql(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
        Return Replace(CStr(valor), "'", "''")
    End Function

    ''' <summary>
    ''' Wraps a column name chosen at run time in SQL Server square brackets. Nothing counts as
    ''' empty, outer spaces are trimmed and each ] is doubled, so " Obs]1 " becomes [Obs]]1]. Only
    ''' LerCampoLivreCliente uses it.
    ''' </summary>
    Private Function NomeColunaSql(ByVal nome As String) As String
        If nome Is Nothing Then nome = ""
        Return "[" & nome.Trim().Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Lists users as Código and Nome, sorted by name. This is the pattern every reader here
    ''' follows: create a fresh Geral.AcessoDados, set ConectionString from mySession before any
    ''' call, return whatever DataTable_Get gives back, and clear the local reference afterwards.
    ''' </summary>
    Public Function ListaTecnicos() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT CodUtil AS Código, "
        sSql = sSql & " Nome "
        sSql = sSql & " FROM isi_Utilizadores order by Nome "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing

        Return dt
    End Function

    ''' <summary>
    ''' Returns every column of the ERP client whose Codigo equals sCodigo, compared as a Unicode
    ''' literal (N'...'). Nothing is treated as an empty code, and no match gives an empty table.
    ''' </summary>
    Public Function LerCliente(ByVal sCodigo As String) As DataTable
        Dim sSql As String = "SELECT * "

        sSql = sSql & " From Clientes"
        sSql = sSql & " WHERE (Codigo = N'" & TextoSql(sCodigo) & "'  )"
        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing

        Return dt
    End Function

    ''' <summary>
    ''' Same lookup as LerCliente, against the supplier table Fornec.
    ''' </summary>
    Public Function LerFornecedor(ByVal sCodigo As String) As DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT * "
        sSql &= " From Fornec"
        sSql = sSql & " WHERE (Codigo = N'" & TextoSql(sCodigo) & "'  )"
        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing

        Return dt
    End Function

    ''' <summary>
    ''' Codigo&gt;'' leaves out clients with an empty code. Rows with a NULL code also fail that
    ''' comparison, so only coded clients are listed. NContrib is exposed under the name NIF.
    ''' </summary>
    Public Function ListaClientes() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT Codigo AS Código, "
        sSql = sSql & " Nome AS Nome, NContrib as NIF "
        sSql = sSql & " FROM Clientes where Codigo>'' Order by Codigo "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString
        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing

        Return dt
    End Function

    ''' <summary>
    ''' Returns at most one row. Its presence alone tells the caller that
    ''' isi_ELBEREN_ArquivoFicheiros holds at least one entry for the entity, and an empty table
    ''' means none. This comparison uses a plain literal, without the N prefix.
    ''' </summary>
    Public Function TemArquivo(ByVal sCodEntidade As String) As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT Top 1 CodEntidade "
        sSql &= "From isi_ELBEREN_ArquivoFicheiros "
        sSql = sSql & " WHERE (CodEntidade = '" & TextoSql(sCodEntidade) & "') "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Reads serial, description, brand and model of the single equipment whose NS equals sCodigo.
    ''' </summary>
    Public Function LerEquipamento(ByVal sCodigo As String) As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT e.NS,e.Descr,e.Marca,e.Modelo "
        sSql &= "From isi_ELBEREN_Equipamentos as e "
        sSql = sSql & " WHERE (e.NS = N'" & TextoSql(sCodigo) & "')"
        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Deletes the equipment with serial sCodigo immediately, outside any statement list, and
    ''' returns ExecutaSql's result unchanged.
    ''' </summary>
    Public Function AnulaEquipamento(ByVal sCodigo As String) As Boolean
        Dim sql As String = String.Empty
        Dim Sucesso As Boolean = False

        sql = "DELETE FROM isi_ELBEREN_Equipamentos WHERE (NS = N'" & TextoSql(sCodigo) & "')"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Sucesso = cDados.ExecutaSql(sql)
        cDados = Nothing

        Return Sucesso
    End Function

    ''' <summary>
    ''' Passes dtIn and a SELECT for the equipment with serial sCodigo to DataTable_Set and returns
    ''' its result. How the rows are written is decided there; this method only supplies the table
    ''' and key through the query text, so sCodigo must match the rows in dtIn. Unlike the readers,
    ''' it leaves the AcessoDados reference uncleared.
    ''' </summary>
    Public Function GravaEquipamento(ByVal dtIn As DataTable, ByVal sCodigo As String) As Boolean
        Dim sql As String = String.Empty
        Dim Sucesso As Boolean = False

        sql = "SELECT * "
        sql &= "From isi_ELBEREN_Equipamentos "
        sql = sql & " WHERE (NS = N'" & TextoSql(sCodigo) & "')"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Sucesso = cDados.DataTable_Set(dtIn, sql)
        Return Sucesso
    End Function

    ''' <summary>
    ''' Lists serials as NoSérie with their description, ordered by serial.
    ''' </summary>
    Public Function ListaEquipamentos() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT e.NS AS NoSérie, "
        sSql = sSql & " e.Descr AS Descrição"
        sSql = sSql & " FROM isi_ELBEREN_Equipamentos as e  Order by e.NS "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString
        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Descriptors and articles share the Artigos table. ArtouDes=-1 marks a descriptor, and only
    ''' rows with Inactivo=0 are kept.
    ''' </summary>
    Public Function ListaDescritoresbyCodigo() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT Codigo as 'Descritor', "
        sSql = sSql & " Nome as 'Descrição' "
        sSql = sSql & " FROM Artigos  "
        sSql = sSql & " where ArtouDes=-1 and Inactivo=0 Order by Codigo"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString
        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' The complement of ListaDescritoresbyCodigo: rows with ArtouDes&lt;&gt;-1 and Inactivo=0,
    ''' with Abrev added.
    ''' </summary>
    Public Function ListaArtigosbyCodigo() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT Codigo as 'Artigo', "
        sSql = sSql & " Nome as 'Descrição',Abrev as 'Abrev.' "
        sSql = sSql & " FROM Artigos  "
        sSql = sSql & " where ArtouDes<>-1 and Inactivo=0 Order by Codigo"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString
        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Uses an inner join, so a barcode whose Artigo has no row in Artigos is left out. The list is
    ''' ordered by barcode.
    ''' </summary>
    Public Function ListaBarras() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT b.Codigo as 'Barras', "
        sSql = sSql & " a.Nome as 'Descrição', a.Abrev as 'Abrev.' "
        sSql = sSql & " FROM cBarras as b inner join Artigos as a ON a.Codigo=b.Artigo"
        sSql = sSql & " Order by b.Codigo"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString
        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Lists only suppliers with Inactivo=0, ordered by code.
    ''' </summary>
    Public Function ListaFornec() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT Codigo as 'Código', "
        sSql = sSql & " Nome "
        sSql = sSql & " FROM Fornec  "
        sSql = sSql & " where Inactivo=0 Order by Codigo"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString
        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Returns the operation lines of order lOrdem. lOrdem is a Long concatenated as digits, so it
    ''' needs no quoting. An order with no lines gives an empty table.
    ''' </summary>
    Public Function LerOpera(ByVal lOrdem As Long) As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT o.Data,o.Id,o.Descritor as Descritor,o.Descritivo,o.Qtd,o.PUnitario,o.Desconto,o.Tecnico,o.Faturar,o.PCusto "
        sSql = sSql & " FROM isi_ELBEREN_Ordens_Opera as o "
        sSql = sSql & " where  o.NoOrdem=" & lOrdem & " "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString
        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Returns the material lines joined to Artigos for the article name, so a line whose article
    ''' is missing from Artigos is not returned. Barras ('') and Alterado (0) are constant columns,
    ''' added only so the returned table already has those columns.
    ''' </summary>
    Public Function LerMaterial(ByVal lOrdem As Long) As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT o.Id,o.Arm,o.Artigo,'' as Barras,a.Nome,o.Qtd,o.Unidade,o.PUnitario,o.Desconto,o.Faturar,o.PCusto,o.DocConsumo,0 as Alterado "
        sSql = sSql & " FROM isi_ELBEREN_Ordens_Mat as o Inner join Artigos as a ON a.Codigo=o.Artigo"
        sSql = sSql & " where  o.NoOrdem=" & lOrdem & " "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString
        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Returns the external-service lines of order lOrdem with the supplier name. The inner join
    ''' drops any line whose Fornec has no row in Fornec.
    ''' </summary>
    Public Function LerServExterno(ByVal lOrdem As Long) As DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT s.Id,s.Data,s.Fornec,f.Nome,s.Descritor,s.Descritivo,s.Valor,s.ValorCusto,s.Faturar"
        sSql = sSql & " FROM isi_ELBEREN_ServicoExterno as s "
        sSql = sSql & " inner Join Fornec as f ON f.Codigo=s.Fornec"
        sSql = sSql & " where  s.NoOrdem=" & lOrdem & " "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString
        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Deletes every parameter row with this Numero straight away and returns ExecutaSql's result.
    ''' </summary>
    Public Function ApagarParametros(ByVal iNumero As Short) As Boolean
        Dim sql As String = String.Empty
        Dim Sucesso As Boolean = False

        sql = "DELETE FROM isi_ELBEREN_Parametros WHERE Numero = " & iNumero & " "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Sucesso = cDados.ExecutaSql(sql)
        cDados = Nothing

        Return Sucesso
    End Function

    ''' <summary>
    ''' Works like GravaEquipamento for the parameter set iNumero: the SELECT names the table and
    ''' the Numero that the rows of dtIn belong to, and DataTable_Set does the writing.
    ''' </summary>
    Public Function EscreverParametros(ByVal dtIn As DataTable, ByVal iNumero As Short) As Boolean
        Dim sql As String = String.Empty
        Dim Sucesso As Boolean = False
        sql = "SELECT * "
        sql &= "From isi_ELBEREN_Parametros "
        sql = sql & " WHERE Numero = " & iNumero & " "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Sucesso = cDados.DataTable_Set(dtIn, sql)
        Return Sucesso
    End Function

    ''' <summary>
    ''' Reads all columns of the parameter rows for Numero iNumero. No rows gives an empty table.
    ''' </summary>
    Public Function LerParametros(ByVal iNumero As Short) As DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT * "
        sSql = sSql & "From isi_ELBEREN_Parametros"
        sSql = sSql & " WHERE Numero = " & iNumero & " "
        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Same rows and order as ListaTecnicos, under the column names CodResol and NomeResol.
    ''' </summary>
    Public Function ListaTecnicosAtr() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT CodUtil AS CodResol, "
        sSql = sSql & " Nome as NomeResol "
        sSql = sSql & " FROM isi_Utilizadores order by Nome "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString
        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Same columns as ListaTecnicos, but ordered by user code instead of name.
    ''' </summary>
    Public Function ListaTecnicosGrelha() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT CodUtil AS Código, "
        sSql = sSql & " Nome  "
        sSql = sSql & " FROM isi_Utilizadores order by CodUtil "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Lists warehouses as Código and Nome, ordered by code.
    ''' </summary>
    Public Function ListaArmazens() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT Codigo AS Código, "
        sSql = sSql & " Nome  "
        sSql = sSql & " FROM Armazens order by Codigo "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Lists units as Código and Descrição, ordered by code.
    ''' </summary>
    Public Function ListaUnidades() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT Cod AS Código, "
        sSql = sSql & " Descr as 'Descrição'  "
        sSql = sSql & " FROM Unid order by Cod "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Reads every column of the article whose Codigo equals sArt.
    ''' </summary>
    Public Function LerArtigo(ByVal sArt As String) As DataTable
        Dim sSql As String = String.Empty
        sSql = "Select  * "
        sSql = sSql & " From Artigos As a "
        sSql = sSql & " where a.Codigo='" & TextoSql(sArt) & "' "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Reads every column of the warehouse whose Codigo equals sArm.
    ''' </summary>
    Public Function LerArmazem(ByVal sArm As String) As DataTable
        Dim sSql As String = String.Empty
        sSql = "Select  * "
        sSql = sSql & " From Armazens As a "
        sSql = sSql & " where a.Codigo='" & TextoSql(sArm) & "' "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Reads the user row whose CodUtil equals sTec.
    ''' </summary>
    Public Function LerTecnico(ByVal sTec As String) As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT * "
        sSql = sSql & " FROM isi_Utilizadores Where CodUtil='" & TextoSql(sTec) & "'  "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Returns the ArtArm row for one article in one warehouse. Both keys must match, so an empty
    ''' table means that pair has no row.
    ''' </summary>
    Public Function LerArtArm(ByVal sArt As String, ByVal sArm As String) As DataTable
        Dim sSql As String = String.Empty
        sSql = "Select  * "
        sSql = sSql & " From ArtArm As a "
        sSql = sSql & " where a.Artigo='" & TextoSql(sArt) & "' and a.Armazem='" & TextoSql(sArm) & "' "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing

        Return dt
    End Function

    ''' <summary>
    ''' Reads the unit whose Cod equals sUn.
    ''' </summary>
    Public Function LerUnidade(ByVal sUn As String) As DataTable
        Dim sSql As String = String.Empty
        sSql = "Select  * "
        sSql = sSql & " From Unid  "
        sSql = sSql & " where Cod='" & TextoSql(sUn) & "' "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing

        Return dt
    End Function

    ''' <summary>
    ''' Returns a filtered order listing. The date range is always applied: sDataI and sDataF go
    ''' through CONVERT style 102, the ANSI yyyy.mm.dd form, and both ends are inclusive on o.Data.
    ''' Every other filter is optional and is appended with AND only when it is set.
    ''' </summary>
    Public Function LerOrdens(ByVal iEstado As Short, ByVal sDataI As String, ByVal sDataF As String, ByVal lNumero As Long, _
                             ByVal sCli As String, ByVal sTec As String, ByVal sLocal As String, ByVal sRef As String, ByVal sEquip As String, ByVal sModelo As String) As DataTable
        Dim sSql As String = String.Empty

        ' Garantia, Prioridade and Estado are turned into labels by CASE, with Prioridade and
        ' Estado compared with quoted digits. A code outside the listed values gives NULL in the
        ' label column.
        sSql &= " Select o.NoOrdem, o.Data, o.Cliente,c.Nome, o.DataEntrega,"
        sSql = sSql & " case when o.Garantia=0 then 'Não' when o.Garantia=1 then 'Sim' end as Garantia,"
        sSql = sSql & " case when o.Prioridade ='" & 0 & "' then 'Baixa' "
        sSql = sSql & " when o.Prioridade ='" & 1 & "' then 'Normal' "
        sSql = sSql & " when o.Prioridade ='" & 2 & "' then 'Urgente' "
        sSql = sSql & " when o.Prioridade ='" & 3 & "' then 'Imediata' end as Prioridade,"
        sSql &= "  o.RefCli,o.LocalEquip, e.Modelo,e.Descr,"
        ' This listing labels state 2 'Esper Peças', whereas the other order queries in this class
        ' use 'Aguarda Peças'.
        sSql = sSql & " case when o.Estado ='" & 0 & "' then 'Pendente' "
        sSql = sSql & "  when o.Estado ='" & 1 & "' then 'Orçamento'"
        sSql = sSql & "  when o.Estado ='" & 2 & "' then 'Esper Peças'"
        sSql = sSql & "  when o.Estado ='" & 3 & "' then 'Terminada'"
        sSql = sSql & "  when o.Estado ='" & 4 & "' then 'Encerrada'"
        sSql = sSql & "   end as Estado"
        ' The left joins keep orders that have no row in isi_ELBEREN_Clientes or whose Equipamento
        ' matches no serial. In that case Nome, Modelo and Descr come back as NULL.
        sSql = sSql & " From isi_ELBEREN_Ordem_Cab as o left outer join isi_ELBEREN_Clientes as c ON c.NoOrdem=o.NoOrdem"
        sSql = sSql & " left outer join isi_ELBEREN_Equipamentos as e ON e.NS=o.Equipamento"
        sSql = sSql & " Where "

        sSql = sSql & "  o.Data >= Convert(DateTime, '" & TextoSql(sDataI) & "', 102) and  o.Data <= Convert(DateTime, '" & TextoSql(sDataF) & "', 102) "
        ' A value of 0 means no order-number filter; any other value narrows the list to that one
        ' order.
        If lNumero <> 0 Then sSql = sSql & " and o.NoOrdem=" & lNumero & ""
        ' An empty client or technician code adds no filter. Nothing counts as empty, because VB
        ' compares Nothing equal to "".
        If sCli <> "" Then sSql = sSql & " and o.Cliente='" & TextoSql(sCli) & "'"
        If sTec <> "" Then sSql = sSql & " and o.Tecnico='" & TextoSql(sTec) & "'"

        ' States 0 to 4 keep only that state. Case 5 keeps states 3 and 4 whose Trabalhos ends
        ' with 'SEM REPARAÇÃO'. Case 6, and any value with no Case, adds nothing, so every state
        ' is listed.
        Select Case iEstado
            Case 0
                sSql = sSql & "  and o.Estado='" & 0 & "' "
            Case 1
                sSql = sSql & "  and o.Estado='" & 1 & "' "
            Case 2
                sSql = sSql & "  and o.Estado='" & 2 & "' "
            Case 3
                sSql = sSql & "  and o.Estado='" & 3 & "' "
            Case 4
                sSql = sSql & "  and o.Estado='" & 4 & "' "
            Case 5
                ' The pattern has % only at the front, so the phrase must come at the end of
                ' Trabalhos. LerOrdens_Terminadas_Main instead accepts it anywhere.
                sSql = sSql & "  and ((o.Estado='" & 4 & "' and o.Trabalhos like '%SEM REPARAÇÃO') OR (o.Estado='3'  and o.Trabalhos like '%SEM REPARAÇÃO'))"
            Case 6
                sSql = sSql & " "
        End Select

        Dim sVal As String

        ' sLocal > "" is a VB string comparison that is False for both "" and Nothing, so only
        ' filled fields add a filter. Each text is wrapped in % on both sides, so Lis becomes LIKE
        ' '%Lis%' and matches anywhere in the column.
        If sLocal > "" Then
            sVal = "%" & TextoSql(sLocal) & "%"
            sSql = sSql & " and o.LocalEquip like '" & sVal & "'"
        End If
        If sRef > "" Then
            sVal = "%" & TextoSql(sRef) & "%"
            sSql = sSql & " and o.Refcli like '" & sVal & "'"
        End If
        ' The equipment filters test columns from the left join. When either is set, orders
        ' without a matching equipment row drop out, because NULL never satisfies LIKE.
        If sEquip > "" Then
            sVal = "%" & TextoSql(sEquip) & "%"
            sSql = sSql & " and e.Descr like '" & sVal & "'"
        End If
        If sModelo > "" Then
            sVal = "%" & TextoSql(sModelo) & "%"
            sSql = sSql & " and e.Modelo like '" & sVal & "'"
        End If

        ' Results are ordered by date, then by order number within the same date.
        sSql = sSql & " Order by  o.Data,o.NoOrdem"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Reads every header column of order lOrdem.
    ''' </summary>
    Public Function LerOrdemCab(ByVal lOrdem As Long) As DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT * "
        sSql = sSql & " FROM isi_ELBEREN_Ordem_Cab as o "
        sSql = sSql & " where  o.NoOrdem=" & lOrdem & " "
        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Adds one UPDATE per row of dtin to sqlLista and runs nothing. Each statement targets NoOrdem
    ''' = lOrdem, not the row's own NoOrdem, so dtin is expected to hold the header of that one
    ''' order. With several rows, the later statements overwrite the earlier ones when the list runs
    ''' in order. The method always returns True, and an empty dtin adds nothing.
    ''' </summary>
    Public Function PreparaOrdemCab_Update(ByVal dtin As DataTable, ByRef sqlLista As List(Of String), ByVal lOrdem As Long) As Boolean
        Dim sSql As String = String.Empty
        For Each dr As DataRow In dtin.Rows
            sSql = " Update isi_ELBEREN_Ordem_Cab "
            ' Data is written as yyyy-MM-dd text, so it must hold a date. Garantia, Estado and
            ' Prioridade go in unquoted, so they must hold numbers. Text columns pass through
            ' TextoSql.
            sSql = sSql & " Set Data= '" & Format(dr.Item("Data"), "yyyy-MM-dd") & "', Equipamento='" & TextoSql(dr.Item("Equipamento")) & "',Cliente='" & TextoSql(dr.Item("Cliente")) & "',Garantia=" & dr.Item("Garantia") & ", Avaria='" & TextoSql(dr.Item("Avaria")) & "', "
            sSql = sSql & " EstadoEquip='" & TextoSql(dr.Item("EstadoEquip")) & "',LocalEquip='" & TextoSql(dr.Item("LocalEquip")) & "',Tecnico='" & TextoSql(dr.Item("Tecnico")) & "',Estado=" & dr.Item("Estado") & ",Prioridade=" & dr.Item("Prioridade") & ",Trabalhos='" & TextoSql(dr.Item("Trabalhos")) & "',"
            sSql = sSql & "  Acessorios='" & TextoSql(dr.Item("Acessorios")) & "', RefCli='" & TextoSql(dr.Item("RefCli")) & "' , Obs='" & TextoSql(dr.Item("Obs")) & "' ,"

            ' The four optional dates are the only columns that can be set back to NULL.
            ' DataEntrega comes last, with no trailing comma, because the WHERE clause follows it.
            If IsDBNull(dr.Item("DataTerminada")) Then
                sSql = sSql & " DataTerminada=Null,"
            Else
                sSql = sSql & " DataTerminada='" & Format(dr.Item("DataTerminada"), "yyyy-MM-dd") & "',"
            End If

            If IsDBNull(dr.Item("DataEncerrada")) Then
                sSql = sSql & " DataEncerrada=Null,"
            Else
                sSql = sSql & " DataEncerrada='" & Format(dr.Item("DataEncerrada"), "yyyy-MM-dd") & "',"
            End If
            If IsDBNull(dr.Item("DataPrevista")) Then
                sSql = sSql & " DataPrevista=Null,"
            Else
                sSql = sSql & " DataPrevista='" & Format(dr.Item("DataPrevista"), "yyyy-MM-dd") & "',"
            End If
            If IsDBNull(dr.Item("DataEntrega")) Then
                sSql = sSql & " DataEntrega=Null"
            Else
                sSql = sSql & " DataEntrega='" & Format(dr.Item("DataEntrega"), "yyyy-MM-dd") & "'"
            End If

            sSql = sSql & " where  NoOrdem=" & lOrdem & " "
            sqlLista.Add(sSql)
        Next
        Return True
    End Function

    ''' <summary>
    ''' NoOrdem comes from the row itself, so the caller must supply a number not already used in
    ''' isi_ELBEREN_Ordem_Cab.
    ''' </summary>
    Public Function PreparaOrdemCab_Inserir(ByVal dtin As DataTable, ByRef sqlLista As List(Of String)) As Boolean
        ' Builds one INSERT per row, reading NoOrdem from each row, and adds it to sqlLista
        ' without executing it. The VALUES must follow the column list: DataPrevista and
        ' DataEntrega come before Acessorios, RefCli and Obs, and the two closing dates come last.
        ' Moving a column therefore means moving its value block too. The method always returns
        ' True.
        Dim sSql As String = String.Empty

        For Each dr As DataRow In dtin.Rows
            sSql = " INSERT INTO isi_ELBEREN_Ordem_Cab "
            sSql = sSql & " (NoOrdem,Data,Equipamento,Cliente,Garantia,Avaria,EstadoEquip,LocalEquip,Tecnico,Estado,Prioridade,Trabalhos,DataPrevista,DataEntrega,Acessorios,RefCli,Obs,DataTerminada,DataEncerrada)"
            sSql = sSql & " VALUES "
            sSql = sSql & " ( "
            sSql = sSql & " " & dr.Item("NoOrdem") & ",'" & Format(dr.Item("Data"), "yyyy-MM-dd") & "','" & TextoSql(dr.Item("Equipamento")) & "','" & TextoSql(dr.Item("Cliente")) & "'," & dr.Item("Garantia") & ","
            sSql = sSql & " '" & TextoSql(dr.Item("Avaria")) & "','" & TextoSql(dr.Item("EstadoEquip")) & "','" & TextoSql(dr.Item("LocalEquip")) & "','" & TextoSql(dr.Item("Tecnico")) & "'," & dr.Item("Estado") & "," & dr.Item("Prioridade") & ",'" & TextoSql(dr.Item("Trabalhos")) & "',"
            ' A DBNull date becomes the keyword Null. Any other value is formatted yyyy-MM-dd and
            ' quoted. The leading space or comma each branch writes keeps the value separators
            ' intact.
            If IsDBNull(dr.Item("DataPrevista")) Then
                sSql = sSql & " Null,"
            Else
                sSql = sSql & "'" & Format(dr.Item("DataPrevista"), "yyyy-MM-dd") & "',"
            End If
            If IsDBNull(dr.Item("DataEntrega")) Then
                sSql = sSql & " Null,"
            Else
                sSql = sSql & " '" & Format(dr.Item("DataEntrega"), "yyyy-MM-dd") & "',"
            End If
            sSql = sSql & " '" & TextoSql(dr.Item("Acessorios")) & "', '" & TextoSql(dr.Item("RefCli")) & "','" & TextoSql(dr.Item("Obs")) & "',"
            If IsDBNull(dr.Item("DataTerminada")) Then
                sSql = sSql & " Null,"
            Else
                sSql = sSql & "'" & Format(dr.Item("DataTerminada"), "yyyy-MM-dd") & "',"
            End If
            If IsDBNull(dr.Item("DataEncerrada")) Then
                sSql = sSql & " Null"
            Else
                sSql = sSql & " '" & Format(dr.Item("DataEncerrada"), "yyyy-MM-dd") & "' "
            End If

            sSql = sSql & ") "
            sqlLista.Add(sSql)
        Next
        Return True

    End Function

    ''' <summary>
    ''' An aggregate without GROUP BY always returns exactly one row. coalesce turns the NULL that
    ''' MAX gives on an empty table into 0, so MaxOrdem always holds a number.
    ''' </summary>
    Public Function LerMaxOrdem() As DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT  coalesce(max(noOrdem),0) as MaxOrdem  from isi_ELBEREN_Ordem_Cab "
        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Queues one INSERT per row, with all four equipment columns written as quoted text. A DBNull
    ''' value becomes ''.
    ''' </summary>
    Public Function PreparaEquip_Inserir(ByVal dtin As DataTable, ByRef sqlLista As List(Of String)) As Boolean
        Dim sSql As String = String.Empty

        For Each dr As DataRow In dtin.Rows
            sSql = " INSERT INTO isi_ELBEREN_Equipamentos "
            sSql = sSql & " (NS,Descr,Marca,Modelo)"
            sSql = sSql & " VALUES "
            sSql = sSql & " ( "
            sSql = sSql & " '" & TextoSql(dr.Item("NS")) & "','" & TextoSql(dr.Item("Descr")) & "','" & TextoSql(dr.Item("Marca")) & "','" & TextoSql(dr.Item("Modelo")) & "' "

            sSql = sSql & ") "
            sqlLista.Add(sSql)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Reads the single operation line identified by both order number and Id.
    ''' </summary>
    Public Function LerLinhaOpera(ByVal lOrdem As Long, ByVal Id As Long) As DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT * "
        sSql = sSql & " FROM isi_ELBEREN_Ordens_Opera as o "
        sSql = sSql & " where  o.NoOrdem=" & lOrdem & " and o.Id=" & Id & " "
        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Queues one UPDATE per row for the line with NoOrdem = lOrdem and Id = Id; the row's own keys
    ''' are ignored. Like every Prepara method, it always returns True.
    ''' </summary>
    Public Function PreparaLinhaOpera_Update(ByVal dtin As DataTable, ByRef sqlLista As List(Of String), ByVal lOrdem As Long, ByVal Id As Long) As Boolean
        Dim sSql As String = String.Empty
        For Each dr As DataRow In dtin.Rows
            sSql = " Update isi_ELBEREN_Ordens_Opera "
            ' Qtd, PUnitario, Desconto and PCusto are turned into text by Replace, and each comma
            ' becomes a point. Under a comma-decimal culture, 12,5 therefore reaches SQL as 12.5,
            ' the form SQL expects for a number literal.
            sSql = sSql & " Set  Descritor='" & TextoSql(dr.Item("Descritor")) & "',Descritivo='" & TextoSql(dr.Item("Descritivo")) & "',Qtd=" & Replace(dr.Item("Qtd"), ",", ".") & ","
            sSql = sSql & " PUnitario=" & Replace(dr.Item("PUnitario"), ",", ".") & ",Desconto=" & Replace(dr.Item("Desconto"), ",", ".") & ",Tecnico='" & TextoSql(dr.Item("Tecnico")) & "',"
            ' Faturar is stored as -1 when the row value equals True, matching the integer value
            ' of a VB True, and 0 otherwise.
            If dr.Item("Faturar") = True Then
                sSql = sSql & " Faturar=-1,"
            Else
                sSql = sSql & " Faturar= 0,"
            End If
            sSql = sSql & " PCusto=" & Replace(dr.Item("PCusto"), ",", ".") & ",Equipamento='" & TextoSql(dr.Item("Equipamento")) & "'"
            sSql = sSql & " where  NoOrdem=" & lOrdem & " and Id= " & Id & " "

            sqlLista.Add(sSql)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Queues one INSERT per row with NoOrdem taken from the row. Id is not in the column list, so
    ''' its value comes from the table definition. Numbers use the same comma-to-point conversion,
    ''' and Faturar uses -1/0.
    ''' </summary>
    Public Function PreparaLinhaOpera_Inserir(ByVal dtin As DataTable, ByRef sqlLista As List(Of String)) As Boolean
        Dim sSql As String = String.Empty
        For Each dr As DataRow In dtin.Rows
            sSql = " INSERT INTO isi_ELBEREN_Ordens_Opera "
            sSql = sSql & " (NoOrdem,Descritor,Descritivo,Qtd,PUnitario,Desconto,Tecnico,Faturar,PCusto,Equipamento)"
            sSql = sSql & " VALUES "
            sSql = sSql & " ( "
            sSql = sSql & " " & dr.Item("NoOrdem") & ",'" & TextoSql(dr.Item("Descritor")) & "','" & TextoSql(dr.Item("Descritivo")) & "'," & Replace(dr.Item("Qtd"), ",", ".") & ","
            sSql = sSql & " " & Replace(dr.Item("PUnitario"), ",", ".") & "," & Replace(dr.Item("Desconto"), ",", ".") & ",'" & TextoSql(dr.Item("Tecnico")) & "',"
            If dr.Item("Faturar") = True Then
                sSql = sSql & " -1,"
            Else
                sSql = sSql & "0,"
            End If
            sSql = sSql & " " & Replace(dr.Item("PCusto"), ",", ".") & ",'" & TextoSql(dr.Item("Equipamento")) & "'"
            sSql = sSql & ") "

            sqlLista.Add(sSql)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Reads one material line by order number and Id.
    ''' </summary>
    Public Function LerLinhaMat(ByVal lOrdem As Long, ByVal Id As Long) As DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT * "
        sSql = sSql & " FROM isi_ELBEREN_Ordens_Mat as o "
        sSql = sSql & " where  o.NoOrdem=" & lOrdem & " and o.Id=" & Id & " "
        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Reads one external-service line by order number and Id.
    ''' </summary>
    Public Function LerLinhaExterno(ByVal lOrdem As Long, ByVal Id As Long) As DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT * "
        sSql = sSql & " FROM isi_ELBEREN_ServicoExterno as o "
        sSql = sSql & " where  o.NoOrdem=" & lOrdem & " and o.Id=" & Id & " "
        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Uses the same conversions as PreparaLinhaOpera_Inserir. Arm, Artigo, Unidade and DocConsumo
    ''' go through TextoSql, so a missing consumption document is written as ''.
    ''' </summary>
    Public Function PreparaLinhaMat_Inserir(ByVal dtin As DataTable, ByRef sqlLista As List(Of String)) As Boolean
        Dim sSql As String = String.Empty
        For Each dr As DataRow In dtin.Rows
            sSql = " INSERT INTO isi_ELBEREN_Ordens_Mat "
            sSql = sSql & " (NoOrdem,Arm,Artigo,Qtd,Unidade,PUnitario,Desconto,Faturar,PCusto,Equipamento,DocConsumo)"
            sSql = sSql & " VALUES "
            sSql = sSql & " ( "
            sSql = sSql & " " & dr.Item("NoOrdem") & ",'" & TextoSql(dr.Item("Arm")) & "','" & TextoSql(dr.Item("Artigo")) & "'," & Replace(dr.Item("Qtd"), ",", ".") & ",'" & TextoSql(dr.Item("Unidade")) & "',"
            sSql = sSql & " " & Replace(dr.Item("PUnitario"), ",", ".") & "," & Replace(dr.Item("Desconto"), ",", ".") & ","

            If dr.Item("Faturar") = True Then
                sSql = sSql & " -1,"
            Else
                sSql = sSql & "0,"
            End If
            sSql = sSql & " " & Replace(dr.Item("PCusto"), ",", ".") & ",'" & TextoSql(dr.Item("Equipamento")) & "','" & TextoSql(dr.Item("DocConsumo")) & "'"
            sSql = sSql & ") "

            sqlLista.Add(sSql)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Queues one UPDATE per row for the material line with NoOrdem = lOrdem and Id = Id, rewriting
    ''' every editable column, including warehouse and article.
    ''' </summary>
    Public Function PreparaLinhaMat_Update(ByVal dtin As DataTable, ByRef sqlLista As List(Of String), ByVal lOrdem As Long, ByVal Id As Long) As Boolean
        Dim sSql As String = String.Empty

        For Each dr As DataRow In dtin.Rows

            sSql = " Update isi_ELBEREN_Ordens_Mat "
            sSql = sSql & " Set  Arm='" & TextoSql(dr.Item("Arm")) & "',Artigo='" & TextoSql(dr.Item("Artigo")) & "',Qtd=" & Replace(dr.Item("Qtd"), ",", ".") & ",Unidade='" & TextoSql(dr.Item("Unidade")) & "',"
            sSql = sSql & " PUnitario=" & Replace(dr.Item("PUnitario"), ",", ".") & ",Desconto=" & Replace(dr.Item("Desconto"), ",", ".") & ","
            If dr.Item("Faturar") = True Then
                sSql = sSql & " Faturar=-1,"
            Else
                sSql = sSql & " Faturar= 0,"
            End If
            sSql = sSql & " PCusto=" & Replace(dr.Item("PCusto"), ",", ".") & ",Equipamento='" & TextoSql(dr.Item("Equipamento")) & "',DocConsumo='" & TextoSql(dr.Item("DocConsumo")) & "'"
            sSql = sSql & " where  NoOrdem=" & lOrdem & " and Id= " & Id & " "

            sqlLista.Add(sSql)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Queues one UPDATE per row for the external line with NoOrdem = lOrdem and Id = Id. Data is
    ''' not in the SET list, so the stored date is kept.
    ''' </summary>
    Public Function PreparaLinhaExterno_Update(ByVal dtin As DataTable, ByRef sqlLista As List(Of String), ByVal lOrdem As Long, ByVal Id As Long) As Boolean
        Dim sSql As String = String.Empty

        For Each dr As DataRow In dtin.Rows

            sSql = " Update isi_ELBEREN_ServicoExterno "
            sSql = sSql & " Set Fornec='" & TextoSql(dr.Item("Fornec")) & "',Descritor='" & TextoSql(dr.Item("Descritor")) & "', Descritivo='" & TextoSql(dr.Item("Descritivo")) & "', Valor=" & Replace(dr.Item("Valor"), ",", ".") & ", ValorCusto=" & Replace(dr.Item("ValorCusto"), ",", ".") & ","

            If dr.Item("Faturar") = True Then
                sSql = sSql & " Faturar=-1,"
            Else
                sSql = sSql & " Faturar= 0,"
            End If
            sSql = sSql & " Equipamento='" & TextoSql(dr.Item("Equipamento")) & "'"
            sSql = sSql & " where  NoOrdem=" & lOrdem & " and Id= " & Id & " "

            sqlLista.Add(sSql)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Queues one INSERT per row. Data is formatted yyyy-MM-dd, Valor and ValorCusto get the
    ''' comma-to-point conversion, and Faturar becomes -1 or 0.
    ''' </summary>
    Public Function PreparaLinhaExterno_Inserir(ByVal dtin As DataTable, ByRef sqlLista As List(Of String)) As Boolean
        Dim sSql As String = String.Empty

        For Each dr As DataRow In dtin.Rows

            sSql = " INSERT INTO isi_ELBEREN_ServicoExterno "
            sSql = sSql & " (NoOrdem,Data,Fornec,Descritor,Descritivo,Valor,ValorCusto,Faturar,Equipamento)"
            sSql = sSql & " VALUES "
            sSql = sSql & " ( "
            sSql = sSql & " " & dr.Item("NoOrdem") & ",'" & Format(dr.Item("Data"), "yyyy-MM-dd") & "','" & TextoSql(dr.Item("Fornec")) & "','" & TextoSql(dr.Item("Descritor")) & "','" & TextoSql(dr.Item("Descritivo")) & "'," & Replace(dr.Item("Valor"), ",", ".") & "," & Replace(dr.Item("ValorCusto"), ",", ".") & ","

            If dr.Item("Faturar") = True Then
                sSql = sSql & " -1,"
            Else
                sSql = sSql & "0,"
            End If
            sSql = sSql & " '" & TextoSql(dr.Item("Equipamento")) & "'"
            sSql = sSql & ") "

            sqlLista.Add(sSql)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Runs the statements gathered by the Prepara methods in one call to ExecutaSqlEmTransacao and
    ''' returns its result. The list is passed as is, so statements run in the order the Prepara
    ''' methods were called.
    ''' </summary>
    Public Function GravaemTransacao(ByVal sqlLista As List(Of String)) As Boolean
        Dim Sucesso As Boolean = False

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Sucesso = cDados.ExecutaSqlEmTransacao(sqlLista)
        cDados = Nothing
        Return Sucesso
    End Function

    ''' <summary>
    ''' Queues a delete matched on Id alone, without NoOrdem, so lIndice must be the line's Id. The
    ''' Long is placed inside N'...' quotes, which leaves SQL Server to convert that text when it
    ''' compares it with Id.
    ''' </summary>
    Public Function PreparaApagarLinhaOpera(ByVal lIndice As Long, ByRef sqlLista As List(Of String)) As Boolean
        Dim sSql As String = String.Empty

        sSql = "DELETE FROM isi_ELBEREN_Ordens_Opera WHERE (Id = N'" & lIndice & "')"

        sqlLista.Add(sSql)
        Return True
    End Function

    ''' <summary>
    ''' Same Id-only delete as PreparaApagarLinhaOpera, applied to material lines.
    ''' </summary>
    Public Function PreparaApagarLinhaMat(ByVal lIndice As Long, ByRef sqlLista As List(Of String)) As Boolean
        Dim sSql As String = String.Empty

        sSql = "DELETE FROM isi_ELBEREN_Ordens_Mat WHERE (Id = N'" & lIndice & "')"

        sqlLista.Add(sSql)
        Return True
    End Function

    ''' <summary>
    ''' Same Id-only delete as PreparaApagarLinhaOpera, applied to external-service lines.
    ''' </summary>
    Public Function PreparaApagarLinhaExt(ByVal lIndice As Long, ByRef sqlLista As List(Of String)) As Boolean
        Dim sSql As String = String.Empty

        sSql = "DELETE FROM isi_ELBEREN_ServicoExterno WHERE (Id = N'" & lIndice & "')"

        sqlLista.Add(sSql)
        Return True
    End Function

    ''' <summary>
    ''' Deletes only the header row in isi_ELBEREN_Ordem_Cab, at once and outside any list. The
    ''' order's client row has its own method, AnulaCliente_ATI.
    ''' </summary>
    Public Function AnulaAssistencia(ByVal lOrdem As Long) As Boolean
        Dim sql As String = String.Empty
        Dim Sucesso As Boolean = False

        sql = "DELETE FROM isi_ELBEREN_Ordem_Cab WHERE (NoOrdem = " & lOrdem & ")"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Sucesso = cDados.ExecutaSql(sql)
        cDados = Nothing

        Return Sucesso
    End Function

    ''' <summary>
    ''' Deletes the order-specific client data for lOrdem straight away and returns ExecutaSql's
    ''' result.
    ''' </summary>
    Public Function AnulaCliente_ATI(ByVal lOrdem As Long) As Boolean
        Dim sql As String = String.Empty
        Dim Sucesso As Boolean = False

        sql = "DELETE FROM isi_ELBEREN_Clientes WHERE (NoOrdem = " & lOrdem & ")"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Sucesso = cDados.ExecutaSql(sql)
        cDados = Nothing

        Return Sucesso
    End Function

    ''' <summary>
    ''' Lists postal codes with their locality. There is no ORDER BY, so the row order is left to
    ''' the server.
    ''' </summary>
    Public Function ListaPostais() As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT Cod AS Código, "
        sSql = sSql & " Descr AS Localidade "
        sSql = sSql & " FROM CodPost"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing

        Return dt
    End Function

    ''' <summary>
    ''' Reads one postal code and its locality, compared as a Unicode literal.
    ''' </summary>
    Public Function LerPostal(ByVal sCodigo As String) As DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT Cod, "
        sSql = sSql & " Descr "
        sSql &= "From CodPost"
        sSql = sSql & " WHERE (Cod = N'" & TextoSql(sCodigo) & "')"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Reads the client data stored for order lOrdem, keyed by NoOrdem rather than by client code.
    ''' </summary>
    Public Function LerCliente_ATI(ByVal lOrdem As Long) As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT * "
        sSql = sSql & " From isi_ELBEREN_Clientes"
        sSql = sSql & " WHERE (NoOrdem = " & lOrdem & "  )"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing

        Return dt
    End Function

    ''' <summary>
    ''' Queues one UPDATE per row for the client data of order lOrdem. Morada2 is not in the SET
    ''' list, so its stored value is kept.
    ''' </summary>
    Public Function PreparaCliente_ATI_Update(ByVal dtin As DataTable, ByRef sqlLista As List(Of String), ByVal lOrdem As Long) As Boolean
        Dim sSql As String = String.Empty
        For Each dr As DataRow In dtin.Rows
            sSql = " Update isi_ELBEREN_Clientes "
            sSql = sSql & " Set Cliente='" & TextoSql(dr.Item("Cliente")) & "',Nome='" & TextoSql(dr.Item("Nome")) & "', Morada='" & TextoSql(dr.Item("Morada")) & "',Localida='" & TextoSql(dr.Item("Localida")) & "', CodPost='" & TextoSql(dr.Item("CodPost")) & "',"
            sSql = sSql & " Pais='" & TextoSql(dr.Item("Pais")) & "' , Telefone='" & TextoSql(dr.Item("Telefone")) & "' ,eMail='" & TextoSql(dr.Item("eMail")) & "',NIF='" & TextoSql(dr.Item("NIF")) & "',Contacto='" & TextoSql(dr.Item("Contacto")) & "'"
            sSql = sSql & " where  NoOrdem=" & lOrdem & "  "
            sqlLista.Add(sSql)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Queues one INSERT per row with NoOrdem from the row. Unlike the update, it also writes
    ''' Morada2.
    ''' </summary>
    Public Function PreparaCliente_ATI_Inserir(ByVal dtin As DataTable, ByRef sqlLista As List(Of String)) As Boolean
        Dim sSql As String = String.Empty

        For Each dr As DataRow In dtin.Rows
            sSql = " INSERT INTO isi_ELBEREN_Clientes "
            sSql = sSql & " (NoOrdem,Cliente,Nome,Morada,Localida,CodPost,Morada2,Pais,Telefone,eMail,NIF,Contacto)"
            sSql = sSql & " VALUES "
            sSql = sSql & " ( "
            sSql = sSql & " " & dr.Item("NoOrdem") & ",'" & TextoSql(dr.Item("Cliente")) & "','" & TextoSql(dr.Item("Nome")) & "','" & TextoSql(dr.Item("Morada")) & "','" & TextoSql(dr.Item("Localida")) & "','" & TextoSql(dr.Item("CodPost")) & "',"
            sSql = sSql & " '" & TextoSql(dr.Item("Morada2")) & "','" & TextoSql(dr.Item("Pais")) & "','" & TextoSql(dr.Item("Telefone")) & "' ,"
            sSql = sSql & " '" & TextoSql(dr.Item("eMail")) & "','" & TextoSql(dr.Item("NIF")) & "','" & TextoSql(dr.Item("Contacto")) & "'"
            sSql = sSql & ") "
            sqlLista.Add(sSql)
        Next
        Return True
    End Function

    ''' <summary>
    ''' The inner joins leave out orders that lack a client row or whose Equipamento matches no
    ''' serial. With no ORDER BY, the row order is left to the server.
    ''' </summary>
    Public Function ListaAssistencias() As DataTable
        Dim sSql As String = String.Empty

        sSql = "Select  c.NoOrdem as 'Ordem',c.Cliente,c.Nome as 'Nome Cliente',c.Morada,c.Localida as 'Localidade',c.Telefone,e.Descr as 'Descrição Equip.',o.Data"
        sSql = sSql & " From isi_ELBEREN_Clientes As c"
        sSql = sSql & " inner Join isi_ELBEREN_Ordem_Cab as o ON o.NoOrdem =c.NoOrdem"
        sSql = sSql & " inner Join isi_ELBEREN_Equipamentos as e ON e.NS=o.Equipamento"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Reads one CLClie column chosen by sCampo for client sCodigo. NomeColunaSql brackets the
    ''' name, so the result column is the trimmed sCampo. A name that matches no column makes the
    ''' query invalid.
    ''' </summary>
    Public Function LerCampoLivreCliente(ByVal sCodigo As String, ByVal sCampo As String) As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT " & NomeColunaSql(sCampo) & ""
        sSql = sSql & " From CLClie"
        sSql = sSql & " WHERE (Codigo = N'" & TextoSql(sCodigo) & "')"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Uses different filters from ListaArtigosbyCodigo: ArtouDes=0 and Inactivo&lt;&gt;-1, ordered
    ''' by name. An article may therefore appear in one list and not the other.
    ''' </summary>
    Public Function ListaArtigosByNome() As DataTable
        Dim sSql As String = String.Empty
        sSql = " SELECT Codigo as 'Código', "
        sSql = sSql & " Nome as 'Nome',Abrev as 'Abrev.' "
        sSql = sSql & " FROM Artigos  where ArtouDes=0 and Inactivo<>-1"
        sSql = sSql & " Order by Nome"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Matches the whole name exactly. Several articles sharing a name all come back.
    ''' </summary>
    Public Function LerArtigoByNome(ByVal sDescr As String) As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT * "
        sSql = sSql & "From Artigos "
        sSql = sSql & " WHERE (Nome = N'" & TextoSql(sDescr) & "')"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Resolves a barcode to its article. Barras and ArtBarras come from cBarras, followed by every
    ''' Artigos column. An unknown code gives an empty table.
    ''' </summary>
    Public Function LerArtigoByBarras(ByVal sBarras As String) As DataTable
        Dim sSql As String = String.Empty
        sSql = "SELECT b.Codigo as Barras,b.Artigo as ArtBarras,a.* "
        sSql = sSql & "From cBarras as b inner join Artigos as a ON a.codigo=b.Artigo "
        sSql = sSql & " WHERE (b.Codigo = N'" & TextoSql(sBarras) & "')"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Returns the order list with the technician's name, coalesced to '' when the user row is
    ''' missing. Unlike LerOrdens, it has no date range.
    ''' </summary>
    Public Function LerOrdens_Main(ByVal iEstado As Short, ByVal sTec As String) As DataTable
        Dim sSql As String = String.Empty

        sSql = " Select o.NoOrdem, o.Data, o.Cliente,c.Nome, o.DataEntrega,"
        sSql = sSql & " case when o.Garantia=0 then 'Não' when o.Garantia=1 then 'Sim' end as Garantia,coalesce(u.Nome,'') as Tecnico,"
        sSql = sSql & " case when o.Prioridade ='" & 0 & "' then 'Baixa' "
        sSql = sSql & " when o.Prioridade ='" & 1 & "' then 'Normal' "
        sSql = sSql & " when o.Prioridade ='" & 2 & "' then 'Urgente' "
        sSql = sSql & " when o.Prioridade ='" & 3 & "' then 'Imediata' end as Prioridade,"
        sSql = sSql & " case when o.Estado ='" & 0 & "' then 'Pendente' "
        sSql = sSql & "  when o.Estado ='" & 1 & "' then 'Orçamento'"
        sSql = sSql & "  when o.Estado ='" & 2 & "' then 'Aguarda Peças'"
        sSql = sSql & "  when o.Estado ='" & 3 & "' then 'Terminada'"
        sSql = sSql & "  when o.Estado ='" & 4 & "' then 'Encerrada'"
        sSql = sSql & "   end as Estado"
        sSql = sSql & " From isi_ELBEREN_Ordem_Cab as o left outer join isi_ELBEREN_Clientes as c ON c.NoOrdem=o.NoOrdem"
        sSql = sSql & " left outer join isi_Utilizadores as u ON u.CodUtil=o.Tecnico"
        ' 0=0 gives the WHERE a true first condition, so each optional filter can begin with "and"
        ' even when it is the first one added.
        sSql = sSql & " Where 0=0 "

        If sTec <> "" Then sSql = sSql & " and o.Tecnico='" & TextoSql(sTec) & "'"

        ' States 0 to 4 filter that one state. Case 5, and any other value, adds nothing.
        Select Case iEstado
            Case 0
                sSql = sSql & "  and o.Estado='" & 0 & "' "
            Case 1
                sSql = sSql & "  and o.Estado='" & 1 & "' "
            Case 2
                sSql = sSql & "  and o.Estado='" & 2 & "' "
            Case 3
                sSql = sSql & "  and o.Estado='" & 3 & "' "
            Case 4
                sSql = sSql & "  and o.Estado='" & 4 & "' "
            Case 5
                sSql = sSql & " "
        End Select

        sSql = sSql & " Order by  o.Data,o.NoOrdem"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Reads the TercVDI record for the current calendar year (Year(Now) on this machine), series
    ''' '0', type sTp and number lNumeroDoc. A document from an earlier year is not found.
    ''' </summary>
    Public Function LerTercVDI(ByVal lNumeroDoc As Long, ByVal sTp As String) As DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT * "
        sSql = sSql & " FROM TercVDI "
        sSql = sSql & " where  Ano=" & Year(Now) & " and TpDoc='" & TextoSql(sTp) & "' and Serie='0' and NumDoc=" & lNumeroDoc & " "
        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Queues an UPDATE of name, address, locality and postal code using the same key as
    ''' LerTercVDI. Every row of dtin targets that one record, so with several rows the last
    ''' statement decides. The year is read again from Now when the statement is built.
    ''' </summary>
    Public Function PreparaVDI_Update(ByVal dtin As DataTable, ByVal lNumeroDoc As Long, ByVal sTp As String, ByRef sqlLista As List(Of String)) As Boolean
        Dim sSql As String = String.Empty
        For Each dr As DataRow In dtin.Rows
            sSql = " Update TercVDI "
            sSql = sSql & " Set Nome='" & TextoSql(dr.Item("Nome")) & "', Morada='" & TextoSql(dr.Item("Morada")) & "',Localida='" & TextoSql(dr.Item("Localida")) & "', CodPost='" & TextoSql(dr.Item("CodPost")) & "'"

            sSql = sSql & " where   Ano=" & Year(Now) & " and TpDoc='" & TextoSql(sTp) & "' and Serie='0' and NumDoc=" & lNumeroDoc & " "

            sqlLista.Add(sSql)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Lists overdue orders, earliest DataPrevista first. CodEstado returns the raw state next to
    ''' its label so the caller can test it without parsing text.
    ''' </summary>
    Public Function LerOrdens_Atrasadas_Main() As DataTable
        Dim sSql As String = String.Empty

        sSql = " Select o.NoOrdem, o.Data, o.Cliente,coalesce(c.Nome,'') as Nome, o.DataPrevista,"
        sSql = sSql & " coalesce(u.Nome,'') as Tecnico,"
        sSql = sSql & " case when o.Prioridade ='" & 0 & "' then 'Baixa' "
        sSql = sSql & " when o.Prioridade ='" & 1 & "' then 'Normal' "
        sSql = sSql & " when o.Prioridade ='" & 2 & "' then 'Urgente' "
        sSql = sSql & " when o.Prioridade ='" & 3 & "' then 'Imediata' end as Prioridade,"
        sSql = sSql & " case when o.Estado ='" & 0 & "' then 'Pendente' "
        sSql = sSql & "  when o.Estado ='" & 1 & "' then 'Orçamento'"
        sSql = sSql & "  when o.Estado ='" & 2 & "' then 'Aguarda Peças'"
        sSql = sSql & "  when o.Estado ='" & 3 & "' then 'Terminada'"
        sSql = sSql & "  when o.Estado ='" & 4 & "' then 'Encerrada'"
        sSql = sSql & "   end as Estado,o.Estado as CodEstado"
        sSql = sSql & " From isi_ELBEREN_Ordem_Cab as o left outer join isi_ELBEREN_Clientes as c ON c.NoOrdem=o.NoOrdem"
        sSql = sSql & " left outer join isi_Utilizadores as u ON u.CodUtil=o.Tecnico"
        ' estado<3 keeps Pendente, Orçamento and Aguarda Peças. DataPrevista must be earlier than
        ' getdate(), the server's current time, so orders with a NULL DataPrevista never appear.
        sSql = sSql & " Where o.estado<3  and o.dataPrevista<getdate() "

        sSql = sSql & " Order by  o.DataPrevista,o.NoOrdem"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Lists finished orders, state 3 only, ordered by date and number.
    ''' </summary>
    Public Function LerOrdens_Terminadas_Main() As DataTable
        Dim sSql As String = String.Empty

        sSql = " Select o.NoOrdem, o.Data, o.Cliente,coalesce(c.Nome,'') as Nome, o.DataPrevista, "
        sSql = sSql & " case when o.Garantia=0 then 'Não' when o.Garantia=1 then 'Sim' end as Garantia, "
        sSql = sSql & " coalesce(u.Nome,'') as Tecnico, "
        ' SR is 'Sim' when 'SEM REPARAÇÃO' appears anywhere in Trabalhos (CHARINDEX > 0), and ''
        ' otherwise. The vbTab in the text is just whitespace to SQL.
        sSql = sSql & " Case when" & vbTab & "CHARINDEX('SEM REPARAÇÃO', o.Trabalhos)>0 then 'Sim' else '' end as SR "
        sSql = sSql & " From isi_ELBEREN_Ordem_Cab as o left outer join isi_ELBEREN_Clientes as c ON c.NoOrdem=o.NoOrdem"
        sSql = sSql & " left outer join isi_Utilizadores as u ON u.CodUtil=o.Tecnico"
        sSql = sSql & " Where o.estado=3   "

        sSql = sSql & " Order by  o.Data,o.NoOrdem"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Lists orders whose Data falls in the inclusive range, with style 102 dates as in LerOrdens.
    ''' The CASE has an ELSE, so any Estado outside 0 to 3, NULL included, is shown as Encerrada.
    ''' </summary>
    Public Function LerAssData(ByVal sDataIncial As String, ByVal sDataFinal As String) As DataTable
        Dim sSql As String = String.Empty

        sSql = "Select c.Data,c.NoOrdem,coalesce(cl.Cliente,'') as Cliente,coalesce(cl.Nome,'') as Nome,coalesce(cl.Contacto,'') as Contacto,coalesce(cl.Telefone,'') as Telefone,coalesce(u.Nome,'') as Tecnico, "
        sSql = sSql & " Case c.Estado when 0 then 'Pendente' when 1 then 'Orçamento' when 2 then 'Aguarda Peças' when 3 then 'Terminada' "
        sSql = sSql & " Else 'Encerrada' end as Estado, "
        sSql = sSql & " c.DataPrevista "
        sSql = sSql & " From isi_ELBEREN_Ordem_Cab As c "
        sSql = sSql & " Left outer join isi_ELBEREN_Clientes as cl ON cl.NoOrdem =c.NoOrdem "
        sSql = sSql & " Left outer Join isi_Utilizadores as u ON u.CodUtil =c.Tecnico "
        sSql = sSql & " Where  c.Data >= Convert(DateTime, '" & TextoSql(sDataIncial) & "', 102) and  c.Data <= Convert(DateTime, '" & TextoSql(sDataFinal) & "', 102) "
        sSql = sSql & " Order by c.Data "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Returns the same rows as LerAssData, led by a Tecnico key such as T1- followed by the user
    ''' name. The name part is empty when the technician has no isi_Utilizadores row. Sorting on
    ''' that key keeps each technician's orders together, by date.
    ''' </summary>
    Public Function LerAssTec(ByVal sDataIncial As String, ByVal sDataFinal As String) As DataTable
        Dim sSql As String = String.Empty

        sSql = "Select Concat(c.Tecnico,'-',coalesce(u.Nome,'')) as Tecnico,c.Data,c.NoOrdem,coalesce(cl.Cliente,'') as Cliente,coalesce(cl.Nome,'') as Nome, coalesce(cl.Contacto,'') as Contacto,coalesce(cl.Telefone,'') as Telefone,"
        sSql = sSql & " Case c.Estado when 0 then 'Pendente' when 1 then 'Orçamento' when 2 then 'Aguarda Peças' when 3 then 'Terminada' "
        sSql = sSql & " Else 'Encerrada' end as Estado, "
        sSql = sSql & " c.DataPrevista "
        sSql = sSql & " From isi_ELBEREN_Ordem_Cab As c "
        sSql = sSql & " Left outer join isi_ELBEREN_Clientes as cl ON cl.NoOrdem =c.NoOrdem "
        sSql = sSql & " Left outer Join isi_Utilizadores as u ON u.CodUtil =c.Tecnico "
        sSql = sSql & " Where  c.Data >= Convert(DateTime, '" & TextoSql(sDataIncial) & "', 102) and  c.Data <= Convert(DateTime, '" & TextoSql(sDataFinal) & "', 102) "
        sSql = sSql & " Order by Concat(c.Tecnico,'-',coalesce(u.Nome,'')),c.Data "

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' An iEstado of -1 lists every state; any other value keeps only that Estado. The label joins
    ''' code and name, so 2 becomes '2-Aguarda Peças'. Sorting on the numeric c.Estado, not the
    ''' label, keeps the states in code order.
    ''' </summary>
    Public Function LerAssEstado(ByVal sDataIncial As String, ByVal sDataFinal As String, ByVal iEstado As Short) As DataTable
        Dim sSql As String = String.Empty

        sSql = "Select "
        sSql = sSql & " Concat(c.Estado,'-',Case c.Estado when 0 then 'Pendente' when 1 then 'Orçamento' when 2 then 'Aguarda Peças' when 3 then 'Terminada' "
        sSql = sSql & " Else 'Encerrada' end) as Estado, c.Data,c.NoOrdem,coalesce(cl.Cliente,'') as Cliente,coalesce(cl.Nome,'') as Nome,coalesce(cl.Contacto,'') as Contacto,coalesce(cl.Telefone,'') as Telefone,"
        sSql = sSql & " coalesce(u.Nome,'') as Tecnico,c.DataPrevista "
        sSql = sSql & " From isi_ELBEREN_Ordem_Cab As c "
        sSql = sSql & " Left outer join isi_ELBEREN_Clientes as cl ON cl.NoOrdem =c.NoOrdem "
        sSql = sSql & " Left outer Join isi_Utilizadores as u ON u.CodUtil =c.Tecnico "
        sSql = sSql & " Where  c.Data >= Convert(DateTime, '" & TextoSql(sDataIncial) & "', 102) and  c.Data <= Convert(DateTime, '" & TextoSql(sDataFinal) & "', 102) "
        If iEstado <> -1 Then sSql = sSql & " and c.Estado=" & iEstado & " "
        sSql = sSql & " Order by c.Estado,"
        sSql = sSql & " c.Data"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Computes sales and cost per closed order (Estado=4) in the date range. Operation lines are
    ''' joined and summed through GROUP BY, while material and external lines use correlated
    ''' subqueries; joining all three line tables at once would repeat each row once per row of the
    ''' others and inflate the sums. An operation or material line counts qty × price × (1 −
    ''' Desconto/100) × Faturar, rounded to 2 places, so qty 2, price 10 and Desconto 15 with
    ''' Faturar 1 give 17.00.
    ''' </summary>
    Public Function LerAssFatCustos(ByVal sDataIncial As String, ByVal sDataFinal As String) As DataTable
        Dim sSql As String = String.Empty

        sSql = "Select  c.Data,c.NoOrdem,c.Cliente,coalesce(cl.Nome,'') as Nome,c.Tecnico ,c.DataEntrega,"
        sSql = sSql & " coalesce(sum(round(o.qtd * o.Punitario * (1 - o.Desconto / 100) * o.Faturar, 2)), 0) As ValorVendaOp,coalesce(sum(round(o.qtd*o.Pcusto ,2)),0) As ValorCustoOp,"
        ' A material line with Faturar 0 adds nothing to ValorVendaMat but still counts in
        ' ValorCustoMat.
        sSql = sSql & " (select coalesce(sum(round(m.qtd*m.Punitario*(1-m.Desconto/100)*m.Faturar,2)),0) from isi_ELBEREN_Ordens_Mat as m where m.NoOrdem =c.NoOrdem ) as ValorVendaMat,"
        sSql = sSql & " (select coalesce(sum(round(m.qtd*m.Pcusto ,2)),0) from isi_ELBEREN_Ordens_Mat as m where m.NoOrdem =c.NoOrdem ) as ValorCustoMat,"
        ' External values are not rounded. ValorCustoExt is multiplied by Faturar, unlike the
        ' operation and material costs, so an external line with Faturar 0 adds nothing to either
        ' external column.
        sSql = sSql & " (select coalesce(sum(s.Valor*s.Faturar),0) from isi_ELBEREN_ServicoExterno As s where s.NoOrdem =c.NoOrdem ) As ValorVendaExt,"
        sSql = sSql & " (select coalesce(sum(s.ValorCusto*s.Faturar),0) from isi_ELBEREN_ServicoExterno as s where s.NoOrdem =c.NoOrdem ) as ValorCustoExt"
        sSql = sSql & " From isi_ELBEREN_Ordem_Cab As c"
        sSql = sSql & " Left outer Join isi_ELBEREN_Clientes as cl ON cl.NoOrdem=c.NoOrdem "
        ' An order with no operation lines still appears: the left join gives NULLs, their SUM is
        ' NULL, and coalesce makes it 0.
        sSql = sSql & " Left outer join isi_ELBEREN_Ordens_Opera  as o ON o.NoOrdem =c.NoOrdem "
        sSql = sSql & " Where  c.Data >= Convert(DateTime, '" & TextoSql(sDataIncial) & "', 102) and  c.Data <= Convert(DateTime, '" & TextoSql(sDataFinal) & "', 102) and c.Estado=4"
        ' The grouping repeats the coalesce expression exactly as selected, because SQL Server
        ' accepts a non-aggregated select expression only when it matches a GROUP BY item.
        sSql = sSql & " Group by c.Data, c.NoOrdem, c.Cliente, coalesce(cl.Nome,''),c.Tecnico ,c.DataEntrega"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

    ''' <summary>
    ''' Returns every row and column of ParamApl, with no filter.
    ''' </summary>
    Public Function LerParametros_ERP() As DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT * "
        sSql = sSql & " From ParamApl"

        Dim cDados As New Geral.AcessoDados
        cDados.ConectionString = mySession.ConnectionString

        Dim dt As DataTable = cDados.DataTable_Get(sSql)
        cDados = Nothing
        Return dt
    End Function

End Class
