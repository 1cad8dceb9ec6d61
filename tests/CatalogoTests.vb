''' <summary>
''' Checks the database upgrade: a fresh database must come out at version 7 with every table at its
''' latest layout, and databases rebuilt at an older version and reshaped by hand into that
''' version's layout must, after dbUpdate(7), hold exactly the same isi_ELBEREN columns and types as
''' the fresh reference t_cat0.
''' </summary>
Public Class CatalogoTests
    ''' <summary>
    ''' The table name is pasted into the query, so it should only come from the tests' own
    ''' literals.
    ''' </summary>
    Private Function Colunas(ByVal sTabela As String) As DataTable
        Return Sql("SELECT COLUMN_NAME, COLUMN_TYPE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA=DATABASE() AND TABLE_NAME='" & sTabela & "'")
    End Function

    Private Function Tipo(ByVal sTabela As String, ByVal sColuna As String) As String
        Dim r = Colunas(sTabela).Select("COLUMN_NAME='" & sColuna & "'")
        ' A missing column yields "", so a failed assertion shows an empty type instead of
        ' throwing.
        Return If(r.Length = 0, "", r(0)("COLUMN_TYPE").ToString())
    End Function

    ' A fresh ERP database gets every table at its latest layout and version 7.
    <Test> Public Sub DbUpdate_DeZero_CriaTodasAsTabelas()
        NovaBase("t_cat0")
        For Each t In {"isi_ELBEREN_Clientes", "isi_ELBEREN_Equipamentos", "isi_ELBEREN_Ordem_Cab", "isi_ELBEREN_Ordens_Mat",
                       "isi_ELBEREN_Ordens_Opera", "isi_ELBEREN_Parametros", "isi_ELBEREN_ServicoExterno"}
            Assert.That(Colunas(t).Rows.Count, [Is].GreaterThan(0), t)
        Next
        Assert.That(Tipo("isi_ELBEREN_Ordem_Cab", "Acessorios"), [Is].EqualTo("varchar(50)"))
        Assert.That(Tipo("isi_ELBEREN_Ordem_Cab", "DataEncerrada"), [Is].EqualTo("datetime"))
        Assert.That(Tipo("isi_ELBEREN_Equipamentos", "Marca"), [Is].EqualTo("varchar(20)"))
        Assert.That(Tipo("isi_ELBEREN_Parametros", "CLTel"), [Is].EqualTo("varchar(3)"))
        Assert.That(Tipo("isi_ELBEREN_Ordens_Mat", "Faturar"), [Is].EqualTo("bit(1)"))
        Assert.That(Sql("SELECT VersaoCatalogo FROM isi_sistema WHERE Numero=69").Rows(0)(0), [Is].EqualTo(7))
    End Sub

    ' A database shaped as an older version, upgraded as the start does: every isi_ELBEREN column
    ' of a fresh version-7 database (t_cat0) is there with its type, and no other.
    Private Sub Actualiza(ByVal sBase As String, ByVal iVersao As Integer, ParamArray sForma() As String)
        NovaBase("t_cat0")
        ' NovaBase moves the session to sBase and upgrades it only to iVersao; from then on
        ' DATABASE() in the queries below means sBase, not t_cat0.
        NovaBase(sBase, iVersao)
        ' Every reshaping statement must succeed, or the starting layout would not match the older
        ' version under test.
        For Each s In sForma : Assert.That(Executa(s), s) : Next
        Call New cl_DataBaseUpdate().dbUpdate(7)
        ' Columns from both schemas are grouped by table, column and type; a count of 1 marks a
        ' column or type present on only one side, and TABLE_SCHEMA shows which side.
        Dim dt = Sql("SELECT TABLE_NAME, COLUMN_NAME, COLUMN_TYPE, TABLE_SCHEMA FROM information_schema.COLUMNS WHERE TABLE_SCHEMA IN (DATABASE(), 't_cat0')" &
                     " AND TABLE_NAME LIKE 'isi_ELBEREN%' GROUP BY TABLE_NAME, COLUMN_NAME, COLUMN_TYPE HAVING COUNT(*) = 1")
        Assert.That(dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)), [Is].Empty)
        Assert.That(Sql("SELECT VersaoCatalogo FROM isi_sistema WHERE Numero=69").Rows(0)(0), [Is].EqualTo(7))
    End Sub

    ' From version 1: every step from Compatibiliza01 on; the new parameter columns start empty.
    <Test> Public Sub DbUpdate_DeUm_ChegaAoCatalogo7()
        Actualiza("t_cat1", 1, "ALTER TABLE isi_ELBEREN_Parametros DROP COLUMN TpDocOrc, SerieOrc, Barras, CLTel",
                  "ALTER TABLE isi_ELBEREN_Ordem_Cab DROP COLUMN Acessorios, RefCli, Obs, DataTerminada, DataEncerrada",
                  "ALTER TABLE isi_ELBEREN_Equipamentos DROP COLUMN Modelo, Marca",
                  "INSERT INTO isi_ELBEREN_Parametros (Numero, Setor) VALUES (1, 'S1')")
        Dim r = Sql("SELECT TpDocOrc, Barras, ClTel FROM isi_ELBEREN_Parametros").Rows(0)
        ' The columns added by the upgrade start as "" for text and 0 for Barras.
        Assert.That(r.ItemArray, [Is].EqualTo({"", 0, ""}))
    End Sub

    ' From version 4: Acessorios widened, Modelo/Marca moved to the equipment and filled with '', then 5 and 6.
    <Test> Public Sub DbUpdate_DeQuatro_ChegaAoCatalogo7()
        Actualiza("t_cat4", 4, "ALTER TABLE isi_ELBEREN_Equipamentos DROP COLUMN Modelo, Marca",
                  "ALTER TABLE isi_ELBEREN_Ordem_Cab ADD Modelo nvarchar(20) Null, Marca nvarchar(20) Null",
                  "ALTER TABLE isi_ELBEREN_Ordem_Cab ALTER COLUMN Acessorios nvarchar(20) NULL",
                  "ALTER TABLE isi_ELBEREN_Ordem_Cab DROP COLUMN Obs, DataTerminada, DataEncerrada",
                  "ALTER TABLE isi_ELBEREN_Parametros DROP COLUMN CLTel",
                  "INSERT INTO isi_ELBEREN_Equipamentos (NS, Descr) VALUES ('NS1', 'Portátil')")
        Dim dt = Sql("SELECT Modelo, Marca FROM isi_ELBEREN_Equipamentos")
        ' The equipment's moved Modelo and Marca columns are filled with '' for the existing row.
        Assert.That(dt.Rows(0).ItemArray, [Is].EqualTo({"", ""}))
    End Sub
End Class
