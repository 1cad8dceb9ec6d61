' Shows one of four reports on service assistances over a date range, chosen by inTipo: by date,
' by technician, by state, or sale against cost. The caller sets inTipo before the form loads;
' Load uses it to set the title and whether the state combo shows. Processar then fetches a
' DataTable from oDados for the same type. It binds that table to the Syncfusion grouping grid
' through ActGrelha and one of the ActGrelhaCampos_* methods. Print_MBA prints the bound grid with
' a custom header and footer, and Limpar returns the form to its empty state between runs.
Imports System.IO.StringWriter
Imports System.Data
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Drawing
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.GridHelperClasses
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Grouping

''' <summary>
''' Every report path goes through the single Grid control. Each run rebinds that grid and
''' reconfigures it from scratch.
''' </summary>
Public Class FrmAnalise
    ''' <summary>
    ''' Report kind, read by Load, Processar and the print header. Only values 1 to 4 are handled.
    ''' Any other value leaves the title unset and makes Processar report no data, because no query
    ''' runs. It must be assigned before the form is shown, since Load reads it once.
    ''' </summary>
    Public inTipo As Short

    ''' <summary>
    ''' One data-access instance serves all four queries, which Processar picks by inTipo.
    ''' </summary>
    Dim oDados As New Cl_Dados

    ''' <summary>
    ''' Sets up the form from inTipo, then calls Limpar so every run starts with an empty, hidden
    ''' grid.
    ''' </summary>
    Private Sub FrmAnalise_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Centres the form in the screen's working area using integer division. For example, a
        ' working-area height of 1040 and a form height of 600 give a Top of 520 - 300 = 220.
        Me.Top = My.Computer.Screen.WorkingArea.Height \ 2 - Me.Height \ 2
        Me.Left = My.Computer.Screen.WorkingArea.Width \ 2 - Me.Width \ 2

        Me.Icon = FrmMain.Icon
        ' KeyPreview lets FrmAnalise_KeyDown see Enter and Escape before the focused control
        ' handles them.
        Me.KeyPreview = True

        ' Only type 3 shows the state filter. The other three types hide the label and combo, so
        ' Processar's state argument only matters for type 3.
        Select Case inTipo
            Case 1
                Me.Text = "Assistências por Data"
                lb_Estado.Visible = False
                cb_Estado.Visible = False
            Case 2
                Me.Text = "Assistências por Técnico"
                lb_Estado.Visible = False
                cb_Estado.Visible = False
            Case 3
                Me.Text = "Assistências por Estado"
                lb_Estado.Visible = True
                cb_Estado.Visible = True
                ' The combo is cleared before it is filled, so the list never duplicates. Item
                ' positions 0 to 4 are what Processar passes on as SelectedIndex, so reordering
                ' these lines changes what the query receives.
                Me.cb_Estado.Items.Clear()
                Me.cb_Estado.Items.Add("Pendente")
                Me.cb_Estado.Items.Add("Orçamento")
                Me.cb_Estado.Items.Add("Agurada Peças")
                Me.cb_Estado.Items.Add("Terminada")
                Me.cb_Estado.Items.Add("Encerrada")
            Case 4
                Me.Text = "Assistências Venda/Custo"
                lb_Estado.Visible = False
                cb_Estado.Visible = False
        End Select

        ' Clears the selection only after the combo has been filled, so type 3 also opens with no
        ' state chosen.
        Limpar()

    End Sub

    ''' <summary>
    ''' Resets the form to its pre-query state. Both dates go to the current moment, the grid is
    ''' hidden, printing is disabled, and the expand button is hidden with the caption that matches
    ''' expanded groups. Processar also calls it when a query returns nothing, so the user's chosen
    ''' dates are reset as well.
    ''' </summary>
    Public Sub Limpar()
        Me.dtp_PrData.Value = Now
        Me.dtp_UltData.Value = Now

        ' The print button stays disabled until Processar has bound rows, so Print_MBA is never
        ' reached with an empty grid through the button.
        Me.Grid.Visible = False
        Me.bt_Imp.Enabled = False
        Me.Bt_Expand.Visible = False
        ' The caption is the only record of whether groups are expanded. Bt_Expand_Click reads it,
        ' so it must agree with the grid's state whenever the button is visible.
        Me.Bt_Expand.Text = "&Colapsar"
        ' An index of -1 means no state is chosen. Processar passes -1 through unchanged if the
        ' user runs a type-3 query without choosing one.
        Me.cb_Estado.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Turns Enter into forward field navigation and Escape into backward navigation. It only works
    ''' because KeyPreview is set in Load.
    ''' </summary>
    Private Sub FrmAnalise_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' SuppressKeyPress stops the key from reaching the control, so Enter does not also trigger
        ' a default button or insert text.
        If e.KeyData = Keys.Enter Then
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If

        ' "+{TAB}" is Shift+Tab, so Escape moves focus to the previous control instead of closing
        ' anything.
        If e.KeyData = Keys.Escape Then
            e.SuppressKeyPress = True
            SendKeys.Send("+{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Closing is never cancelled here, so the form always closes when asked.
    ''' </summary>
    Private Sub FrmAnalise_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = False

    End Sub

    Private Sub Bt_sair_Click(sender As Object, e As EventArgs) Handles Bt_sair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets the results and returns focus to the first date so a new range can be entered at
    ''' once.
    ''' </summary>
    Private Sub btCancGerar_Click(sender As Object, e As EventArgs) Handles btCancGerar.Click
        Limpar()
        Me.dtp_PrData.Select()
    End Sub

    Private Sub bt_Atual_Click(sender As Object, e As EventArgs) Handles bt_Atual.Click
        Processar()
    End Sub

    ''' <summary>
    ''' Builds the report for the current inTipo. It turns the picker values into whole-day bounds,
    ''' runs the matching query, and hands the result to the matching grid layout; empty results go
    ''' back to the cleared state instead. Type 4 is the only type whose data is reshaped locally
    ''' before it is shown.
    ''' </summary>
    Public Sub Processar()
        Dim dt As New DataTable
        Dim dt_fat_custos As New DataTable
        Dim drDados As DataRow
        Dim drFat_Custos As DataRow

        ' The time parts are fixed so that any picked time is ignored. The start becomes 00:00:00
        ' of the first day and the end 23:59:59 of the last day, which makes both days fully
        ' included. The strings use the yyyy-MM-dd order regardless of the display culture.
        Dim strData_de As String = Format(Me.dtp_PrData.Value, "yyyy-MM-dd 00:00:00")
        Dim strData_ate As String = Format(Me.dtp_UltData.Value, "yyyy-MM-dd 23:59:59")

        ' If inTipo is outside 1 to 4, no branch runs, dt stays the empty table created above, and
        ' the no-data message is shown.
        Select Case inTipo
            Case 1
                dt = oDados.LerAssData(strData_de, strData_ate)
            Case 2
                dt = oDados.LerAssTec(strData_de, strData_ate)
            Case 3
                ' The state filter is the combo position (0 to 4, or -1 when nothing is chosen),
                ' not the item text.
                dt = oDados.LerAssEstado(strData_de, strData_ate, Me.cb_Estado.SelectedIndex)
            Case 4
                dt = oDados.LerAssFatCustos(strData_de, strData_ate)
        End Select

        ' Any row at all counts as a result. The grid is shown before it is configured so the
        ' layout applies to a visible control.
        If dt.Rows.Count > 0 Then
            Me.Grid.Visible = True

            ' The three False arguments make the grid read-only: no adding, deleting or editing of
            ' records. The general look is set here, before each type-specific method binds its
            ' data and sets the columns.
            ActGrelha(Me.Grid, False, False, False)

            Select Case inTipo
                Case 1
                    ActGrelhaCampos_Data(dt)
                Case 2
                    ActGrelhaCampos_Tec(dt)
                    ' Only the grouped layouts (types 2 and 3) get the expand/collapse button.
                    ' Types 1 and 4 leave it hidden as Limpar set it.
                    Me.Bt_Expand.Visible = True
                Case 3
                    ActGrelhaCampos_Estado(dt)
                    Me.Bt_Expand.Visible = True
                Case 4

                    ' Type 4 is displayed from a new table rather than the query result. These
                    ' eleven columns are exactly the names ActGrelhaCampos_FatCustos formats, so
                    ' the two lists must stay in step.
                    dt_fat_custos.Columns.Add("Data", GetType(Date))
                    dt_fat_custos.Columns.Add("NoOrdem", GetType(Long))
                    dt_fat_custos.Columns.Add("Cliente", GetType(String))
                    dt_fat_custos.Columns.Add("Nome", GetType(String))
                    dt_fat_custos.Columns.Add("Tecnico", GetType(String))
                    dt_fat_custos.Columns.Add("DataEntrega", GetType(Date))

                    dt_fat_custos.Columns.Add("ValorVenda", GetType(Decimal))
                    dt_fat_custos.Columns.Add("ValorCusto", GetType(Decimal))
                    dt_fat_custos.Columns.Add("MrgValor", GetType(Decimal))
                    dt_fat_custos.Columns.Add("PerMrgCusto", GetType(Decimal))
                    dt_fat_custos.Columns.Add("PerMrgVenda", GetType(Decimal))

                    ' Copies the descriptive fields row by row and derives the money columns, so
                    ' the grid shows one row per source row.
                    For Each drDados In dt.Rows
                        drFat_Custos = dt_fat_custos.NewRow()

                        drFat_Custos("Data") = drDados("Data")
                        drFat_Custos("NoOrdem") = drDados("NoOrdem")
                        drFat_Custos("Cliente") = drDados("Cliente")
                        drFat_Custos("Nome") = drDados("Nome")
                        drFat_Custos("Tecnico") = drDados("Tecnico")
                        drFat_Custos("DataEntrega") = drDados("DataEntrega")
                        ' Sale and cost are each the sum of three component columns from the query
                        ' result: materials, operations and external work, suffixed Mat, Op and
                        ' Ext.
                        drFat_Custos("ValorVenda") = drDados("ValorVendaMat") + drDados("ValorVendaOp") + drDados("ValorVendaExt")
                        drFat_Custos("ValorCusto") = drDados("ValorCustoMat") + drDados("ValorCustoOp") + drDados("ValorCustoExt")
                        ' The margin is sale minus cost. For example, a sale of 150 and a cost of
                        ' 100 give a margin of 50.
                        drFat_Custos("MrgValor") = drFat_Custos("ValorVenda") - drFat_Custos("ValorCusto")
                        ' A zero cost would divide by zero, so the percentage is set to 0 instead.
                        ' Otherwise it is margin over cost: 50 / 100 * 100 = 50.00.
                        If drFat_Custos("ValorCusto") = 0 Then
                            drFat_Custos("PerMrgCusto") = 0
                        Else
                            drFat_Custos("PerMrgCusto") = Math.Round((drFat_Custos("MrgValor") / drFat_Custos("ValorCusto")) * 100, 2)
                        End If
                        ' The same guard applies on the sale side. With the example above, 50 /
                        ' 150 * 100 = 33.333..., which rounds to two decimals as 33.33.
                        If drFat_Custos("ValorVenda") = 0 Then
                            drFat_Custos("PerMrgVenda") = 0
                        Else
                            drFat_Custos("PerMrgVenda") = Math.Round((drFat_Custos("MrgValor") / drFat_Custos("ValorVenda")) * 100, 2)
                        End If
                        ' NewRow only creates a detached row that shares the schema. The row joins
                        ' the table only here.
                        dt_fat_custos.Rows.Add(drFat_Custos)
                    Next

                    ' Binds the derived table, not dt, so the grid never sees the six component
                    ' columns.
                    ActGrelhaCampos_FatCustos(dt_fat_custos)
            End Select
            ' After a successful run the user can cancel to clear the results or print them.
            Me.btCancGerar.Visible = True
            Me.bt_Imp.Enabled = True
        Else
            ' With no rows, the grid is hidden and Limpar clears the dates and the filter before
            ' the message appears.
            Me.Grid.Visible = False
            Limpar()
            Call MsgBox("Não existe informação para as condições solicitadas!", MsgBoxStyle.Information, "Assistências")
        End If
    End Sub

    ''' <summary>
    ''' Applies the settings shared by every report: Metro style, fixed 20-pixel rows and headers,
    ''' no column sorting, single-row selection, no caption, and no border. The caller decides
    ''' through the three flags whether records can be added, removed or edited.
    ''' </summary>
    Public Sub ActGrelha(ByVal Grid As GridGroupingControl, ByVal bPodeAdicionar As Boolean, ByVal bPodeApagar As Boolean, ByVal bPodeEditar As Boolean)
        With Grid
            .GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Metro
            .EnableAutoSize = True

            .Table.DefaultRecordRowHeight = 20
            .Table.DefaultColumnHeaderRowHeight = 20

            ' Turns off the grouping engine's counters. These grids only display data and show no
            ' summaries.
            .AllowedOptimizations = Syncfusion.Grouping.EngineOptimizations.DisableCounters
            .TableOptions.AllowSortColumns = False
            .TableOptions.ListBoxSelectionMode = SelectionMode.One
            .TableOptions.ListBoxSelectionColorOptions = GridListBoxSelectionColorOptions.ApplySelectionColor

            ' Processar passes False for all three flags, so every report grid is read-only at
            ' table level. Each column is also marked ReadOnly later.
            .TableDescriptor.AllowEdit = bPodeEditar
            .TableDescriptor.AllowNew = bPodeAdicionar
            .TableDescriptor.AllowRemove = bPodeApagar

            ' This is set again in each ActGrelhaCampos_* method after rebinding.
            .TopLevelGroupOptions.ShowCaption = False
            .BorderStyle = BorderStyle.None

        End With
    End Sub

    ''' <summary>
    ''' Layout for the by-date report. It binds the query table, turns on row selection with a
    ''' blended highlight and the filter bar, and then sets the width, header text, format and
    ''' alignment of each column by name. Every name used here must be a column in the table from
    ''' the date query.
    ''' </summary>
    Public Sub ActGrelhaCampos_Data(ByVal dtTemp As DataTable)
        With Grid
            ' Clearing the source first makes the grid rebuild its column descriptors from dtTemp.
            ' This lets the named columns below exist for the new table even if another table was
            ' bound before.
            .DataSource = Nothing
            .DataSource = dtTemp
            ' Whole-row selection drawn with an alpha-blended BlueViolet highlight.
            .TableOptions.AllowSelection = GridSelectionFlags.Row Or GridSelectionFlags.AlphaBlend
            .TableModel.Options.AlphaBlendSelectionColor = Color.BlueViolet
            .TopLevelGroupOptions.ShowCaption = False

            'Dynamic Filtering
            Dim objgridfilter As New GridDynamicFilter
            ' Attaches a dynamic filter to the grid. The filter row is then shown by
            ' ShowFilterBar.
            objgridfilter.WireGrid(Grid)
            'Show or hide dynamic filter row using property 
            .TopLevelGroupOptions.ShowFilterBar = True

            'Allow the Filtering for all the columns(if needed)
            Dim enm As GridColumnDescriptorCollectionEnumerator = .TableDescriptor.Columns.GetEnumerator()
            ' Enables filtering on every column the binding produced, including ones not formatted
            ' below.
            While enm.MoveNext
                Dim item As GridColumnDescriptor = CType(enm.Current, GridColumnDescriptor)
                item.AllowFilter = True
            End While

            ' The date columns show the day only, in day-month-year order, and have their cell
            ' buttons hidden.
            .TableDescriptor.Columns("Data").Width = 90
            .TableDescriptor.Columns("Data").HeaderText = "Data"
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.ShowButtons = GridShowButtons.Hide
            .TableDescriptor.Columns("Data").ReadOnly = True

            .TableDescriptor.Columns("NoOrdem").Width = 90
            .TableDescriptor.Columns("NoOrdem").HeaderText = "No Ass."
            .TableDescriptor.Columns("NoOrdem").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Right
            .TableDescriptor.Columns("NoOrdem").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("NoOrdem").ReadOnly = True

            .TableDescriptor.Columns("Cliente").Width = 90
            .TableDescriptor.Columns("Cliente").HeaderText = "Cliente"
            .TableDescriptor.Columns("Cliente").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Cliente").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Cliente").ReadOnly = True

            .TableDescriptor.Columns("Nome").Width = 320
            .TableDescriptor.Columns("Nome").HeaderText = "Nome Cliente"
            .TableDescriptor.Columns("Nome").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Nome").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Nome").ReadOnly = True

            ' Contacto and Telefone appear only in the date, technician and state layouts. The
            ' type-4 table has no such columns.
            .TableDescriptor.Columns("Contacto").Width = 200
            .TableDescriptor.Columns("Contacto").HeaderText = "Contacto"
            .TableDescriptor.Columns("Contacto").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Contacto").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Contacto").ReadOnly = True

            .TableDescriptor.Columns("Telefone").Width = 100
            .TableDescriptor.Columns("Telefone").HeaderText = "Telefone"
            .TableDescriptor.Columns("Telefone").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Telefone").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Telefone").ReadOnly = True

            .TableDescriptor.Columns("Tecnico").Width = 120
            .TableDescriptor.Columns("Tecnico").HeaderText = "Técnico"
            .TableDescriptor.Columns("Tecnico").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Tecnico").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Tecnico").ReadOnly = True

            .TableDescriptor.Columns("Estado").Width = 100
            .TableDescriptor.Columns("Estado").HeaderText = "Estado"
            .TableDescriptor.Columns("Estado").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Estado").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Estado").ReadOnly = True

            .TableDescriptor.Columns("DataPrevista").Width = 90
            .TableDescriptor.Columns("DataPrevista").HeaderText = "Data Prevista"
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.ShowButtons = GridShowButtons.Hide
            .TableDescriptor.Columns("DataPrevista").ReadOnly = True

        End With
    End Sub

    ''' <summary>
    ''' Layout for the by-technician report. It has the same binding, selection and filtering as the
    ''' date layout, but groups the records on Tecnico. The groups start expanded, so Bt_Expand can
    ''' collapse or expand them all.
    ''' </summary>
    Public Sub ActGrelhaCampos_Tec(ByVal dtTemp As DataTable)
        With Grid
            .DataSource = Nothing
            .DataSource = dtTemp
            .TableOptions.AllowSelection = GridSelectionFlags.Row Or GridSelectionFlags.AlphaBlend
            .TableModel.Options.AlphaBlendSelectionColor = Color.BlueViolet
            .TopLevelGroupOptions.ShowCaption = False

            'Dynamic Filtering
            Dim objgridfilter As New GridDynamicFilter
            objgridfilter.WireGrid(Grid)
            'Show or hide dynamic filter row using property 
            .TopLevelGroupOptions.ShowFilterBar = True

            'Allow the Filtering for all the columns(if needed)
            Dim enm As GridColumnDescriptorCollectionEnumerator = .TableDescriptor.Columns.GetEnumerator()
            While enm.MoveNext
                Dim item As GridColumnDescriptor = CType(enm.Current, GridColumnDescriptor)
                item.AllowFilter = True
            End While

            ' Hides the add-new row ahead of the details in each group. This fits AllowNew being
            ' False in ActGrelha.
            .TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False

            ' The grouping is reset before Tecnico is added, so the table is grouped on that
            ' column alone.
            .TableDescriptor.GroupedColumns = Nothing
            .TableDescriptor.GroupedColumns.Add("Tecnico")
            .TableDescriptor.Columns("Tecnico").Width = 90
            .TableDescriptor.Columns("Tecnico").HeaderText = "Técnico"
            .TableDescriptor.Columns("Tecnico").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Tecnico").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            ' Tecnico is grouped on, so it is removed from the visible detail columns instead of
            ' being repeated on every row.
            .TableDescriptor.VisibleColumns.Remove("Tecnico")

            .TableDescriptor.Columns("Data").Width = 100
            .TableDescriptor.Columns("Data").HeaderText = "Data"
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.ShowButtons = GridShowButtons.Hide
            .TableDescriptor.Columns("Data").ReadOnly = True

            .TableDescriptor.Columns("NoOrdem").Width = 90
            .TableDescriptor.Columns("NoOrdem").HeaderText = "No Ass."
            .TableDescriptor.Columns("NoOrdem").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Right
            .TableDescriptor.Columns("NoOrdem").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("NoOrdem").ReadOnly = True

            .TableDescriptor.Columns("Cliente").Width = 90
            .TableDescriptor.Columns("Cliente").HeaderText = "Cliente"
            .TableDescriptor.Columns("Cliente").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Cliente").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Cliente").ReadOnly = True

            .TableDescriptor.Columns("Nome").Width = 340
            .TableDescriptor.Columns("Nome").HeaderText = "Nome Cliente"
            .TableDescriptor.Columns("Nome").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Nome").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Nome").ReadOnly = True

            .TableDescriptor.Columns("Contacto").Width = 220
            .TableDescriptor.Columns("Contacto").HeaderText = "Contacto"
            .TableDescriptor.Columns("Contacto").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Contacto").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Contacto").ReadOnly = True

            .TableDescriptor.Columns("Telefone").Width = 120
            .TableDescriptor.Columns("Telefone").HeaderText = "Telefone"
            .TableDescriptor.Columns("Telefone").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Telefone").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Telefone").ReadOnly = True

            .TableDescriptor.Columns("Estado").Width = 120
            .TableDescriptor.Columns("Estado").HeaderText = "Estado"
            .TableDescriptor.Columns("Estado").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Estado").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Estado").ReadOnly = True

            .TableDescriptor.Columns("DataPrevista").Width = 100
            .TableDescriptor.Columns("DataPrevista").HeaderText = "Data Prevista"
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.ShowButtons = GridShowButtons.Hide
            .TableDescriptor.Columns("DataPrevista").ReadOnly = True

            ' The groups start expanded, so the button offers "&Colapsar" and its first click
            ' collapses them.
            .Table.ExpandAllGroups()
            Me.Bt_Expand.Text = "&Colapsar"

        End With
    End Sub

    ''' <summary>
    ''' Layout for the by-state report. It matches the technician layout, but groups on Estado and
    ''' shows Tecnico as a normal column.
    ''' </summary>
    Public Sub ActGrelhaCampos_Estado(ByVal dtTemp As DataTable)
        With Grid
            .DataSource = Nothing
            .DataSource = dtTemp
            .TableOptions.AllowSelection = GridSelectionFlags.Row Or GridSelectionFlags.AlphaBlend
            .TableModel.Options.AlphaBlendSelectionColor = Color.BlueViolet
            .TopLevelGroupOptions.ShowCaption = False

            'Dynamic Filtering
            Dim objgridfilter As New GridDynamicFilter
            objgridfilter.WireGrid(Grid)
            'Show or hide dynamic filter row using property 
            .TopLevelGroupOptions.ShowFilterBar = True

            'Allow the Filtering for all the columns(if needed)
            Dim enm As GridColumnDescriptorCollectionEnumerator = .TableDescriptor.Columns.GetEnumerator()
            While enm.MoveNext
                Dim item As GridColumnDescriptor = CType(enm.Current, GridColumnDescriptor)
                item.AllowFilter = True
            End While

            .TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False

            .TableDescriptor.GroupedColumns = Nothing
            ' The grouping is reset before Estado is added, so grouping is by state only. Estado
            ' is then hidden from the detail columns because the rows are grouped on it.
            .TableDescriptor.GroupedColumns.Add("Estado")
            .TableDescriptor.Columns("Estado").Width = 90
            .TableDescriptor.Columns("Estado").HeaderText = "Estado"
            .TableDescriptor.Columns("Estado").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Estado").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.VisibleColumns.Remove("Estado")

            .TableDescriptor.Columns("Data").Width = 100
            .TableDescriptor.Columns("Data").HeaderText = "Data"
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.ShowButtons = GridShowButtons.Hide
            .TableDescriptor.Columns("Data").ReadOnly = True

            .TableDescriptor.Columns("NoOrdem").Width = 90
            .TableDescriptor.Columns("NoOrdem").HeaderText = "No Ass."
            .TableDescriptor.Columns("NoOrdem").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Right
            .TableDescriptor.Columns("NoOrdem").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("NoOrdem").ReadOnly = True

            .TableDescriptor.Columns("Cliente").Width = 110
            .TableDescriptor.Columns("Cliente").HeaderText = "Cliente"
            .TableDescriptor.Columns("Cliente").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Cliente").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Cliente").ReadOnly = True

            .TableDescriptor.Columns("Nome").Width = 330
            .TableDescriptor.Columns("Nome").HeaderText = "Nome Cliente"
            .TableDescriptor.Columns("Nome").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Nome").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Nome").ReadOnly = True

            .TableDescriptor.Columns("Contacto").Width = 220
            .TableDescriptor.Columns("Contacto").HeaderText = "Contacto"
            .TableDescriptor.Columns("Contacto").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Contacto").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Contacto").ReadOnly = True

            .TableDescriptor.Columns("Telefone").Width = 120
            .TableDescriptor.Columns("Telefone").HeaderText = "Telefone"
            .TableDescriptor.Columns("Telefone").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Telefone").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Telefone").ReadOnly = True

            .TableDescriptor.Columns("Tecnico").Width = 110
            .TableDescriptor.Columns("Tecnico").HeaderText = "Técnico"
            .TableDescriptor.Columns("Tecnico").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Tecnico").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Tecnico").ReadOnly = True

            .TableDescriptor.Columns("DataPrevista").Width = 100
            .TableDescriptor.Columns("DataPrevista").HeaderText = "Data Prevista"
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("DataPrevista").Appearance.AnyRecordFieldCell.ShowButtons = GridShowButtons.Hide
            .TableDescriptor.Columns("DataPrevista").ReadOnly = True

            ' The groups start expanded, to match the "&Colapsar" caption set on Bt_Expand.
            .Table.ExpandAllGroups()
            Me.Bt_Expand.Text = "&Colapsar"

        End With
    End Sub

    ''' <summary>
    ''' Layout for the sale/cost report built by Processar. It shows one flat list with no grouping,
    ''' so no expand state is set. The money and percentage columns are right-aligned with two
    ''' decimals.
    ''' </summary>
    Public Sub ActGrelhaCampos_FatCustos(ByVal dtFinal As DataTable)
        With Grid
            .DataSource = Nothing
            .DataSource = dtFinal
            .TableOptions.AllowSelection = GridSelectionFlags.Row Or GridSelectionFlags.AlphaBlend
            .TableModel.Options.AlphaBlendSelectionColor = Color.BlueViolet
            .TopLevelGroupOptions.ShowCaption = False

            'Dynamic Filtering
            Dim objgridfilter As New GridDynamicFilter
            objgridfilter.WireGrid(Grid)
            'Show or hide dynamic filter row using property 
            .TopLevelGroupOptions.ShowFilterBar = True

            'Allow the Filtering for all the columns(if needed)
            Dim enm As GridColumnDescriptorCollectionEnumerator = .TableDescriptor.Columns.GetEnumerator()
            While enm.MoveNext
                Dim item As GridColumnDescriptor = CType(enm.Current, GridColumnDescriptor)
                item.AllowFilter = True
            End While

            ' The widths here are smaller than in the other layouts, which leaves room for the
            ' five numeric columns that follow.
            .TableDescriptor.Columns("Data").Width = 75
            .TableDescriptor.Columns("Data").HeaderText = "Data"
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Data").Appearance.AnyRecordFieldCell.ShowButtons = GridShowButtons.Hide
            .TableDescriptor.Columns("Data").ReadOnly = True

            .TableDescriptor.Columns("NoOrdem").Width = 80
            .TableDescriptor.Columns("NoOrdem").HeaderText = "No Ass."
            .TableDescriptor.Columns("NoOrdem").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Right
            .TableDescriptor.Columns("NoOrdem").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("NoOrdem").ReadOnly = True

            .TableDescriptor.Columns("Cliente").Width = 90
            .TableDescriptor.Columns("Cliente").HeaderText = "Cliente"
            .TableDescriptor.Columns("Cliente").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Cliente").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Cliente").ReadOnly = True

            .TableDescriptor.Columns("Nome").Width = 300
            .TableDescriptor.Columns("Nome").HeaderText = "Nome Cliente"
            .TableDescriptor.Columns("Nome").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Nome").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Nome").ReadOnly = True

            .TableDescriptor.Columns("Tecnico").Width = 70
            .TableDescriptor.Columns("Tecnico").HeaderText = "Técnico"
            .TableDescriptor.Columns("Tecnico").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("Tecnico").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("Tecnico").ReadOnly = True

            .TableDescriptor.Columns("DataEntrega").Width = 85
            .TableDescriptor.Columns("DataEntrega").HeaderText = "Data Entrega"
            .TableDescriptor.Columns("DataEntrega").Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            .TableDescriptor.Columns("DataEntrega").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            .TableDescriptor.Columns("DataEntrega").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("DataEntrega").Appearance.AnyRecordFieldCell.ShowButtons = GridShowButtons.Hide
            .TableDescriptor.Columns("DataEntrega").ReadOnly = True

            ' Sale, cost and margin are absolute amounts. The two percentage columns use the same
            ' numeric format even though they hold percentages.
            .TableDescriptor.Columns("ValorVenda").Width = 100
            .TableDescriptor.Columns("ValorVenda").HeaderText = "Valor Venda"
            .TableDescriptor.Columns("ValorVenda").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Right
            .TableDescriptor.Columns("ValorVenda").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            ' The ".00" part of the pattern always shows two decimal places. This matches the
            ' rounding Processar applies to the percentages.
            .TableDescriptor.Columns("ValorVenda").Appearance.AnyRecordFieldCell.Format = "### ### ##0.00"
            .TableDescriptor.Columns("ValorVenda").ReadOnly = True

            .TableDescriptor.Columns("ValorCusto").Width = 100
            .TableDescriptor.Columns("ValorCusto").HeaderText = "Valor Custo"
            .TableDescriptor.Columns("ValorCusto").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Right
            .TableDescriptor.Columns("ValorCusto").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("ValorCusto").Appearance.AnyRecordFieldCell.Format = "### ### ##0.00"
            .TableDescriptor.Columns("ValorCusto").ReadOnly = True

            .TableDescriptor.Columns("MrgValor").Width = 100
            .TableDescriptor.Columns("MrgValor").HeaderText = "Mrg. Valor"
            .TableDescriptor.Columns("MrgValor").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Right
            .TableDescriptor.Columns("MrgValor").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("MrgValor").Appearance.AnyRecordFieldCell.Format = "### ### ##0.00"
            .TableDescriptor.Columns("MrgValor").ReadOnly = True

            ' This holds the margin as a percentage of cost, the PerMrgCusto value from Processar,
            ' which is 0 when the cost was 0.
            .TableDescriptor.Columns("PerMrgCusto").Width = 100
            .TableDescriptor.Columns("PerMrgCusto").HeaderText = "% Mrg (Custo)"
            .TableDescriptor.Columns("PerMrgCusto").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Right
            .TableDescriptor.Columns("PerMrgCusto").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("PerMrgCusto").Appearance.AnyRecordFieldCell.Format = "### ### ##0.00"
            .TableDescriptor.Columns("PerMrgCusto").ReadOnly = True

            .TableDescriptor.Columns("PerMrgVenda").Width = 100
            .TableDescriptor.Columns("PerMrgVenda").HeaderText = "% Mrg (Venda)"
            .TableDescriptor.Columns("PerMrgVenda").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Right
            .TableDescriptor.Columns("PerMrgVenda").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle
            .TableDescriptor.Columns("PerMrgVenda").Appearance.AnyRecordFieldCell.Format = "### ### ##0.00"
            .TableDescriptor.Columns("PerMrgVenda").ReadOnly = True

        End With
    End Sub

    Private Sub bt_Imp_Click(sender As Object, e As EventArgs) Handles bt_Imp.Click
        ' Mode 2 takes the print-dialog path in Print_MBA, not the preview.
        Print_MBA(2)
    End Sub

    ''' <summary>
    ''' Prints the current grid contents. An iModo of 1 opens a maximised preview; any other value
    ''' shows the print dialog and prints only if the user confirms with OK. The header and footer
    ''' are drawn by the two handlers attached below.
    ''' </summary>
    Public Sub Print_MBA(ByVal iModo As Integer)

        ' Turns off the frame around the grid on paper.
        Grid.TableModel.Properties.PrintFrame = False

        Dim pd As GridPrintDocumentAdv

        ' A new print document is built on each call. The header and footer handlers therefore
        ' attach to a fresh object and do not pile up across prints.
        pd = New GridPrintDocumentAdv(Me.Grid.TableControl)

        With pd

            ' The margins are 10 on the left and right and 25 at the top and bottom, in hundredths
            ' of an inch.
            pd.DefaultPageSettings.Margins = New Printing.Margins(10, 10, 25, 25)

            pd.HeaderHeight = 80
            pd.FooterHeight = 50

            'Landscape
            pd.DefaultPageSettings.Landscape = True

            ' Scales the columns so that the full grid width fits on one page across. Rows still
            ' flow onto as many pages as needed, which the footer's page count reflects.
            pd.ScaleColumnsToFitPage = True
            pd.PagesToFit = 1

            'new header drawing
            AddHandler pd.DrawGridPrintHeader, AddressOf Pd_DrawGridPrintHeader

            'new footer drawing
            AddHandler pd.DrawGridPrintFooter, AddressOf Pd_DrawGridPrintFooter

            'preview
            If iModo = 1 Then
                ' The preview dialog renders the same document that would be printed, anti-aliased
                ' and maximised.
                Dim printPreviewDialog1 As PrintPreviewDialog = New PrintPreviewDialog
                printPreviewDialog1.Document = pd
                printPreviewDialog1.UseAntiAlias = True
                printPreviewDialog1.WindowState = FormWindowState.Maximized
                printPreviewDialog1.ShowDialog()
            Else
                'direct print
                Dim printDialog1 As PrintDialog = New PrintDialog
                ' The dialog lets the user pick the printer. Print runs only when the result is
                ' OK, so cancelling produces no output.
                printDialog1.Document = pd
                If printDialog1.ShowDialog() = DialogResult.OK Then
                    pd.Print()
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Draws a two-line centred title on each page. The first line names the report kind from
    ''' inTipo; the second gives the picker range in day-month-year form. It is called once per
    ''' page.
    ''' </summary>
    Private Sub Pd_DrawGridPrintHeader(sender As Object, e As GridPrintHeaderFooterTemplateArgs)

        ' The rectangle is the header area, 80 high as set by HeaderHeight in Print_MBA.
        Dim r As Rectangle = e.DrawRectangle

        Dim clr As Color = Color.Black
        Dim br As Brush = New SolidBrush(clr)

        ' A 14-point bold Arial font is used for the title.
        Dim fnt As Font = New Font("Arial", 14, FontStyle.Bold)
        Dim sf As New StringFormat

        'Default documento
        Dim strTitulo As String = ""

        ' Centred horizontally and anchored to the top of the drawing area.
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near

        'Folha de rosto 
        If inTipo = 1 Then
            ' The dates come from the pickers at print time, not from the values used in the last
            ' query. If the pickers change after a run, the printed range differs from the grid
            ' data.
            strTitulo = "Assistências por Data Entrada " & vbCrLf &
                Format(Me.dtp_PrData.Value, "dd-MM-yyyy") & " a " & Format(Me.dtp_UltData.Value, "dd-MM-yyyy") & vbCrLf
        ElseIf inTipo = 2 Then
            strTitulo = "Assistências por Técnico " & vbCrLf &
                 Format(Me.dtp_PrData.Value, "dd-MM-yyyy") & " a " & Format(Me.dtp_UltData.Value, "dd-MM-yyyy") & vbCrLf
        ElseIf inTipo = 3 Then
            strTitulo = "Assistências por Estado " & vbCrLf &
                 Format(Me.dtp_PrData.Value, "dd-MM-yyyy") & " a " & Format(Me.dtp_UltData.Value, "dd-MM-yyyy") & vbCrLf
        Else
            ' Type 4 and any other value fall into this branch.
            strTitulo = "Assistências Venda/Custo " & vbCrLf &
     Format(Me.dtp_PrData.Value, "dd-MM-yyyy") & " a " & Format(Me.dtp_UltData.Value, "dd-MM-yyyy") & vbCrLf
        End If

        'assign the new header rectangle
        e.Graphics.DrawString(strTitulo, fnt, br, New RectangleF(r.Location.X + 10, r.Location.Y + 10, e.DrawRectangle.Width, e.DrawRectangle.Height), sf)

        ' The font, format and brush are created on each call and disposed here, so each printed
        ' page releases its drawing objects.
        fnt.Dispose()
        sf.Dispose()
        br.Dispose()

    End Sub

    ''' <summary>
    ''' Draws "Pág. N de M" at the centre of each page's footer, with the print time in the lower
    ''' right.
    ''' </summary>
    Private Sub Pd_DrawGridPrintFooter(sender As Object, e As GridPrintHeaderFooterTemplateArgs)

        Dim r As Rectangle = e.DrawRectangle

        Dim sf As StringFormat = New StringFormat

        ' The page text is centred both ways on the centre point of the footer rectangle.
        sf.LineAlignment = StringAlignment.Center
        sf.Alignment = StringAlignment.Center

        Dim fnt As Font = New Font("Arial", 8)
        Dim br As Brush = New SolidBrush(Color.Black)

        'draw "Page 1 of 3" text on the page
        e.Graphics.DrawString(String.Format("Pág. {0} de {1}", e.PageNumber, e.PageCount), fnt, br, GridUtil.CenterPoint(r), sf)

        ' Far alignment on both axes makes the point below the bottom-right corner of the text.
        ' The date therefore ends 100 pixels left of the footer's right edge and 20 above its
        ' bottom.
        sf.LineAlignment = StringAlignment.Far
        sf.Alignment = StringAlignment.Far

        ' DateTime.Now is read per page and formatted with the current culture.
        e.Graphics.DrawString(String.Format("Data: {0}", DateTime.Now), fnt, br, New Point(r.Right - 100, r.Bottom - 20), sf)

        ' Releases the objects this handler created, as the header handler does.
        sf.Dispose()
        fnt.Dispose()
        br.Dispose()

    End Sub

    ''' <summary>
    ''' Toggles all groups between expanded and collapsed. The button is only visible for the
    ''' grouped reports (types 2 and 3).
    ''' </summary>
    Private Sub Bt_Expand_Click(sender As Object, e As EventArgs) Handles Bt_Expand.Click
        ' The caption is the state: "&Expandir" means the groups are collapsed. The ampersand
        ' gives the button an Alt mnemonic, so any caption change must keep these exact strings in
        ' step with Limpar and the grouped layouts.
        If Me.Bt_Expand.Text = "&Expandir" Then
            Me.Grid.Table.ExpandAllGroups()
            Me.Bt_Expand.Text = "&Colapsar"
        Else
            Me.Grid.Table.CollapseAllGroups()
            Me.Bt_Expand.Text = "&Expandir"
        End If
    End Sub
End Class
