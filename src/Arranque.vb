''' <summary>
''' The start: the database settings from ELBEREN.ini beside the program, the catalogue brought to
''' its latest version, the login, the ERP session, then the main window.
''' </summary>
Public Module Arranque
    Public Const VersaoCatalogo As Integer = 7

    Public Sub Main()
        Application.EnableVisualStyles()
        LerDefinicoes(IO.Path.Combine(Application.StartupPath, "ELBEREN.ini"))
        Try
            Dim oUpdate As New cl_DataBaseUpdate
            oUpdate.dbUpdate(VersaoCatalogo)
        Catch ex As Exception
            MsgBox("Não foi possível ligar à base de dados!" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ELBEREN")
            Exit Sub
        End Try
        Dim FLogin As New FrmLogin
        If FLogin.ShowDialog() <> DialogResult.OK Then Exit Sub
        mApiXGCO.Abrir(mySession.Empresa_Uso, mySession.ConnectionString)
        Application.Run(FrmMain)
    End Sub

    ''' <summary>Reads the database settings and the ERP company into mySession.</summary>
    Public Sub LerDefinicoes(ByVal sFicheiroIni As String)
        mySession.FicheiroIni = sFicheiroIni
        Dim Ini As New Geral.ini
        Ini.FicheiroIni = sFicheiroIni
        mySession.Servidor = Ini.Ler("BaseDados", "Servidor", False)
        mySession.NomeBaseDados = Ini.Ler("BaseDados", "BaseDados", False)
        mySession.SqlUser = Ini.Ler("BaseDados", "Utilizador", False)
        mySession.SqlPassword = Ini.Ler("BaseDados", "Password", False)
        mySession.Empresa_Uso = Ini.Ler("ERP", "Empresa", False)
        mySession.ConnectionString = "Server=" & mySession.Servidor & ";Database=" & mySession.NomeBaseDados &
            ";User ID=" & mySession.SqlUser & ";Password=" & mySession.SqlPassword
    End Sub

    ''' <summary>Checks the user's password and, when right, makes them the session's user.</summary>
    Public Function Entrar(ByVal sUser As String, ByVal sPassword As String) As Boolean
        Dim sNome As String = ""
        Dim iNivel As Integer = 0
        Dim oUtil As New Cl_Utilizadores
        If sUser = "" Or sPassword = "" Then Return False
        If Not oUtil.Utilizador_ValidarPassword(sUser, sPassword, sNome, iNivel, mySession.Empresa_Uso, mySession.Empresa_Uso_Nome) Then Return False
        mySession.User_Id = sUser
        mySession.User_Name = sNome
        mySession.User_Nivel = iNivel
        Return True
    End Function
End Module
