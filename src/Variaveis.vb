''' <summary>
''' The session of the running program: the logged-in user and the database settings, and the
''' ERP SDK's session object.
''' </summary>
Public Module Variaveis
    Public mySession As New cl_sessao
    Public mApiXGCO As New isiKernel2022S.ApiXGCO
End Module
