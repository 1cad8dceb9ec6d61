' Fills the repair-order form from database reads made through oDados when a text box is
' validated, and handles leaving the form. Validating the client code loads that client's details,
' or clears them for a final consumer or an unknown code. That run happens only while the shared
' bValidar flag is True. Validating the order number loads the order header, equipment, dates,
' state and three grids, then recalculates totals. Both the exit button and the form's Closing
' event set myQueroSair.
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports isi.GCO.Connector
Imports isi.Toolkit
Imports isi.Toolkit.Documents
Imports Syncfusion
Imports Geral.clGeral
Imports Geral.clTexto
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports EASendMail


Partial Public Class FrmAssistencia
    Inherits System.Windows.Forms.Form

#Region "Declarações"

    ''' <summary>
    ''' Runs only when bValidar is True. Client data are filled from LerCliente, and e-mail and
    ''' phone may come from a client free field instead.
    ''' </summary>
    Private Sub Tb_Cliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Tb_Cliente.Validating
        Dim oData As DataTable
        Dim oDataPostal As DataTable
        Dim sCampo As String

        If bValidar = True Then
            ' Blank text skips every lookup and only clears bValidar at the end.
            If Tb_Cliente.Text > "" Then
                ' The match against sClienteCF ignores case, so "cf" and "CF" both count as the
                ' final consumer.
                If UCase(Tb_Cliente.Text) = UCase(sClienteCF) Then
                    MsgBox("Foi selecionado um Consumidor Final!" & vbCrLf & "Deve preencher os dados relativos ao cliente", MsgBoxStyle.Information, "Assistências")
                    Tb_NomeCli.Text = ""
                    Tb_Morada.Text = ""
                    Tb_Locali.Text = ""
                    Tb_Postal.Text = ""
                    Tb_TelCli.Text = ""
                    tb_Contacto.Text = ""
                    Tb_Mail.Text = ""
                    ' Unlike the unknown-client branch, the NIF here is set to NIFCF rather than
                    ' cleared.
                    Tb_NIF.Text = NIFCF

                    ' Leaving here skips the reset at the end of the sub, so the flag is cleared here.
                    bValidar = False
                    Exit Sub
                End If

                oData = oDados.LerCliente(Tb_Cliente.Text)
                If oData.Rows.Count > 0 Then
                    Tb_NomeCli.Text = oData.Rows(0)("Nome").ToString
                    Tb_Morada.Text = oData.Rows(0)("Morada").ToString
                    Tb_Locali.Text = oData.Rows(0)("Local").ToString
                    Tb_Postal.Text = oData.Rows(0)("CdPostal").ToString
                    ' The postal description comes from a second lookup on the code just loaded,
                    ' and is blank when that code has no row.
                    oDataPostal = oDados.LerPostal(Tb_Postal.Text)
                    If oDataPostal.Rows.Count > 0 Then
                        Desc_CPostal.Text = oDataPostal.Rows(0)("Descr")
                    Else
                        Desc_CPostal.Text = ""
                    End If
                    Tb_NIF.Text = oData.Rows(0)("NContrib").ToString

                    ' The field name is "CL" plus the number padded to two digits. For example,
                    ' sCLMail "3" gives "003", then "03", so "CL03". "10" gives "0010", then "10",
                    ' so "CL10".
                    sCampo = "CL" & Microsoft.VisualBasic.Right("00" & sCLMail, 2)
                    ' The free field is only read when the configured number is between 1 and 10.
                    ' Otherwise the e-mail from the client record is used.
                    If TransformaEmInteiro(sCLMail) >= 1 And
                        TransformaEmInteiro(sCLMail) <= 10 Then
                        oDataPostal = oDados.LerCampoLivreCliente(Tb_Cliente.Text, sCampo)
                        If oDataPostal.Rows.Count > 0 Then
                            ' A non-empty free-field value wins. An empty value or a missing row
                            ' falls back to the record's eMail column.
                            If oDataPostal.Rows(0)(0).ToString > "" Then
                                Tb_Mail.Text = oDataPostal.Rows(0)(0).ToString
                            Else
                                Tb_Mail.Text = oData.Rows(0)("eMail").ToString
                            End If
                        Else
                            Tb_Mail.Text = oData.Rows(0)("eMail").ToString
                        End If
                    Else
                        ' fica com o e-mail da ficha do cliente
                        Tb_Mail.Text = oData.Rows(0)("eMail").ToString
                    End If

                    ' The same rule applies to the phone, using sCLTel and the Telef column. Here
                    ' sCampo is rebuilt inside the range check.
                    If TransformaEmInteiro(sCLTel) >= 1 And
                        TransformaEmInteiro(sCLTel) <= 10 Then
                        sCampo = "CL" & Microsoft.VisualBasic.Right("00" & sCLTel, 2)
                        oDataPostal = oDados.LerCampoLivreCliente(Tb_Cliente.Text, sCampo)
                        If oDataPostal.Rows.Count > 0 Then
                            If oDataPostal.Rows(0)(0).ToString > "" Then
                                Tb_TelCli.Text = oDataPostal.Rows(0)(0).ToString
                            Else
                                Tb_TelCli.Text = oData.Rows(0)("Telef").ToString
                            End If
                        Else
                            Tb_TelCli.Text = oData.Rows(0)("Telef").ToString
                        End If
                    Else
                        Tb_TelCli.Text = oData.Rows(0)("Telef").ToString
                    End If
                Else
                    ' For an unknown code the message is shown and the client fields are emptied,
                    ' including the NIF.
                    MsgBox("Cliente não existente!", MsgBoxStyle.Information, "Assistências")
                    Tb_NomeCli.Text = ""
                    Tb_Morada.Text = ""
                    Tb_Locali.Text = ""
                    Tb_Postal.Text = ""
                    Tb_TelCli.Text = ""
                    tb_Contacto.Text = ""
                    Tb_Mail.Text = ""
                    Tb_NIF.Text = ""
                End If
            End If
        End If
        ' The next Validating does nothing until bValidar is set to True again.
        bValidar = False
    End Sub

    ''' <summary>
    ''' Loads the whole order for the typed number. If LerOrdemCab returns no row, nothing on the
    ''' form changes.
    ''' </summary>
    Private Sub Tb_Numero_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Tb_Numero.Validating
        Dim oData As DataTable
        Dim oEquipa As DataTable
        Dim lNumero As Long

        lNumero = TransformaEmLong(Tb_Numero.Text)
        oData = oDados.LerOrdemCab(lNumero)
        If oData.Rows.Count > 0 Then
            Dtp_DtEntrada.Value = oData.Rows(0)("Data")
            ' The equipment code is stored first and then used for its own lookup. If no equipment
            ' row is found, description, brand and model are blanked.
            tb_Equip.Text = oData.Rows(0)("Equipamento")
            oEquipa = oDados.LerEquipamento(tb_Equip.Text)
            If oEquipa.Rows.Count > 0 Then
                tb_DescrEquip.Text = oEquipa.Rows(0)("Descr")
                Tb_Marca.Text = oEquipa.Rows(0)("Marca")
                Tb_Modelo.Text = oEquipa.Rows(0)("Modelo")
            Else
                tb_DescrEquip.Text = ""
                Tb_Marca.Text = ""
                Tb_Modelo.Text = ""
            End If

            LerCliente_ATI(lNumero)

            ' A Garantia of 0 leaves the box unticked. Any other value ticks it.
            If oData.Rows(0)("Garantia") = 0 Then
                cb_Garantia.Checked = False
            Else
                cb_Garantia.Checked = True
            End If
            Tb_Avaria.Text = oData.Rows(0)("Avaria")
            tb_EstadoEquip.Text = oData.Rows(0)("EstadoEquip")
            Tb_Local.Text = oData.Rows(0)("LocalEquip")
            Tb_Trabalhos.Text = TransformaEmString(oData.Rows(0)("Trabalhos"))
            Tb_Acess.Text = oData.Rows(0)("Acessorios")
            Tb_RefCli.Text = oData.Rows(0)("RefCli")
            ' An empty value or the picker's MinDate both mean no date. The text box is shown in
            ' place of the picker, and the picker value is left unchanged. A stored date ticks the
            ' picker, so that saving keeps it.
            If oData.Rows(0)("DataPrevista").ToString = "" Then
                dtp_DataPrev.Visible = False
                Tb_DataPrev.Visible = True
            Else
                If CDate(oData.Rows(0)("DataPrevista").ToString) = dtp_DataPrev.MinDate Then
                    dtp_DataPrev.Visible = False
                    Tb_DataPrev.Visible = True
                Else
                    dtp_DataPrev.Visible = True
                    Tb_DataPrev.Visible = False
                    dtp_DataPrev.Value = oData.Rows(0)("DataPrevista")
                    dtp_DataPrev.Checked = True
                End If
            End If
            ' The delivery date follows the same empty, MinDate or stored-date rule, with its own
            ' picker and text box. So do the finished and closed dates below.
            If oData.Rows(0)("DataEntrega").ToString = "" Then
                dtp_DataEntrega.Visible = False
                Tb_DataEntrega.Visible = True
            Else
                If CDate(oData.Rows(0)("DataEntrega").ToString) = dtp_DataEntrega.MinDate Then
                    dtp_DataEntrega.Visible = False
                    Tb_DataEntrega.Visible = True
                Else
                    dtp_DataEntrega.Visible = True
                    Tb_DataEntrega.Visible = False
                    dtp_DataEntrega.Value = oData.Rows(0)("DataEntrega")
                    dtp_DataEntrega.Checked = True
                End If
            End If
            If oData.Rows(0)("DataTerminada").ToString = "" Then
                Dtp_DataTerm.Visible = False
                Tb_DataTerm.Visible = True
            Else
                If CDate(oData.Rows(0)("DataTerminada").ToString) = Dtp_DataTerm.MinDate Then
                    Dtp_DataTerm.Visible = False
                    Tb_DataTerm.Visible = True
                Else
                    Dtp_DataTerm.Visible = True
                    Tb_DataTerm.Visible = False
                    Dtp_DataTerm.Value = oData.Rows(0)("DataTerminada")
                    Dtp_DataTerm.Checked = True
                End If
            End If
            If oData.Rows(0)("DataEncerrada").ToString = "" Then
                Dtp_DataEnc.Visible = False
                Tb_DataEnc.Visible = True
            Else
                If CDate(oData.Rows(0)("DataEncerrada").ToString) = Dtp_DataEnc.MinDate Then
                    Dtp_DataEnc.Visible = False
                    Tb_DataEnc.Visible = True
                Else
                    Dtp_DataEnc.Visible = True
                    Tb_DataEnc.Visible = False
                    Dtp_DataEnc.Value = oData.Rows(0)("DataEncerrada")
                    Dtp_DataEnc.Checked = True
                End If
            End If
            ' The technician column is given to the combo as a string SelectedValue, so it must
            ' match the combo's value member as text.
            Cb_TecResol.SelectedValue = oData.Rows(0)("Tecnico").ToString
            Tb_Obs.Text = oData.Rows(0)("Obs")
            ' The raw state is kept in iEstado as form-wide state. The label below maps 0 to 4 to
            ' their names, and any other value leaves the label as it was.
            iEstado = oData.Rows(0)("Estado")
            Select Case oData.Rows(0)("Estado")
                Case 0
                    lb_Estado.Text = "Pendente"
                Case 1
                    lb_Estado.Text = "Orçamento"
                Case 2
                    lb_Estado.Text = "Aguarda Peças"
                Case 3
                    lb_Estado.Text = "Terminada"
                Case 4
                    lb_Estado.Text = "Encerrada"
            End Select
            ' The priority value is used directly as the combo's SelectedIndex, so stored
            ' priorities must match item positions, for example 0 for the first item.
            cb_Prior.SelectedIndex = TransformaEmInteiro(oData.Rows(0)("Prioridade"))

            ' Grelha Operadores
            oData = oDados.LerOpera(lNumero)
            ActGrelha(Grid_Opera, True, True, True)
            ActGrelhaCampos_Opera(Grid_Opera, oData)

            ' Grelha Materiais
            oData = oDados.LerMaterial(lNumero)
            ActGrelha(Grid_Materiais, True, True, True)
            ActGrelhaCampos_Materiais(Grid_Materiais, oData)

            ' Grelha Serv. Externo
            oData = oDados.LerServExterno(lNumero)
            ActGrelha(Grid_Externo, True, True, True)
            ActGrelhaCampos_Externo(Grid_Externo, oData)
            ' Totals are recalculated only after all three grids have been reloaded.
            CalculaTotais()
        End If
    End Sub

    Private Sub bt_sair_Click(sender As System.Object, e As System.EventArgs) Handles bt_sair.Click
        ' The flag is set before Close, so it is already True when the Closing handler runs.
        myQueroSair = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every close, whether from the exit button or the window itself, sets myQueroSair and clears
    ''' Cancel, so this handler never stops the form from closing.
    ''' </summary>
    Private Sub FrmAssistencia_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        myQueroSair = True
        e.Cancel = False
    End Sub

#End Region
End Class
