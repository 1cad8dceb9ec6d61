' Lets the user search service orders by state, date range, number, client and several text
' filters, and open them for editing or create new ones. On load the state list gets fixed entries
' and the resolution technician list gets oDados.ListaTecnicosAtr plus a blank row, then LimpaForm
' resets the filters and hides the grid. CarregaOrdens passes the filter controls to
' oDados.LerOrdens and, when rows come back, styles the Syncfusion grouping grid through ActGrelha
' and ActGrelhaCampos before showing it. A double-click on a row, an order picked from
' ListaAssistencias, or Bt_Nova opens FrmAssistencia modally and then reloads the list with the
' same filters.
Imports Syncfusion.GridHelperClasses
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports System.ComponentModel
Imports Syncfusion.Grouping

Public Class FrmListaOrdens
    ''' <summary>
    ''' Data access object shared by the load handler, which reads the technicians, and
    ''' CarregaOrdens, which reads the orders.
    ''' </summary>
    Dim oDados As New Cl_Dados
    Dim myQueroSair As Boolean = False

    Private Sub FrmListaOrdens_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dt As DataTable
        Dim mydtView As DataView
        Dim mydt As DataTable
        ' Centres the form in the screen's working area with integer division; for a working
        ' height of 1000 and a form height of 400, Top = 500 - 200 = 300.
        Me.Top = My.Computer.Screen.WorkingArea.Height \ 2 - Me.Height \ 2
        Me.Left = My.Computer.Screen.WorkingArea.Width \ 2 - Me.Width \ 2
        Me.Icon = FrmMain.Icon
        ' With KeyPreview on, the form's KeyDown sees Enter and Escape before the focused control
        ' does, which is what lets FrmListaOrdens_KeyDown turn them into Tab and Shift+Tab.
        Me.KeyPreview = True

        ' The order of these entries matters: CarregaOrdens sends SelectedIndex, not the text, to
        ' LerOrdens. Inserting or moving an entry therefore changes which state is asked for, and
        ' "Todas" is index 6.
        Cb_Estado.Items.Clear()
        Cb_Estado.Items.Add("Pendente")
        Cb_Estado.Items.Add("Orçamento")
        Cb_Estado.Items.Add("Espera Peças")
        Cb_Estado.Items.Add("Terminada")
        Cb_Estado.Items.Add("Encerrada")
        Cb_Estado.Items.Add("Sem Reparação")
        Cb_Estado.Items.Add("Todas")
        Cb_Estado.SelectedIndex = 0

        'ComboBox Tecnicos Resolução
        Dim drRes As DataRow
        ' A blank row is added so the combo can offer no technician. After sorting by CodResol,
        ' the empty code comes ahead of the others.
        dt = oDados.ListaTecnicosAtr
        drRes = dt.NewRow
        drRes("CodResol") = ""
        drRes("NomeResol") = ""
        dt.Rows.Add(drRes)
        mydtView = New DataView(dt)
        mydtView.Sort = "CodResol"
        ' ToTable builds a new table in the sorted order for the combo to bind to. Binding dt
        ' itself would leave the blank row last.
        mydt = mydtView.ToTable
        With Me.Cb_TecResol
            .Items.Clear()
            .DataSource = mydt
            .DisplayMember = "NomeResol"
            .ValueMember = "CodResol"
        End With

        Me.LimpaForm()

    End Sub
    'Limpa formulario
    Sub LimpaForm()
        ' The default range runs from 365 days ago up to now. Both values carry the time of day,
        ' but CarregaOrdens formats them as yyyy-MM-dd, so only the date is sent. The technician,
        ' local, client reference, equipment and model filters are not reset here.
        Me.dtp_UltData.Value = Now()
        Me.dtp_PrData.Value = DateAdd("d", -365, Now())
        Me.Tb_Cliente.Text = ""
        Me.Tb_Numero.Text = ""
        Cb_Estado.SelectedIndex = 0
        Grid.Visible = False
    End Sub

    Private Sub FrmListaOrdens_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter moves focus forward and Escape moves it back, both as keystrokes sent through
        ' SendKeys. SuppressKeyPress keeps the original key from reaching the focused control.
        If e.KeyData = Keys.Enter Then : e.SuppressKeyPress = True : SendKeys.Send("{TAB}") : End If
        If e.KeyData = Keys.Escape Then : e.SuppressKeyPress = True : SendKeys.Send("+{TAB}") : End If
    End Sub


    Private Sub Bt_Cliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_Cliente.Click
        Dim oListas As New cl_Listas
        Dim Temp As String

        Temp = oListas.ListaClientes()
        ' A Nothing result compares equal to "" in Visual Basic string comparison, so this branch
        ' runs only for a non-empty pick. The pick goes into the box and Tab moves on; otherwise
        ' focus just returns to the box.
        If Temp > "" Then
            Me.Tb_Cliente.Text = Temp
            Me.Tb_Cliente.Select()
            SendKeys.Send("{TAB}")
        Else : Me.Tb_Cliente.Select()
        End If
        oListas = Nothing
    End Sub

    Private Sub Bt_Carga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_Carga.Click
        CarregaOrdens()
    End Sub
    ''' <summary>
    ''' Runs the search with the current filters. It is called by Bt_Carga and again after every
    ''' FrmAssistencia dialog closes, so edits show at once.
    ''' </summary>
    Sub CarregaOrdens()
        Dim dt As DataTable
        Dim sCliente As String
        Dim lnumero As Long

        sCliente = Me.Tb_Cliente.Text
        ' An empty number box, or pasted text that is no number, is sent as 0; the KeyPress handler
        ' below drops letters, punctuation, symbols and white space typed into it.
        If Me.Tb_Numero.Text = "" Then
            lnumero = 0
        Else
            lnumero = RotinasBase.TransformaEmLong(Me.Tb_Numero.Text)
        End If

        ' The technician filter is the selected CodResol, which is the empty code when the blank
        ' row is chosen. The dates go as year-month-day strings.
        dt = oDados.LerOrdens(Me.Cb_Estado.SelectedIndex, Format(Me.dtp_PrData.Value, "yyyy-MM-dd"), Format(Me.dtp_UltData.Value, "yyyy-MM-dd"), lnumero, sCliente, Me.Cb_TecResol.SelectedValue, Me.Tb_Local.Text, Me.Tb_RefCliente.Text, Me.Tb_Equip.Text, Me.Tb_Modelo.Text)
        ' With no rows, the grid is only hidden; its earlier data source stays bound.
        If dt.Rows.Count > 0 Then
            ' The grid is restyled and rebound on every non-empty load. ActGrelha allows adding,
            ' removing and editing, but ActGrelhaCampos marks the named columns read-only.
            ActGrelha(True, True, True)
            ActGrelhaCampos(dt)
            Grid.Visible = True
        Else : Grid.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sets the grid's look, sizing and sorting, and applies the three flags to the table
    ''' descriptor's edit, add and remove permissions.
    ''' </summary>
    Sub ActGrelha(ByVal bPodeAdicionar As Boolean, ByVal bPodeApagar As Boolean, ByVal bPodeEditar As Boolean)
        With Me.Grid
            .GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Metro
            .EnableAutoSize = True
            .Table.DefaultRecordRowHeight = 20
            .Table.DefaultColumnHeaderRowHeight = 20
            .AllowedOptimizations = Syncfusion.Grouping.EngineOptimizations.DisableCounters
            .TableOptions.AllowSortColumns = True
            .TableOptions.ListBoxSelectionColorOptions = GridListBoxSelectionColorOptions.ApplySelectionColor
            .TableDescriptor.AllowEdit = bPodeEditar
            .TableDescriptor.AllowNew = bPodeAdicionar
            .TableDescriptor.AllowRemove = bPodeApagar
            .TopLevelGroupOptions.ShowCaption = False
            .BorderStyle = System.Windows.Forms.BorderStyle.None
        End With
    End Sub

    ''' <summary>
    ''' Kept in a field so the dynamic filter, once wired, lasts for the form's lifetime across
    ''' reloads.
    ''' </summary>
    Private Grid_DF As GridDynamicFilter

    ''' <summary>
    ''' Binds the orders table and sets each column's width, header, alignment and read-only flag by
    ''' name. The names used here must match the columns of the table that LerOrdens returns.
    ''' </summary>
    Sub ActGrelhaCampos(ByVal dt As DataTable)
        With Me.Grid
            ' The data source is set first, because the column descriptors configured below are
            ' built from this table.
            .DataSource = dt
            .TableOptions.AllowSelection = GridSelectionFlags.Row Or GridSelectionFlags.AlphaBlend
            .TableModel.Options.AlphaBlendSelectionColor = Color.Violet
            .TopLevelGroupOptions.ShowCaption = False
            ' The filter is wired to the grid once, not on every reload.
            If Grid_DF Is Nothing Then Grid_DF = New GridDynamicFilter : Grid_DF.WireGrid(Me.Grid)
            .TopLevelGroupOptions.ShowFilterBar = True

            Dim Col As GridColumnDescriptor
            ' Lets every column be filtered from the filter bar while turning off the custom
            ' filter option in its drop-down.
            For Each Col In .TableDescriptor.Columns
                Col.AllowFilter = True
                Col.FilterRowOptions.AllowCustomFilter = False
            Next
            .TableDescriptor.Columns("NoOrdem").Width = 80
            .TableDescriptor.Columns("NoOrdem").HeaderText = "Número"
            .TableDescriptor.Columns("NoOrdem").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("NoOrdem").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("NoOrdem").ReadOnly = True
            .TableDescriptor.Columns("Data").Width = 80
            .TableDescriptor.Columns("Data").HeaderText = "Data"
            ' Dates are shown as day-month-year, e.g. 05-03-2024.
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.ShowButtons = GridShowButtons.Show
            .TableDescriptor.Columns("Data").ReadOnly = True
            .TableDescriptor.Columns("Cliente").Width = 90
            .TableDescriptor.Columns("Cliente").HeaderText = "Cliente"
            .TableDescriptor.Columns("Cliente").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Cliente").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Cliente").ReadOnly = True
            .TableDescriptor.Columns("Nome").Width = 250
            .TableDescriptor.Columns("Nome").HeaderText = "Nome Cliente"
            .TableDescriptor.Columns("Nome").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Nome").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Nome").ReadOnly = True
            .TableDescriptor.Columns("DataEntrega").Width = 70
            .TableDescriptor.Columns("DataEntrega").HeaderText = "Data Entrega"
            .TableDescriptor.Columns("DataEntrega").Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            .TableDescriptor.Columns("DataEntrega").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("DataEntrega").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("DataEntrega").Appearance.AnyRecordFieldCell.ShowButtons = GridShowButtons.Show
            ' DataEntrega is formatted but then taken out of the visible columns, so it stays in
            ' the data without being shown.
            .TableDescriptor.VisibleColumns.Remove("DataEntrega")
            .TableDescriptor.Columns("Garantia").Width = 55
            .TableDescriptor.Columns("Garantia").HeaderText = "Gar."
            .TableDescriptor.Columns("Garantia").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Garantia").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Garantia").ReadOnly = True
            .TableDescriptor.Columns("Prioridade").Width = 70
            .TableDescriptor.Columns("Prioridade").HeaderText = "Prior."
            .TableDescriptor.Columns("Prioridade").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Prioridade").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Prioridade").ReadOnly = True
            .TableDescriptor.Columns("RefCli").Width = 100
            .TableDescriptor.Columns("RefCli").HeaderText = "Ref.Cli."
            .TableDescriptor.Columns("RefCli").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("RefCli").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("RefCli").ReadOnly = True
            .TableDescriptor.Columns("LocalEquip").Width = 100
            .TableDescriptor.Columns("LocalEquip").HeaderText = "Local"
            .TableDescriptor.Columns("LocalEquip").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("LocalEquip").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("LocalEquip").ReadOnly = True
            .TableDescriptor.Columns("Modelo").Width = 100
            .TableDescriptor.Columns("Modelo").HeaderText = "Modelo"
            .TableDescriptor.Columns("Modelo").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Modelo").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Modelo").ReadOnly = True
            .TableDescriptor.Columns("Descr").Width = 120
            .TableDescriptor.Columns("Descr").HeaderText = "Descr. Equip."
            .TableDescriptor.Columns("Descr").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Descr").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Descr").ReadOnly = True
            .TableDescriptor.Columns("Estado").Width = 90
            .TableDescriptor.Columns("Estado").HeaderText = "Estado"
            .TableDescriptor.Columns("Estado").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Estado").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Estado").ReadOnly = True

        End With
    End Sub

    Private Sub Grid_TableControlCurrentCellControlDoubleClick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlControlEventArgs) Handles Grid.TableControlCurrentCellControlDoubleClick
        ' CurrentRecord is Nothing when no record is current, and then the double-click does
        ' nothing.
        Dim Linha As Syncfusion.Grouping.Record = e.TableControl.Table.CurrentRecord
        Dim iEstado As Integer = Cb_Estado.SelectedIndex
        If Not Linha Is Nothing Then
            ' The order number from the clicked row is passed in, and bNovaOrdem False makes the
            ' dialog open that existing order.
            Dim iNumero As Long = Linha.GetValue("NoOrdem")
            Dim FAssist As New FrmAssistencia
            FAssist.inNumero = iNumero
            FAssist.bRefresca = False
            FAssist.bNovaOrdem = False
            ' ShowDialog blocks until the order window closes. The list is then reloaded, and the
            ' dialog is disposed explicitly, since a form shown modally is not disposed when it
            ' closes.
            FAssist.ShowDialog()
            CarregaOrdens()
            FAssist.Dispose()
            FAssist = Nothing
        End If
    End Sub

    Private Sub bt_sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_sair.Click
        myQueroSair = True
        Me.Close()
    End Sub

    Private Sub FrmListaOrdens_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        myQueroSair = True
        ' Leaves Cancel False, so closing always goes ahead.
        e.Cancel = False
    End Sub
    Private Sub Tb_Numero_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tb_Numero.KeyPress
        ' Digits and control keys such as Backspace get through.
        If Char.IsPunctuation(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Bt_Nova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_Nova.Click
        ' A new order is opened with number 0 and bNovaOrdem True. The list is reloaded afterwards
        ' even if the dialog was left without saving.
        Dim iNumero As Long = 0
        Dim FAssist As New FrmAssistencia
        FAssist.inNumero = iNumero
        FAssist.bRefresca = False
        FAssist.bNovaOrdem = True
        FAssist.ShowDialog()
        CarregaOrdens()
        FAssist.Dispose()
        FAssist = Nothing
    End Sub    'Fim Bt_Nova

    ''' <summary>
    ''' Ctrl+L in the client box opens the same client picker as Bt_Cliente, passing on this key
    ''' event as the handler's arguments.
    ''' </summary>
    Private Sub Tb_Cliente_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tb_Cliente.KeyUp
        Select Case e.KeyCode
            Case Keys.L
                If e.Control Then
                    Bt_Cliente_Click(sender, e)
                End If
        End Select
    End Sub

    Private Sub bt_Assist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Assist.Click
        Dim oListas As New cl_Listas
        Dim Temp As String

        ' The chosen order comes back as a string, and TransformaEmLong turns it into the number
        ' the dialog opens. An empty result opens nothing.
        Temp = oListas.ListaAssistencias()
        If Temp > "" Then
            Dim inumero As Long = RotinasBase.TransformaEmLong(Temp)
            Dim FAssist As New FrmAssistencia
            FAssist.inNumero = inumero
            FAssist.bRefresca = False
            FAssist.bNovaOrdem = False
            FAssist.ShowDialog()
            CarregaOrdens()
            FAssist.Dispose()
            FAssist = Nothing
        End If
        oListas = Nothing
    End Sub
End Class
