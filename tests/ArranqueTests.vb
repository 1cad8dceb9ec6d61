''' <summary>
''' Checks the start on a fresh database: the connection string points at it, the catalogue stands
''' at version 7, and login turns down a wrong or empty password but accepts the right one and loads
''' the user's name and level.
''' </summary>
Public Class ArranqueTests
    ' The start's settings, the catalogue brought to version 7, and the login.
    <Test> Public Sub Arranque_LigaAtualizaCatalogoEValidaLogin()
        NovaBase("t_arranque")
        Assert.That(mySession.ConnectionString, Does.Contain("Database=t_arranque"))
        Assert.That(Sql("SELECT VersaoCatalogo FROM isi_sistema WHERE Numero=69").Rows(0)(0), [Is].EqualTo(7))
        Assert.That(Arranque.Entrar("admin", "errada"), [Is].False)
        Assert.That(Arranque.Entrar("admin", ""), [Is].False)
        Assert.That(Arranque.Entrar("admin", "admin"), [Is].True)
        Assert.That(mySession.User_Name, [Is].EqualTo("Administrador"))
        Assert.That(mySession.User_Nivel, [Is].EqualTo(2))
    End Sub
End Class
