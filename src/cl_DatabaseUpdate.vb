''' <summary>
''' Brings the isi_ELBEREN tables and the isi_ELBEREN_Assistencia procedure up to a target catalogue
''' version, using the version stored in the isi_sistema row whose Numero is 69. dbUpdate reads that
''' version and either builds everything from scratch through CriarTabelas (stored version 0) or
''' runs the Compatibiliza steps in ascending order from the stored version, then writes the new
''' version back through Updatecatalogo. Every step opens its own Geral.AcessoDados from
''' mySession.ConnectionString and sends one statement per ExecutaSql call. The steps do not check
''' the value ExecutaSql returns, so a step that fails inside the database does not stop the later
''' steps or the version write. Update is a separate helper that runs a script file split on GO
''' lines.
''' </summary>
Public Class cl_DataBaseUpdate
    ''' <summary>
    ''' Returns True on every path that gets past the version read. The isi_sistema row with Numero
    ''' 69 must already exist, because Rows(0) is read with no check on the row count, and an empty
    ''' result throws there.
    ''' </summary>
    Public Function dbUpdate(iNovaVersao As Integer) As Boolean
        Dim sSql As String = String.Empty
        Dim dt As DataTable

        ' The key 69 is written as a literal here and again in Updatecatalogo, so the read and the
        ' write address the same row only while both literals match.
        sSql = "SELECT VersaoCatalogo FROM  isi_sistema WHERE  (Numero = " & 69 & ")"

        ' The connection settings come from the shared mySession, so the version is read from the
        ' same database that the later steps change.
        Dim acessoDados As Geral.AcessoDados = New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}
        dt = acessoDados.DataTable_Get(sSql)
        acessoDados = Nothing

        Dim row As DataRow
        row = dt.Rows(0)
        ' The stored version selects the branch below. For example, a value of 0 means a fresh
        ' schema, and a value of 3 means steps 3 to 6 are still to run.
        Dim iVersaoActual As Integer = TransformaEmInteiro(row("VersaoCatalogo"))

        'Verifica se é para executar o update e só executa o que falta
        Select Case iVersaoActual
            ' CriarTabelas already creates the tables in their latest shape, including TpDocOrc,
            ' SerieOrc, Barras, CLTel, Obs, DataTerminada, DataEncerrada and the Modelo/Marca
            ' columns on the equipment table, so no Compatibiliza step follows it.
            Case 0 'Vai executar o Script

                CriarTabelas()
                ' The version is written only after every CREATE statement has been sent, whatever
                ' their results.
                Updatecatalogo(iNovaVersao)


            ' A version from 1 to 6 runs every step from its own up to Compatibiliza06, in that
            ' order, and then records iNovaVersao as passed in, not a number worked out from the steps.
            Case 1 To 6 ' Já tem as novas tabelas
                ' For a stored version of 4, the checks for 1, 2 and 3 are false and are skipped.
                ' Compatibiliza04, 05 and 06 then run, and the row takes iNovaVersao.
                If iVersaoActual <= 1 Then Compatibiliza01()
                If iVersaoActual <= 2 Then Compatibiliza02()
                If iVersaoActual <= 3 Then Compatibiliza03()
                If iVersaoActual <= 4 Then Compatibiliza04()
                If iVersaoActual <= 5 Then Compatibiliza05()
                ' This step has no guard because the Case range ends at 6, so every version that
                ' reaches this branch needs it.
                Compatibiliza06()
                Updatecatalogo(iNovaVersao)

        End Select

        ' A stored version of 7 or more, or a negative one, matches no Case. Nothing runs, the
        ' stored version is left as it is, and True is still returned.
        Return True

    End Function

    ''' <summary>
    ''' Runs a SQL script file one batch at a time, with a line that reads GO separating the
    ''' batches. It returns the result of the last batch it executed, or False if an exception
    ''' occurred. Lines after the last GO are never sent. For example, the lines A, B, GO, C execute
    ''' only "A" &amp; vbNewLine &amp; "B" &amp; vbNewLine.
    ''' </summary>
    Private Function Update(sFile As String, iCatalogo As Integer) As Boolean
        Dim bValidado As Boolean
        Dim sLine As String
        Dim sLote As String = String.Empty

        Dim acessoDados As Geral.AcessoDados = New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}

        Try

            ' File number 1 is a fixed handle for the classic VB file functions. EOF, LineInput
            ' and FileClose must all use the same number.
            FileOpen(1, sFile, OpenMode.Input)
            Do While Not EOF(1)
                sLine = LineInput(1)
                ' Trim makes a GO line with surrounding spaces count as a separator. The GO line
                ' itself is never added to a batch.
                If Trim(sLine) = "GO" Then
                    ' Each batch overwrites bValidado, so an earlier failed batch is hidden if a
                    ' later one succeeds.
                    bValidado = acessoDados.ExecutaSql(sLote)
                    sLote = ""

                ElseIf Trim(sLine) = "" Then
                    ' Blank lines are dropped, so they never reach a batch and cannot end one.
                    Continue Do
                Else

                    ' Each line kept in the batch ends with a newline.
                    sLote += sLine + vbNewLine
                End If
            Loop
            FileClose(1)

        Catch ex As Exception

            ' Any exception, whether from the file or from the database, is shown to the user in a
            ' message box, and the function returns False instead of passing the exception on.
            MsgBox(ex.Message)
            bValidado = False
        End Try

        acessoDados = Nothing
        Return bValidado

    End Function

    ''' <summary>
    ''' Writes the catalogue version into the same isi_sistema row that dbUpdate reads, and returns
    ''' whatever ExecutaSql reports.
    ''' </summary>
    Private Function Updatecatalogo(iVersao As Integer) As Boolean
        Dim sSql As String = String.Empty

        Dim bValidado As Boolean = False

        ' For iVersao 7, this builds "UPDATE  isi_sistema SET VersaoCatalogo =7 WHERE  (Numero =
        ' 69)". The integer is concatenated directly into the text.
        sSql = "UPDATE  isi_sistema SET VersaoCatalogo =" & iVersao & " WHERE  (Numero = " & 69 & ")"

        Dim acessoDados As Geral.AcessoDados = New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}
        bValidado = acessoDados.ExecutaSql(sSql)

        Return bValidado

    End Function
#Region "Execução do Script"

    ''' <summary>
    ''' Creates the eight tables and then the report procedure, sending each CREATE as its own call
    ''' on one shared AcessoDados. The results are ignored, so a table that already exists does not
    ''' stop the rest.
    ''' </summary>
    Sub CriarTabelas()
        Dim sSql As String = String.Empty
        Dim acessoDados As Geral.AcessoDados = New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}
        ' The user table is keyed by CodUtil, and isi_Utilizadores_EXT below uses the same key,
        ' giving at most one extension row per user.
        sSql = "CREATE Table [dbo].[isi_Utilizadores]("
        sSql += " [CodUtil] [nvarchar](10) Not NULL,    [Nome] [nvarchar](50) NULL,    [Password] [nvarchar](10) NULL,    [eMail] [nvarchar](50) NULL,"
        sSql += " [CustoHora] [money] NULL,"
        sSql += " Constraint [PK_isi_Utilizadores] PRIMARY KEY CLUSTERED "
        sSql += " ("
        sSql += " [CodUtil] Asc"
        sSql += " )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]"
        sSql += " ) ON [PRIMARY]"
        acessoDados.ExecutaSql(sSql)

        sSql = " CREATE TABLE [dbo].[isi_Utilizadores_EXT]( "
        sSql += " [CodUtil] [nvarchar](10) Not NULL, "
        sSql += " [Nivel] [smallint] NULL, "
        sSql += " Constraint [PK_isi_Utilizadores_EXT] PRIMARY KEY CLUSTERED  "
        sSql += " ( "
        sSql += " [CodUtil] Asc "
        sSql += " )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY] "
        sSql += " ) ON [PRIMARY] "
        acessoDados.ExecutaSql(sSql)

        ' The client rows are keyed by NoOrdem and also carry the Cliente code. The procedure
        ' joins on both NoOrdem and Cliente.
        sSql = " CREATE Table [dbo].[isi_ELBEREN_Clientes]("
        sSql += " [NoOrdem] [Int] Not NULL,    [Cliente] [nvarchar](15) NULL,    [Nome] [nvarchar](80) NULL,    [Morada] [nvarchar](50) NULL,    [Localida] [nvarchar](40) NULL,    [CodPost] [nvarchar](8) NULL,"
        sSql += " [Morada2] [nvarchar](50) NULL,    [Pais] [nvarchar](3) NULL,    [Telefone] [nvarchar](20) NULL,    [eMail] [nvarchar](100) NULL,    [NIF] [nvarchar](20) NULL,"
        sSql += " [Contacto] [nvarchar](50) NULL,"
        sSql += " Constraint [PK_isi_ELBEREN_Cliente] PRIMARY KEY CLUSTERED "
        sSql += " ( "
        sSql += " [NoOrdem] Asc"
        sSql += " )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]"
        sSql += " ) ON [PRIMARY]"
        acessoDados.ExecutaSql(sSql)


        ' Equipment is keyed by the serial NS as nvarchar(25), the same size as the Equipamento
        ' column in the order header and line tables.
        sSql = " CREATE Table [dbo].[isi_ELBEREN_Equipamentos]("
        sSql += " [NS] [nvarchar](25) Not NULL,"
        sSql += " [Descr] [nvarchar](80) NULL,"
        sSql += "  [Cliente] [nvarchar](15) NULL,Modelo nvarchar(20) Null, Marca nvarchar(20) Null"
        sSql += " Constraint [PK_isi_ELBEREN_Equipamentos] PRIMARY KEY CLUSTERED "
        sSql += " ("
        sSql += " [NS] Asc"
        sSql += " )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]"
        sSql += " ) ON [PRIMARY]"
        acessoDados.ExecutaSql(sSql)


        ' The order header keyed by NoOrdem. The long text columns are ntext, which is why
        ' TEXTIMAGE_ON appears at the end of the statement.
        sSql = "CREATE Table [dbo].[isi_ELBEREN_Ordem_Cab]("
        sSql += " [NoOrdem] [Int] Not NULL,    [Data] [DateTime] NULL,    [Equipamento] [nvarchar](25) NULL,    [Cliente] [nvarchar](15) NULL,    [Garantia] [smallint] NULL,    [Avaria] [ntext] NULL,"
        sSql += " [EstadoEquip] [nvarchar](50) NULL,    [LocalEquip] [ntext] NULL,    [Estado] [smallint] NULL,    [DataPrevista] [DateTime] NULL,    [DataEntrega] [DateTime] NULL,    [Tecnico] [nvarchar](10) NULL,"
        sSql += "  [Trabalhos] [ntext] NULL,"
        sSql += "  [Prioridade] [smallint] NULL, Acessorios nvarchar(50) Null, RefCli nvarchar(20) Null,[Obs] Ntext NULL,DataTerminada datetime Null, DataEncerrada Datetime null,"
        sSql += "  Constraint [PK_isi_ELBEREN_Ordem_Cab] PRIMARY KEY CLUSTERED "
        sSql += " ("
        sSql += " [NoOrdem] Asc"
        sSql += " )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]"
        sSql += " ) ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]"
        acessoDados.ExecutaSql(sSql)


        ' Material lines have a composite key of NoOrdem plus an identity Id, so lines are
        ' numbered automatically and Id alone is unique across all orders.
        sSql = "CREATE Table [dbo].[isi_ELBEREN_Ordens_Mat]("
        sSql += " [NoOrdem] [Int] Not NULL,    [Id] [Int] IDENTITY(1, 1) Not NULL,	[Arm] [nvarchar](6) NULL,    [Artigo] [nvarchar](15) NULL,    [Qtd] [money] NULL,    [Unidade] [nvarchar](3) NULL,    [PUnitario] [money] NULL,    [Desconto] [money] NULL,"
        sSql += " [Faturar] [bit] NULL,    [PCusto] [money] NULL,    [Equipamento] [nvarchar](25) NULL,    [DocConsumo] [nvarchar](30) NULL,"
        sSql += " Constraint [PK_isi_ELBEREN_Ordens_Mat_1] PRIMARY KEY CLUSTERED "
        sSql += " ("
        sSql += " [NoOrdem] Asc,"
        sSql += " [Id] ASC"
        sSql += " )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]"
        sSql += " ) ON [PRIMARY]"
        acessoDados.ExecutaSql(sSql)


        sSql = "CREATE Table [dbo].[isi_ELBEREN_Ordens_Opera]("
        sSql += " [NoOrdem] [Int] Not NULL,    [Id] [Int] IDENTITY(1, 1) Not NULL,	[Data] [DateTime] NULL,    [Descritor] [nvarchar](15) NULL,    [Descritivo] [nvarchar](80) NULL,    [Qtd] [money] NULL,"
        sSql += " [PUnitario] [money] NULL,    [Desconto] [money] NULL,    [Tecnico] [nvarchar](10) NULL,    [Faturar] [bit] NULL,    [Pcusto] [money] NULL,"
        sSql += " [Equipamento] [nvarchar](25) NULL,"
        sSql += " Constraint [PK_isi_ELBEREN_Ordens_Opera_1] PRIMARY KEY CLUSTERED "
        sSql += " ("
        sSql += " [NoOrdem] Asc,"
        sSql += " [Id] ASC"
        sSql += " )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]"
        sSql += " ) ON [PRIMARY]"
        acessoDados.ExecutaSql(sSql)


        ' The parameter table is keyed by Numero. Its column set already includes everything that
        ' Compatibiliza01, 02 and 05 add to older databases.
        sSql = "CREATE Table [dbo].[isi_ELBEREN_Parametros]("
        sSql += " [Numero] [smallint] Not NULL,    [Setor] [nvarchar](3) NULL,    [Arm] [nvarchar](6) NULL,    [TpDocFt] [nvarchar](3) NULL,    [SerieFt] [nvarchar](10) NULL,    [DescFat] [nvarchar](15) NULL,    [CustoHora] [money] NULL,"
        sSql += " [TpDocCI] [nvarchar](3) NULL,    [SerieCI] [nvarchar](10) NULL,    [Detalhe] [smallint] NULL,    [ClienteCF] [nvarchar](15) NULL,    [CLMail] [nvarchar](3) NULL,"
        sSql += " [TipoPreco] [smallint] NULL,[TpDocOrc] [nvarchar](3) NULL,    [SerieOrc] [nvarchar](10) NULL, [Barras] [smallint] NULL,[CLTel] [nvarchar](3) NULL,"
        sSql += " Constraint [PK_isi_ELBEREN_Parametros] PRIMARY KEY CLUSTERED "
        sSql += " ("
        sSql += " [Numero] Asc"
        sSql += " )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]"
        sSql += " ) ON [PRIMARY]"
        acessoDados.ExecutaSql(sSql)

        sSql = " CREATE Table [dbo].[isi_ELBEREN_ServicoExterno]("
        sSql += " [NoOrdem] [Int] Not NULL,    [Id] [Int] IDENTITY(1, 1) Not NULL,	[Data] [DateTime] NULL,    [Fornec] [nvarchar](15) NULL,    [Descritor] [nvarchar](15) NULL,    [Descritivo] [nvarchar](80) NULL,"
        sSql += "  [Valor] [money] NULL,    [Faturar] [bit] NULL,    [Equipamento] [nvarchar](25) NULL,"
        sSql += "      [ValorCusto] [money] NULL,"
        sSql += " Constraint [PK_isi_ELBEREN_ServicoExterno] PRIMARY KEY CLUSTERED "
        sSql += " ("
        sSql += " [NoOrdem] Asc,"
        sSql += " [Id] ASC"
        sSql += " )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]"
        sSql += " ) ON [PRIMARY]"
        acessoDados.ExecutaSql(sSql)

        ' The procedure collects the three kinds of line for an order into #TempTable and tags
        ' them in P: 1 for material, 2 for operation and 3 for external service. It then returns
        ' one row per line, joined with the header, client, postcode and equipment data.
        sSql = "CREATE PROCEDURE [dbo].[isi_ELBEREN_Assistencia]"
        sSql += " @Ordem int"
        sSql += " AS"
        sSql += " BEGIN"
        sSql += " SET NOCOUNT ON;"
        sSql += " CREATE Table #TempTable"
        sSql += " ("
        sSql += " NoOrdem Int,Id INT,Artigo NVARCHAR(15),Descritivo NVARCHAR(255),Qtd Money,"
        sSql += " PUnitario Decimal(18, 2),Desconto Decimal(18, 2), p Int,Faturar Int)"

        sSql += " INSERT INTO #TempTable"
        ' The inner join to ARTIGOS drops any material line whose Artigo has no matching CODIGO,
        ' and takes the description from ARTIGOS.Nome.
        sSql += " Select NoOrdem, Id, Artigo, a.Nome As descritivo, Qtd, PUnitario, Desconto, 1 As P,Faturar "
        sSql += " From isi_ELBEREN_Ordens_Mat"
        sSql += " Inner Join ARTIGOS as a ON a.CODIGO =Artigo "
        sSql += " where NoOrdem =@Ordem "
        sSql += " union all "
        sSql += " Select NoOrdem, Id, Descritor As Artigo, Descritivo,Qtd, PUnitario, Desconto, 2 As P,Faturar "
        sSql += " From isi_ELBEREN_Ordens_Opera"
        sSql += " Where NoOrdem =@Ordem "
        sSql += " union all "
        ' An external service line has no quantity or discount of its own, so it is reported with
        ' Qtd 1, Desconto 0 and Valor as the unit price.
        sSql += " Select NoOrdem, Id, Descritor As Artigo, Descritivo,1 As Qtd, Valor As PUnitario, 0 As Desconto , 3 As P,Faturar "
        sSql += " From isi_ELBEREN_ServicoExterno"
        sSql += " Where NoOrdem =@Ordem "

        sSql += " Select  Cab.NoOrdem,Cab.Data,Cab.Equipamento,Cab.Cliente,Cab.Garantia,"
        sSql += " Cab.Avaria,Cab.EstadoEquip,Cab.LocalEquip,Cab.EstadoEquip As Estado,Cab.DataPrevista,Cab.DataEntrega,"
        sSql += " Cab.Tecnico,Cab.Trabalhos,Cab.Prioridade,e.Modelo,e.Marca,Cab.Acessorios,"
        sSql += " Cab.RefCli,e.Descr As NomeEquipamento,Cli.Nome,Cli.Cliente,Cli.Morada,Cli.Localida,"
        sSql += " Cli.CodPost,Cli.Morada2,Cli.Pais,Cli.eMail,Cli.NIF,Cli.Telefone,CP.DESCR As LocPost,"
        sSql += " Cli.Contacto,l.Id,l.Artigo,l.Descritivo,l.Qtd,l.PUnitario,l.Desconto,"
        sSql += " l.p,l.Faturar "
        ' Because the temporary table is on the outer side of a RIGHT OUTER JOIN, an order with no
        ' lines still returns one row, with the line columns NULL.
        sSql += " FROM #TempTable AS L RIGHT OUTER JOIN  isi_ELBEREN_Ordem_Cab AS Cab ON L.NoOrdem = Cab.NoOrdem "
        sSql += " Left OUTER JOIN CODPOST AS CP "
        ' The join to CODPOST is nested inside the client join. A client whose CodPost has no
        ' match in CODPOST still appears, with LocPost NULL.
        sSql += " Right OUTER JOIN  isi_ELBEREN_Clientes AS Cli ON CP.COD = Cli.CodPost ON Cab.NoOrdem = Cli.NoOrdem And Cab.Cliente = Cli.Cliente"
        sSql += " Right OUTER JOIN  isi_ELBEREN_Equipamentos as E on e.Ns=Cab.Equipamento"
        sSql += " WHERE (Cab.NoOrdem = @Ordem)"
        ' The temporary table is dropped before the procedure ends, after the result set has been
        ' produced.
        sSql += " DROP Table #TempTable"

        sSql += " End"
        acessoDados.ExecutaSql(sSql)

    End Sub

    ''' <summary>
    ''' Adds the TpDocOrc and SerieOrc columns to the parameter table and sets them to empty strings
    ''' in the existing rows, so readers get '' rather than NULL.
    ''' </summary>
    Sub Compatibiliza01()
        Dim sSql As String = String.Empty
        Dim acessoDados As Geral.AcessoDados = New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}
        sSql = "ALTER TABLE  isi_ELBEREN_Parametros ADD"
        sSql += "[TpDocOrc] [nvarchar](3) NULL,    [SerieOrc] [nvarchar](10) NULL"
        acessoDados.ExecutaSql(sSql)

        sSql = "Update isi_ELBEREN_Parametros Set TpDocOrc='' ,SerieOrc=''"
        acessoDados.ExecutaSql(sSql)
    End Sub

    ''' <summary>
    ''' Adds Barras and sets it to 0 in every existing parameter row.
    ''' </summary>
    Sub Compatibiliza02()
        Dim sSql As String = String.Empty
        Dim acessoDados As Geral.AcessoDados = New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}
        sSql = "ALTER TABLE  isi_ELBEREN_Parametros ADD"
        sSql += "[Barras] smallint null"
        acessoDados.ExecutaSql(sSql)

        sSql = "Update isi_ELBEREN_Parametros Set Barras=0 "
        acessoDados.ExecutaSql(sSql)
    End Sub

    ''' <summary>
    ''' Adds Modelo, Marca, Acessorios (20 characters here) and RefCli to the order header, blanks
    ''' them, and then creates the procedure that reads Modelo and Marca from Cab.
    ''' </summary>
    Sub Compatibiliza03()
        Dim sSql As String = String.Empty
        Dim acessoDados As Geral.AcessoDados = New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}
        sSql = "ALTER TABLE  isi_ELBEREN_Ordem_Cab ADD"
        sSql += " Modelo nvarchar(20) Null, Marca nvarchar(20) Null, Acessorios nvarchar(20) Null, RefCli nvarchar(20) Null"
        acessoDados.ExecutaSql(sSql)

        sSql = "Update isi_ELBEREN_Ordem_Cab Set Modelo='', Marca='', Acessorios='', RefCli=''"
        acessoDados.ExecutaSql(sSql)


        ' This is CREATE and not ALTER, because a database at catalogue version 2 or below does
        ' not yet have this procedure. Compatibiliza04 later changes it with ALTER.
        sSql = "CREATE PROCEDURE [dbo].[isi_ELBEREN_Assistencia]"
        sSql += " @Ordem int"
        sSql += " AS"
        sSql += " BEGIN"
        sSql += " SET NOCOUNT ON;"
        sSql += " CREATE Table #TempTable"
        sSql += " ("
        sSql += " NoOrdem Int,Id INT,Artigo NVARCHAR(15),Descritivo NVARCHAR(255),Qtd Money,"
        sSql += " PUnitario Decimal(18, 2),Desconto Decimal(18, 2), p Int,Faturar Int)"

        sSql += " INSERT INTO #TempTable"
        sSql += " Select NoOrdem, Id, Artigo, a.Nome As descritivo, Qtd, PUnitario, Desconto, 1 As P,Faturar "
        sSql += " From isi_ELBEREN_Ordens_Mat"
        sSql += " Inner Join ARTIGOS as a ON a.CODIGO =Artigo "
        sSql += " where NoOrdem =@Ordem "
        sSql += " union all "
        sSql += " Select NoOrdem, Id, Descritor As Artigo, Descritivo,Qtd, PUnitario, Desconto, 2 As P,Faturar "
        sSql += " From isi_ELBEREN_Ordens_Opera"
        sSql += " Where NoOrdem =@Ordem "
        sSql += " union all "
        sSql += " Select NoOrdem, Id, Descritor As Artigo, Descritivo,1 As Qtd, Valor As PUnitario, 0 As Desconto , 3 As P,Faturar "
        sSql += " From isi_ELBEREN_ServicoExterno"
        sSql += " Where NoOrdem =@Ordem "

        sSql += " Select  Cab.NoOrdem,Cab.Data,Cab.Equipamento,Cab.Cliente,Cab.Garantia,"
        sSql += " Cab.Avaria,Cab.EstadoEquip,Cab.LocalEquip,Cab.EstadoEquip As Estado,Cab.DataPrevista,Cab.DataEntrega,"
        sSql += " Cab.Tecnico,Cab.Trabalhos,Cab.Prioridade,Cab.Modelo,Cab.Marca,Cab.Acessorios,"
        sSql += " Cab.RefCli,e.Descr As NomeEquipamento,Cli.Nome,Cli.Cliente,Cli.Morada,Cli.Localida,"
        sSql += " Cli.CodPost,Cli.Morada2,Cli.Pais,Cli.eMail,Cli.NIF,Cli.Telefone,CP.DESCR As LocPost,"
        sSql += " Cli.Contacto,l.Id,l.Artigo,l.Descritivo,l.Qtd,l.PUnitario,l.Desconto,"
        sSql += " l.p,l.Faturar "
        sSql += " FROM #TempTable AS L RIGHT OUTER JOIN  isi_ELBEREN_Ordem_Cab AS Cab ON L.NoOrdem = Cab.NoOrdem "
        sSql += " Left OUTER JOIN CODPOST AS CP "
        sSql += " Right OUTER JOIN  isi_ELBEREN_Clientes AS Cli ON CP.COD = Cli.CodPost ON Cab.NoOrdem = Cli.NoOrdem And Cab.Cliente = Cli.Cliente"
        sSql += " Right OUTER JOIN  isi_ELBEREN_Equipamentos as E on e.Ns=Cab.Equipamento"
        sSql += " WHERE (Cab.NoOrdem = @Ordem)"
        sSql += " DROP Table #TempTable"

        sSql += " End"
        acessoDados.ExecutaSql(sSql)
    End Sub

    ''' <summary>
    ''' Moves Modelo and Marca from the order header to the equipment table. The new columns are
    ''' added and blanked, the header columns are dropped, and the procedure is then rewritten to
    ''' read them from the equipment table. The ALTER must come after the drop, because the version
    ''' created by Compatibiliza03 still refers to Cab.Modelo.
    ''' </summary>
    Sub Compatibiliza04()
        Dim sSql As String = String.Empty
        Dim acessoDados As Geral.AcessoDados = New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}
        sSql = "ALTER Table isi_ELBEREN_Ordem_Cab "
        ' Widens Acessorios from the 20 characters set by Compatibiliza03 to the 50 used by
        ' CriarTabelas.
        sSql += " ALTER COLUMN Acessorios nvarchar (50)  NULL"
        acessoDados.ExecutaSql(sSql)

        sSql = "ALTER TABLE  isi_ELBEREN_Equipamentos ADD"
        sSql += " Modelo nvarchar(20) Null, Marca nvarchar(20) Null"
        acessoDados.ExecutaSql(sSql)

        sSql = "Update isi_ELBEREN_Equipamentos Set Marca='', Modelo='' "
        acessoDados.ExecutaSql(sSql)

        sSql = " ALTER Table isi_ELBEREN_Ordem_Cab"
        sSql += " DROP COLUMN Modelo, Marca"
        acessoDados.ExecutaSql(sSql)


        sSql = "Alter PROCEDURE [dbo].[isi_ELBEREN_Assistencia]"
        sSql += " @Ordem int"
        sSql += " AS"
        sSql += " BEGIN"
        sSql += " SET NOCOUNT ON;"
        sSql += " CREATE Table #TempTable"
        sSql += " ("
        sSql += " NoOrdem Int,Id INT,Artigo NVARCHAR(15),Descritivo NVARCHAR(255),Qtd Money,"
        sSql += " PUnitario Decimal(18, 2),Desconto Decimal(18, 2), p Int,Faturar Int)"

        sSql += " INSERT INTO #TempTable"
        sSql += " Select NoOrdem, Id, Artigo, a.Nome As descritivo, Qtd, PUnitario, Desconto, 1 As P,Faturar "
        sSql += " From isi_ELBEREN_Ordens_Mat"
        sSql += " Inner Join ARTIGOS as a ON a.CODIGO =Artigo "
        sSql += " where NoOrdem =@Ordem "
        sSql += " union all "
        sSql += " Select NoOrdem, Id, Descritor As Artigo, Descritivo,Qtd, PUnitario, Desconto, 2 As P,Faturar "
        sSql += " From isi_ELBEREN_Ordens_Opera"
        sSql += " Where NoOrdem =@Ordem "
        sSql += " union all "
        sSql += " Select NoOrdem, Id, Descritor As Artigo, Descritivo,1 As Qtd, Valor As PUnitario, 0 As Desconto , 3 As P,Faturar "
        sSql += " From isi_ELBEREN_ServicoExterno"
        sSql += " Where NoOrdem =@Ordem "

        sSql += " Select  Cab.NoOrdem,Cab.Data,Cab.Equipamento,Cab.Cliente,Cab.Garantia,"
        sSql += " Cab.Avaria,Cab.EstadoEquip,Cab.LocalEquip,Cab.EstadoEquip As Estado,Cab.DataPrevista,Cab.DataEntrega,"
        ' Modelo and Marca now come from the equipment alias e, which matches the columns added
        ' earlier in this step.
        sSql += " Cab.Tecnico,Cab.Trabalhos,Cab.Prioridade,e.Modelo,e.Marca,Cab.Acessorios,"
        sSql += " Cab.RefCli,e.Descr As NomeEquipamento,Cli.Nome,Cli.Cliente,Cli.Morada,Cli.Localida,"
        sSql += " Cli.CodPost,Cli.Morada2,Cli.Pais,Cli.eMail,Cli.NIF,Cli.Telefone,CP.DESCR As LocPost,"
        sSql += " Cli.Contacto,l.Id,l.Artigo,l.Descritivo,l.Qtd,l.PUnitario,l.Desconto,"
        sSql += " l.p,l.Faturar "
        sSql += " FROM #TempTable AS L RIGHT OUTER JOIN  isi_ELBEREN_Ordem_Cab AS Cab ON L.NoOrdem = Cab.NoOrdem "
        sSql += " Left OUTER JOIN CODPOST AS CP "
        sSql += " Right OUTER JOIN  isi_ELBEREN_Clientes AS Cli ON CP.COD = Cli.CodPost ON Cab.NoOrdem = Cli.NoOrdem And Cab.Cliente = Cli.Cliente"
        sSql += " Right OUTER JOIN  isi_ELBEREN_Equipamentos as E on e.Ns=Cab.Equipamento"
        sSql += " WHERE (Cab.NoOrdem = @Ordem)"
        sSql += " DROP Table #TempTable"

        sSql += " End"
        acessoDados.ExecutaSql(sSql)
    End Sub

    ''' <summary>
    ''' Adds the client telephone column to the parameter table and sets it to an empty string in
    ''' the existing rows.
    ''' </summary>
    Sub Compatibiliza05()
        Dim sSql As String = String.Empty
        Dim acessoDados As Geral.AcessoDados = New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}
        sSql = "ALTER TABLE  isi_ELBEREN_Parametros ADD"
        sSql += "[ClTel] [nvarchar](3) NULL"
        acessoDados.ExecutaSql(sSql)

        sSql = "Update isi_ELBEREN_Parametros Set ClTel='' "
        acessoDados.ExecutaSql(sSql)

    End Sub

    ''' <summary>
    ''' Adds Obs and the two date columns to the order header. Only Obs is given a value;
    ''' DataTerminada and DataEncerrada stay NULL in the existing orders.
    ''' </summary>
    Sub Compatibiliza06()
        Dim sSql As String = String.Empty
        Dim acessoDados As Geral.AcessoDados = New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}
        sSql = "ALTER TABLE  isi_ELBEREN_Ordem_Cab ADD"
        sSql += "[Obs] Ntext NULL,DataTerminada datetime Null, DataEncerrada Datetime null"
        acessoDados.ExecutaSql(sSql)

        sSql = "Update isi_ELBEREN_Ordem_Cab Set Obs='' "
        acessoDados.ExecutaSql(sSql)

    End Sub

#End Region

End Class
