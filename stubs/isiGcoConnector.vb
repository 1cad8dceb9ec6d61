' Stand-in for the ERP's SDK (isiKernel2022S / isiGcoConnector2022S, not to be had here): a
' session for a company and commercial documents kept in the table isi_SDK_Documentos of the
' ERP database stand-in, numbered per type and series from 1; a document takes its quantity out
' of the warehouse stock in ArtArm, and deleting it puts the quantity back.
Imports MySqlConnector

Namespace isiKernel2022S
    Public Class Result
        Public Property Sucesso As Boolean
        Public Property Mensagem As String = ""
        Public Property Numero As Long
    End Class

    Public Class ApiXGCO
        Public Property Empresa As String = ""
        Public Property ConnectionString As String = ""

        ''' <summary>Opens the session for the company on the ERP's database.</summary>
        Public Function Abrir(ByVal sEmpresa As String, ByVal sConnectionString As String) As Result
            Empresa = sEmpresa
            ConnectionString = sConnectionString
            Try
                Using cn = New Geral.AcessoDados With {.ConectionString = sConnectionString}.Abrir()
                End Using
                Return New Result With {.Sucesso = True}
            Catch ex As Exception
                Return New Result With {.Mensagem = ex.Message}
            End Try
        End Function
    End Class
End Namespace

Namespace isiGcoConnector2022S
    Public Class DocumentoComercial
        Private ReadOnly mApi As isiKernel2022S.ApiXGCO

        Public Sub New(ByVal oApi As isiKernel2022S.ApiXGCO)
            mApi = oApi
        End Sub

        Private Shared Function Comando(ByVal cn As MySqlConnection, ByVal tr As MySqlTransaction, ByVal sSql As String, ParamArray valores() As Object) As MySqlCommand
            Dim cmd As New MySqlCommand(sSql, cn, tr)
            For i = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            Return cmd
        End Function

        ''' <summary>Creates a document of one line; Result.Numero is its number.</summary>
        Public Function Inserir(ByVal sTpDoc As String, ByVal sSerie As String, ByVal sSetor As String,
                                ByVal sArmazem As String, ByVal sArtigo As String, ByVal dQtd As Decimal) As isiKernel2022S.Result
            Try
                Using cn = New Geral.AcessoDados With {.ConectionString = mApi.ConnectionString}.Abrir(), tr = cn.BeginTransaction()
                    If CLng(Comando(cn, tr, "SELECT COUNT(*) FROM ArtArm WHERE Artigo=@p0 AND Armazem=@p1", sArtigo, sArmazem).ExecuteScalar()) = 0 Then
                        Return New isiKernel2022S.Result With {.Mensagem = "Artigo " & sArtigo & " não existe no armazém " & sArmazem}
                    End If
                    Dim n = CLng(Comando(cn, tr, "SELECT COALESCE(MAX(Numero),0)+1 FROM isi_SDK_Documentos WHERE TpDoc=@p0 AND Serie=@p1 FOR UPDATE", sTpDoc, sSerie).ExecuteScalar())
                    Comando(cn, tr, "INSERT INTO isi_SDK_Documentos (TpDoc,Serie,Numero,Setor,Armazem,Artigo,Qtd) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6)",
                            sTpDoc, sSerie, n, sSetor, sArmazem, sArtigo, dQtd).ExecuteNonQuery()
                    Comando(cn, tr, "UPDATE ArtArm SET Stock=Stock-@p2 WHERE Artigo=@p0 AND Armazem=@p1", sArtigo, sArmazem, dQtd).ExecuteNonQuery()
                    tr.Commit()
                    Return New isiKernel2022S.Result With {.Sucesso = True, .Numero = n}
                End Using
            Catch ex As Exception
                Return New isiKernel2022S.Result With {.Mensagem = ex.Message}
            End Try
        End Function

        ''' <summary>Removes a document; one it does not hold fails with a message.</summary>
        Public Function Delete(ByVal sTpDoc As String, ByVal sSetor As String, ByVal sSerie As String, ByVal sNumero As String) As isiKernel2022S.Result
            Try
                Using cn = New Geral.AcessoDados With {.ConectionString = mApi.ConnectionString}.Abrir(), tr = cn.BeginTransaction()
                    Const sOnde As String = " FROM isi_SDK_Documentos WHERE TpDoc=@p0 AND Setor=@p1 AND Serie=@p2 AND Numero=@p3"
                    Dim dt As New DataTable
                    Using rd = Comando(cn, tr, "SELECT Armazem,Artigo,Qtd" & sOnde, sTpDoc, sSetor, sSerie, Val(sNumero)).ExecuteReader()
                        dt.Load(rd)
                    End Using
                    If dt.Rows.Count = 0 Then
                        Return New isiKernel2022S.Result With {.Mensagem = "Documento " & sTpDoc & "/" & sSerie & "/" & sNumero & " não existe"}
                    End If
                    Comando(cn, tr, "UPDATE ArtArm SET Stock=Stock+@p2 WHERE Artigo=@p0 AND Armazem=@p1",
                            dt.Rows(0)("Artigo"), dt.Rows(0)("Armazem"), dt.Rows(0)("Qtd")).ExecuteNonQuery()
                    Comando(cn, tr, "DELETE" & sOnde, sTpDoc, sSetor, sSerie, Val(sNumero)).ExecuteNonQuery()
                    tr.Commit()
                    Return New isiKernel2022S.Result With {.Sucesso = True}
                End Using
            Catch ex As Exception
                Return New isiKernel2022S.Result With {.Mensagem = ex.Message}
            End Try
        End Function
    End Class
End Namespace
