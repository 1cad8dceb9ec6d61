Public Class CatalogoTests
    Private Function Colunas(ByVal sTabela As String) As DataTable
        Return Sql("SELECT COLUMN_NAME, COLUMN_TYPE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA=DATABASE() AND TABLE_NAME='" & sTabela & "'")
    End Function

    Private Function Tipo(ByVal sTabela As String, ByVal sColuna As String) As String
        Dim r = Colunas(sTabela).Select("COLUMN_NAME='" & sColuna & "'")
        Return If(r.Length = 0, "", r(0)("COLUMN_TYPE").ToString())
    End Function

    ' J9: a fresh ERP database gets every table at its latest layout and version 7.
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

    ' From version 4: Acessorios widened, Modelo/Marca moved to the equipment and filled with ''.
    <Test> Public Sub DbUpdate_DeQuatro_MoveModeloEMarca()
        NovaBase("t_cat4", 4)
        Assert.That(Executa("ALTER TABLE isi_ELBEREN_Equipamentos DROP COLUMN Modelo, Marca"))
        Assert.That(Executa("ALTER TABLE isi_ELBEREN_Ordem_Cab ADD Modelo nvarchar(20) Null, Marca nvarchar(20) Null"))
        Assert.That(Executa("ALTER TABLE isi_ELBEREN_Ordem_Cab ALTER COLUMN Acessorios nvarchar(20) NULL"))
        Assert.That(Executa("INSERT INTO isi_ELBEREN_Equipamentos (NS, Descr) VALUES ('NS1', 'Portátil')"))
        Call New cl_DataBaseUpdate().dbUpdate(7)
        Assert.That(Tipo("isi_ELBEREN_Ordem_Cab", "Acessorios"), [Is].EqualTo("varchar(50)"))
        Assert.That(Tipo("isi_ELBEREN_Ordem_Cab", "Modelo"), [Is].Empty)
        Dim dt = Sql("SELECT Modelo, Marca FROM isi_ELBEREN_Equipamentos")
        Assert.That(dt.Rows(0)("Modelo"), [Is].EqualTo(""))
        Assert.That(dt.Rows(0)("Marca"), [Is].EqualTo(""))
        Assert.That(Sql("SELECT VersaoCatalogo FROM isi_sistema WHERE Numero=69").Rows(0)(0), [Is].EqualTo(7))
    End Sub

    ' From version 5: ClTel added and filled with ''.
    <Test> Public Sub DbUpdate_DeCinco_AcrescentaClTel()
        NovaBase("t_cat5", 5)
        Assert.That(Executa("ALTER TABLE isi_ELBEREN_Parametros DROP COLUMN CLTel"))
        Assert.That(Executa("INSERT INTO isi_ELBEREN_Parametros (Numero, Setor) VALUES (1, 'S1')"))
        Call New cl_DataBaseUpdate().dbUpdate(7)
        Assert.That(Sql("SELECT ClTel FROM isi_ELBEREN_Parametros").Rows(0)(0), [Is].EqualTo(""))
    End Sub

    ' The T-SQL procedure can't run on the stand-in: refused, as a server would, and nothing changes.
    <Test> Public Sub ExecutaSql_RecusaProcedimento()
        NovaBase("t_cat0")
        Assert.That(Executa("CREATE PROCEDURE [dbo].[x] @Ordem int AS BEGIN SET NOCOUNT ON; SELECT 1 End"), [Is].False)
        Assert.That(Sql("SHOW PROCEDURE STATUS WHERE Db=DATABASE()").Rows.Count, [Is].EqualTo(0))
    End Sub
End Class
