Imports Geral.Lista
Imports Geral.AcessoDados
Imports Geral

''' <summary>
''' Reads and writes users kept in two tables, isi_Utilizadores and isi_Utilizadores_EXT, joined on
''' CodUtil. Every method opens Geral.AcessoDados with the connection string from
''' Variaveis.mySession, so a session must be set up first.
''' </summary>
Public Class Cl_Utilizadores

    Public Event Mensagem(ByVal sTitulo As String, ByVal sMensagem As String, ByVal iNivel As Integer)

    ''' <summary>
    ''' Deletes the user from both tables. The result is the outcome of the second delete alone,
    ''' because bRet is reassigned, and it is False on any exception.
    ''' </summary>
    Public Function Apagar(ByVal sCodigo As String) As Boolean
        Dim sSql As String = String.Empty
        Dim MySql As New Geral.AcessoDados()
        Dim bRet As Boolean = False

        Try

            MySql.ConectionString = Variaveis.mySession.ConnectionString
            ' Single quotes are doubled before the code goes into the literal, so O'Neil becomes
            ' 'O''Neil'. The same escaping is used by every query in this class.
            sSql = "DELETE FROM isi_Utilizadores WHERE (CodUtil = '" & Replace(sCodigo, "'", "''") & "')"
            bRet = MySql.ExecutaSql(sSql)
            sSql = "DELETE FROM isi_Utilizadores_EXT Where (CodUtil = '" & Replace(sCodigo, "'", "''") & "')"
            bRet = MySql.ExecutaSql(sSql)


        Catch ex As Exception
            bRet = False

        End Try
        Return bRet

    End Function
    ''' <summary>
    ''' Replaces a user with the values in row 0 of dtIn, which must hold CodUtil, Nome, Password,
    ''' eMail, CustoHora and Nivel. Both rows are deleted, then written back inside one
    ''' TransactionScope. It returns True only when every delete and write reported True.
    ''' </summary>
    Public Function Escrever(ByVal dtIn As DataTable, ByVal sCodigo As String) As Boolean


        Dim sSql As String = String.Empty
        Dim MySql As New Geral.AcessoDados()
        MySql.ConectionString = Variaveis.mySession.ConnectionString
        Dim dt As DataTable
        Dim bRet As Boolean = False
        ' The deletes and inserts stand or fall together, so a failed insert leaves the user as it was.
        Dim ts As New Transactions.TransactionScope()


        Try
            sSql = "DELETE FROM isi_Utilizadores WHERE (CodUtil = '" & Replace(sCodigo, "'", "''") & "')"
            bRet = MySql.ExecutaSql(sSql)
            sSql = " delete from isi_Utilizadores_EXT WHERE(CodUtil = '" & Replace(sCodigo, "'", "''") & "')"
            ' And keeps bRet False once any step has failed, so a single failure stops the commit.
            bRet = bRet And MySql.ExecutaSql(sSql)


            ' The SELECT gives DataTable_Set the table shape to write through. After the deletes
            ' above, it finds no rows unless a delete failed, so the insert is the usual path.
            sSql = "SELECT  CodUtil, Nome, Password,eMail,CustoHora FROM   isi_Utilizadores " & _
                "WHERE  (CodUtil = '" & Replace(sCodigo, "'", "''") & "')"
            dt = MySql.DataTable_Get(sSql)
            'CRIA UTILIZADOR PORQUE NÃO EXISTE
            If dt.Rows.Count = 0 Then
                Dim dtRow As DataRow
                dtRow = dt.NewRow()
                dtRow.Item("CodUtil") = dtIn.Rows(0).Item("CodUtil")
                dtRow.Item("Nome") = dtIn.Rows(0).Item("Nome")
                Dim b As New Geral.Base
                ' The password is stored through Encripta. Utilizador_ValidarPassword reverses it
                ' with Desencripta, so the two must stay paired.
                dtRow.Item("Password") = b.Encripta(dtIn.Rows(0).Item("Password"))
                dtRow.Item("eMail") = dtIn.Rows(0).Item("eMail")
                dtRow.Item("CustoHora") = dtIn.Rows(0).Item("CustoHora")
                b = Nothing
                dt.Rows.Add(dtRow)
                bRet = bRet And MySql.DataTable_Set(dt, sSql)
            End If

            sSql = "SELECT CodUtil, Nivel FROM isi_Utilizadores_EXT " & _
               "WHERE  (CodUtil = '" & Replace(sCodigo, "'", "''") & "')"
            dt = MySql.DataTable_Get(sSql)
            If dt.Rows.Count = 0 Then
                Dim dtRow As DataRow

                dtRow = dt.NewRow()

                dtRow.Item("CodUtil") = dtIn.Rows(0).Item("CodUtil")
                dtRow.Item("Nivel") = dtIn.Rows(0).Item("Nivel")

                dt.Rows.Add(dtRow)
                bRet = bRet And MySql.DataTable_Set(dt, sSql)
            End If

            ' Complete is called only when every step succeeded. Without it, disposing the scope
            ' rolls back both deletes and inserts.
            If bRet Then ts.Complete()
        Catch ex As Exception

            bRet = False

        End Try
        ' This sits outside the Try so the scope ends on both the success and the failure path.
        ts.Dispose()

        MySql = Nothing

        dt = Nothing

        Return bRet

    End Function

    ''' <summary>
    ''' Uses an inner join, so a user with no isi_Utilizadores_EXT row returns an empty table.
    ''' Errors are not caught here and reach the caller.
    ''' </summary>
    Public Function Ler(ByVal sCodigo As String) As DataTable
        Dim dt As New DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT u.CodUtil, "
        sSql += " u.Nome, "
        sSql += " u.Password, "
        sSql += " ua.Nivel,u.eMail,u.CustoHora "
        sSql += " From isi_Utilizadores as u INNER JOIN isi_Utilizadores_EXT as ua ON u.CodUtil = ua.CodUtil "

        sSql += " WHERE  (u.CodUtil = '" & Replace(sCodigo, "'", "''") & "')"

        Dim MySql As New Geral.AcessoDados
        MySql.ConectionString = Variaveis.mySession.ConnectionString
        dt = MySql.DataTable_Get(sSql)

        MySql = Nothing
        Return dt

    End Function

    ''' <summary>
    ''' Returns every user, with the code aliased as "Código", which cl_Listas.Utilizadores reads
    ''' back. It returns Nothing on any error.
    ''' </summary>
    Public Function Lista(Optional ByVal bInactivos As Boolean = False) As DataTable

        Dim dt As New DataTable
        Dim sSql As String = String.Empty

        sSql = "SELECT CodUtil AS Código, Nome FROM isi_Utilizadores "

        Try
            Dim MySql As New Geral.AcessoDados
            MySql.ConectionString = Variaveis.mySession.ConnectionString
            dt = MySql.DataTable_Get(sSql)

            MySql = Nothing

        Catch ex As Exception
            dt = Nothing

        End Try


        Return dt
    End Function

    ''' <summary>
    ''' Reads only isi_Utilizadores, with the code aliased as Codigo and the password as stored. It
    ''' returns Nothing on error.
    ''' </summary>
    Public Function Utilizador_Get_Light(ByVal sCodigo As String) As DataTable
        'cria nova tabela
        Dim dt As New DataTable
        Dim sSql As String = String.Empty


        sSql = "SELECT CodUtil as Codigo, "
        sSql += " Nome, "
        sSql += " Password,eMail,CustoHora "
        sSql += " From  isi_Utilizadores "
        sSql += " WHERE  (CodUtil = N'" & Replace(sCodigo, "'", "''") & "')"

        Try
            Dim MySql As New Geral.AcessoDados
            MySql.ConectionString = Variaveis.mySession.ConnectionString
            dt = MySql.DataTable_Get(sSql)
            MySql = Nothing
        Catch ex As Exception
            dt = Nothing
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns True only when the user exists and the decrypted stored password equals sPassword.
    ''' sNome and iNivel are filled before the comparison, so they are set even when the password is
    ''' wrong. sEmpresa and sEmpresa_Nome are not assigned.
    ''' </summary>
    Public Function Utilizador_ValidarPassword(ByVal sUser As String, ByVal sPassword As String, _
                                              ByRef sNome As String, ByRef iNivel As Integer, _
                                               ByRef sEmpresa As String, ByRef sEmpresa_Nome As String) As Boolean
        'cria nova tabela
        Dim dt As New DataTable
        Dim sSql As String = String.Empty
        Dim Base = New Geral.Base
        sSql = "SELECT u.CodUtil, "
        sSql += " u.Nome, "
        sSql += "u.Password, "
        sSql += " afo.Nivel"
        sSql += " From isi_Utilizadores as u INNER JOIN isi_Utilizadores_EXT as afo ON u.CodUtil = afo.CodUtil "
        sSql += " WHERE        (u.CodUtil = N'" & Replace(sUser, "'", "''") & "')"
        Try
            Dim MySql As New Geral.AcessoDados
            MySql.ConectionString = Variaveis.mySession.ConnectionString
            dt = MySql.DataTable_Get(sSql)
            If dt.Rows.Count > 0 Then
                sNome = dt.Rows(0).Item("Nome").ToString()
                ' Nivel goes through text into an Integer, so a non-numeric value throws and the
                ' method returns False.
                iNivel = dt.Rows(0).Item("Nivel").ToString()
                Dim sPass As String = Base.Desencripta(dt.Rows(0).Item("Password").ToString)
                If sPass = sPassword Then
                    Return True
                Else
                    Return False
                End If

            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

    End Function
End Class
