''' <summary>
''' Each method fetches a DataTable, from Cl_Utilizadores.Lista for users and from cl_Dados for the
''' others. It shows the table in a Geral.Lista selection window with its own title, window width
''' and column widths, set after Lista_Prepara and before Lista_Mostra. It then returns one field of
''' the chosen Syncfusion record: "Código", "NoSérie", "Ordem", "Artigo", "Descritor" or "Barras".
''' When no record comes back, the result is "". Any exception shows a MsgBox with the error and
''' also returns "". ListaAssistencias hides the "Ordem" and "Cliente" columns from view but still
''' returns "Ordem" from the record.
''' </summary>
Public Class cl_Listas
    Public Function Utilizadores() As String
        Dim MyUtil As New ELBEREN.Cl_Utilizadores
        Dim dt As New DataTable
        Dim sCodigo As String = String.Empty
        Dim Registo As Syncfusion.Grouping.Record


        Dim oSel As New Geral.Lista
        Try
            'Utilizadores
            dt = MyUtil.Lista(False)
            oSel.Titulo = "Lista de Utilizadores"
            oSel.LarguraDaJanela = 503
            oSel.Lista_Prepara(dt)
            oSel.Grelha.TableDescriptor.Columns(0).Width = 100
            oSel.Grelha.TableDescriptor.Columns(1).Width = 350
            Registo = oSel.Lista_Mostra()
            If IsNothing(Registo) Then
                sCodigo = ""
            Else
                sCodigo = Registo.GetValue("Código").ToString()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Assistências")
            sCodigo = ""
        End Try
        oSel = Nothing
        MyUtil = Nothing
        Return sCodigo
    End Function
    Public Function ListaClientes() As String
        Dim MyCliente As New cl_Dados
        Dim dt As New DataTable
        Dim sCodigo As String = String.Empty
        Dim Registo As Syncfusion.Grouping.Record
        Dim oSel As New Geral.Lista
        Try
            dt = MyCliente.ListaClientes
            oSel.Titulo = "Lista de Clientes"
            oSel.LarguraDaJanela = 825
            oSel.Lista_Prepara(dt)
            oSel.Grelha.TableDescriptor.Columns(0).Width = 150
            oSel.Grelha.TableDescriptor.Columns(1).Width = 500
            oSel.Grelha.TableDescriptor.Columns(2).Width = 120
            Registo = oSel.Lista_Mostra()
            If IsNothing(Registo) Then
                sCodigo = ""
            Else
                sCodigo = Registo.GetValue("Código").ToString()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Assistências")
            sCodigo = ""
        End Try
        oSel = Nothing
        MyCliente = Nothing
        Return sCodigo
    End Function
    Public Function ListaEquipamentos() As String
        Dim MyEquipamento As New cl_Dados
        Dim dt As New DataTable
        Dim sCodigo As String = String.Empty
        Dim Registo As Syncfusion.Grouping.Record
        Dim oSel As New Geral.Lista
        Try
            dt = MyEquipamento.ListaEquipamentos
            oSel.Titulo = "Lista de Equipamentos"
            oSel.LarguraDaJanela = 605
            oSel.Lista_Prepara(dt)
            oSel.Grelha.TableDescriptor.Columns(0).Width = 150
            oSel.Grelha.TableDescriptor.Columns(1).Width = 400
            Registo = oSel.Lista_Mostra()
            If IsNothing(Registo) Then
                sCodigo = ""
            Else
                sCodigo = Registo.GetValue("NoSérie").ToString()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Assistências")
            sCodigo = ""
        End Try
        oSel = Nothing
        MyEquipamento = Nothing
        Return sCodigo
    End Function
    Public Function CPostais() As String
        Dim MyPostais As New cl_Dados
        Dim dt As New DataTable
        Dim sCodigo As String = String.Empty
        Dim Registo As Syncfusion.Grouping.Record
        Dim oSel As New Geral.Lista
        Try
            dt = MyPostais.ListaPostais
            oSel.Titulo = "Lista de Códigos Postais"
            oSel.LarguraDaJanela = 655
            oSel.Lista_Prepara(dt)
            oSel.Grelha.TableDescriptor.Columns(0).Width = 150
            oSel.Grelha.TableDescriptor.Columns(1).Width = 450
            Registo = oSel.Lista_Mostra()
            If IsNothing(Registo) Then
                sCodigo = ""
            Else
                sCodigo = Registo.GetValue("Código").ToString()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Assistências")
            sCodigo = ""
        End Try
        oSel = Nothing
        MyPostais = Nothing
        Return sCodigo
    End Function
    Public Function ListaAssistencias() As String
        Dim MyCliente As New cl_Dados
        Dim dt As New DataTable
        Dim sCodigo As String = String.Empty
        Dim Registo As Syncfusion.Grouping.Record
        Dim oSel As New Geral.Lista
        Try
            dt = MyCliente.ListaAssistencias
            oSel.Titulo = "Lista de Assistências"
            oSel.LarguraDaJanela = 1240
            oSel.Lista_Prepara(dt)
            oSel.Grelha.TableDescriptor.Columns(0).Width = 80
            oSel.Grelha.TableDescriptor.VisibleColumns.Remove("Ordem")
            oSel.Grelha.TableDescriptor.Columns(1).Width = 100
            oSel.Grelha.TableDescriptor.VisibleColumns.Remove("Cliente")
            oSel.Grelha.TableDescriptor.Columns(2).Width = 300
            oSel.Grelha.TableDescriptor.Columns(3).Width = 300
            oSel.Grelha.TableDescriptor.Columns(4).Width = 200
            oSel.Grelha.TableDescriptor.Columns(5).Width = 100
            oSel.Grelha.TableDescriptor.Columns(6).Width = 200
            oSel.Grelha.TableDescriptor.Columns(7).Width = 80
            oSel.Grelha.TableDescriptor.Columns(7).Appearance.AnyRecordFieldCell.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.Show
            oSel.Grelha.TableDescriptor.Columns(7).Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            Registo = oSel.Lista_Mostra()
            If IsNothing(Registo) Then
                sCodigo = ""
            Else
                sCodigo = Registo.GetValue("Ordem").ToString()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Assistências")
            sCodigo = ""
        End Try
        oSel = Nothing
        MyCliente = Nothing
        Return sCodigo
    End Function
    Public Function ListaArtigos() As String
        Dim MyArtigo As New cl_Dados
        Dim dt As New DataTable
        Dim sCodigo As String = String.Empty
        Dim Registo As Syncfusion.Grouping.Record
        Dim oSel As New Geral.Lista
        Try
            dt = MyArtigo.ListaArtigosbyCodigo
            oSel.Titulo = "Lista de Artigos"
            oSel.LarguraDaJanela = 755
            oSel.Lista_Prepara(dt)
            oSel.Grelha.TableDescriptor.Columns(0).Width = 150
            oSel.Grelha.TableDescriptor.Columns(1).Width = 400
            oSel.Grelha.TableDescriptor.Columns(2).Width = 150
            Registo = oSel.Lista_Mostra()
            If IsNothing(Registo) Then
                sCodigo = ""
            Else
                sCodigo = Registo.GetValue("Artigo").ToString()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Assistências")
            sCodigo = ""
        End Try
        oSel = Nothing
        MyArtigo = Nothing
        Return sCodigo
    End Function
    Public Function ListaDescritores() As String
        Dim MyArtigo As New cl_Dados
        Dim dt As New DataTable
        Dim sCodigo As String = String.Empty
        Dim Registo As Syncfusion.Grouping.Record
        Dim oSel As New Geral.Lista
        Try
            dt = MyArtigo.ListaDescritoresbyCodigo
            oSel.Titulo = "Lista de Descritores"
            oSel.LarguraDaJanela = 605
            oSel.Lista_Prepara(dt)
            oSel.Grelha.TableDescriptor.Columns(0).Width = 150
            oSel.Grelha.TableDescriptor.Columns(1).Width = 400
            Registo = oSel.Lista_Mostra()
            If IsNothing(Registo) Then
                sCodigo = ""
            Else
                sCodigo = Registo.GetValue("Descritor").ToString()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Assistências")
            sCodigo = ""
        End Try
        oSel = Nothing
        MyArtigo = Nothing
        Return sCodigo
    End Function
    Public Function ListaBarras() As String
        Dim Mydados As New cl_Dados
        Dim dt As New DataTable
        Dim sCodigo As String = String.Empty
        Dim Registo As Syncfusion.Grouping.Record
        Dim oSel As New Geral.Lista
        Try
            dt = Mydados.ListaBarras
            oSel.Titulo = "Lista de Cod. Barras"
            oSel.LarguraDaJanela = 755
            oSel.Lista_Prepara(dt)
            oSel.Grelha.TableDescriptor.Columns(0).Width = 150
            oSel.Grelha.TableDescriptor.Columns(1).Width = 400
            oSel.Grelha.TableDescriptor.Columns(2).Width = 150
            Registo = oSel.Lista_Mostra()
            If IsNothing(Registo) Then
                sCodigo = ""
            Else
                sCodigo = Registo.GetValue("Barras").ToString()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Assistências")
            sCodigo = ""
        End Try
        oSel = Nothing
        Mydados = Nothing
        Return sCodigo
    End Function
End Class
