''' <summary>
''' Test helpers: a fresh ERP database on the MariaDB stand-in with the session pointed at it by the
''' start's own code, and answers to the program's modal messages.
''' </summary>
Public Module Apoio
    Public ReadOnly Raiz As String = IO.Path.GetFullPath(IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))
    ''' <summary>Texts of the messages the program showed, and the answers to give them in turn (OK when none).</summary>
    Public ReadOnly Mensagens As New List(Of String)
    Public ReadOnly Respostas As New Queue(Of DialogResult)
    ''' <summary>Steps to run on a modal window of the program when one with this title opens.</summary>
    Public ReadOnly AoAbrir As New Dictionary(Of String, Action(Of Form))
    Private WithEvents Relogio As Timer

    ''' <summary>A fresh database from stubs/erp.sql, brought to version 7 as the start does.</summary>
    Public Sub NovaBase(ByVal sBase As String, Optional ByVal iVersao As Integer = 7)
        Dim p = Process.Start(New ProcessStartInfo("bash", IO.Path.Combine(Raiz, "stubs", "mariadb.sh") & " " & sBase & " --fresh") With {.UseShellExecute = False})
        p.WaitForExit()
        Assert.That(p.ExitCode, [Is].EqualTo(0), "stubs/mariadb.sh")
        Dim sIni = IO.Path.Combine(IO.Path.GetTempPath(), sBase & ".ini")
        IO.File.WriteAllText(sIni, "[BaseDados]" & vbLf & "Servidor=127.0.0.1" & vbLf & "BaseDados=" & sBase & vbLf &
                             "Utilizador=elberen" & vbLf & "Password=elberen" & vbLf & "[ERP]" & vbLf & "Empresa=DEMO" & vbLf)
        Arranque.LerDefinicoes(sIni)
        If iVersao > 0 Then Call New cl_DataBaseUpdate().dbUpdate(iVersao)
        mApiXGCO.Abrir(mySession.Empresa_Uso, mySession.ConnectionString)
        mySession.User_Id = "admin"
        Mensagens.Clear()
        Respostas.Clear()
        AoAbrir.Clear()
    End Sub

    Public Function Sql(ByVal sSql As String) As DataTable
        Return New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}.DataTable_Get(sSql)
    End Function

    Public Function Executa(ByVal sSql As String) As Boolean
        Return New Geral.AcessoDados With {.ConectionString = mySession.ConnectionString}.ExecutaSql(sSql)
    End Function

    ''' <summary>Runs the steps once the form is shown, then closes it if they left it open; a failed step fails the test.</summary>
    Public Sub Abre(ByVal f As Form, ByVal passos As Action)
        Dim erro As Exception = Nothing
        AddHandler f.Shown, Sub()
                                f.BeginInvoke(Sub()
                                                  Try
                                                      passos()
                                                  Catch ex As Exception
                                                      erro = ex
                                                  Finally
                                                      If f.Visible Then f.Close()
                                                  End Try
                                              End Sub)
                            End Sub
        Responde()
        f.ShowDialog()
        If erro IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(erro).Throw()
    End Sub

    ''' <summary>Raises a control's protected On... event method, as Windows Forms does for input.</summary>
    Public Sub Evento(ByVal c As Control, ByVal sMetodo As String, ByVal e As EventArgs)
        c.GetType().GetMethod(sMetodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Public Sub Responde()
        If Relogio Is Nothing Then
            Relogio = New Timer With {.Interval = 100}
            Relogio.Start()
        End If
    End Sub

    ' A message box (Mono's MessageBoxForm) is answered with the next answer; its text is kept.
    Private Sub Relogio_Tick(sender As Object, e As EventArgs) Handles Relogio.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If AoAbrir.ContainsKey(f.Text) AndAlso f.Visible Then
                Dim passo = AoAbrir(f.Text)
                AoAbrir.Remove(f.Text)
                passo(f)
            End If
            If f.GetType().Name <> "MessageBoxForm" Then Continue For
            Dim sTexto = String.Join(" ", f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) CStr(c.GetValue(f))))
            Mensagens.Add(sTexto)
            f.DialogResult = If(Respostas.Count > 0, Respostas.Dequeue(), DialogResult.OK)
        Next
    End Sub
End Module
