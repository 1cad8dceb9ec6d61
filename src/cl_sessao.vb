''' <summary>
''' Holds the state of one running session: the signed-in user's id, name and level, and the
''' database server, name, credentials and connection string. It also keeps licence and demo flags,
''' the company in use and its name, the version, modules, sector access and the label printer.
''' Every property is a plain read/write pass-through with no validation and no link between fields,
''' so setting Servidor or NomeBaseDados does not change ConnectionString. Values start empty, with
''' level 0, Licenciado False and VersaoDemo True. Cl_Utilizadores reads ConnectionString from the
''' instance held in Variaveis.mySession for every query.
''' </summary>
Public Class cl_sessao
    Private myUserId As String = String.Empty
    Private myUserName As String = String.Empty
    Private myUserNivel As Integer = 0
    Private myConnectionString As String = String.Empty
    Private myLicenciado As Boolean = False
    Private myVersaoDemo As Boolean = True
    Private myServidor As String = String.Empty
    Private mySqlUser As String = String.Empty
    Private mySqlPassword As String = String.Empty
    Private myNomeBaseDados As String = String.Empty
    Private myFicheiroIni As String = String.Empty
    Private myAcessoSectores As String = String.Empty
    Private myEmpresa As String = String.Empty
    Private myEmpresa_Nome As String = String.Empty
    Private myVersao As String = String.Empty
    Private myModulos As String = String.Empty

    Dim _ImpressoraEtiq As String = String.Empty

    Public Property ImpressoraEtiq() As String
        Get
            Return _ImpressoraEtiq
        End Get

        Set(ByVal value As String)
            _ImpressoraEtiq = value
        End Set
    End Property

    Public Property User_Id() As String
        Get
            Return myUserId
        End Get
        Set(ByVal Value As String)
            myUserId = Value
        End Set
    End Property
    Public Property User_Name() As String
        Get
            Return myUserName
        End Get
        Set(ByVal Value As String)
            myUserName = Value
        End Set
    End Property
    Public Property User_Nivel() As Integer
        Get
            Return myUserNivel
        End Get
        Set(ByVal Value As Integer)
            myUserNivel = Value
        End Set
    End Property
    Public Property ConnectionString() As String
        Get
            Return myConnectionString
        End Get
        Set(ByVal Value As String)
            myConnectionString = Value
        End Set
    End Property
    Public Property Licenciado() As Boolean
        Get
            Return myLicenciado
        End Get
        Set(ByVal Value As Boolean)
            myLicenciado = Value
        End Set
    End Property
    Public Property VersaoDemo() As Boolean
        Get
            Return myVersaoDemo
        End Get
        Set(ByVal Value As Boolean)
            myVersaoDemo = Value
        End Set
    End Property
    Public Property Servidor() As String
        Get
            Return myServidor
        End Get
        Set(ByVal Value As String)
            myServidor = Value
        End Set
    End Property
    Public Property NomeBaseDados() As String
        Get
            Return myNomeBaseDados
        End Get
        Set(ByVal Value As String)
            myNomeBaseDados = Value
        End Set
    End Property
    Public Property SqlUser() As String
        Get
            Return mySqlUser
        End Get
        Set(ByVal Value As String)
            mySqlUser = Value
        End Set
    End Property
    Public Property SqlPassword() As String
        Get
            Return mySqlPassword
        End Get
        Set(ByVal Value As String)
            mySqlPassword = Value
        End Set
    End Property
    Public Property FicheiroIni() As String
        Get
            Return myFicheiroIni
        End Get
        Set(ByVal Value As String)
            myFicheiroIni = Value
        End Set
    End Property
    Public Property AcessoSectores() As String
        Get
            Return myAcessoSectores
        End Get
        Set(ByVal Value As String)
            myAcessoSectores = Value
        End Set
    End Property
    Public Property Empresa_Uso() As String
        Get
            Return myEmpresa
        End Get
        Set(ByVal Value As String)
            myEmpresa = Value
        End Set
    End Property
    Public Property Empresa_Uso_Nome() As String
        Get
            Return myEmpresa_Nome
        End Get
        Set(ByVal Value As String)
            myEmpresa_Nome = Value
        End Set
    End Property
    Public Property Versao() As String
        Get
            Return myVersao
        End Get
        Set(ByVal Value As String)
            myVersao = Value
        End Set
    End Property
    Public Property Modulos() As String
        Get
            Return myModulos
        End Get
        Set(ByVal Value As String)
            myModulos = Value
        End Set
    End Property

End Class
