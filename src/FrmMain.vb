Imports Syncfusion.Windows.Forms.Grid.Grouping

''' <summary>
''' The main window: a menu that opens every screen, and three lists on tabs — the logged-in
''' technician's orders by state, late orders and finished orders. A double-click opens an order.
''' </summary>
Public Class FrmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' One Cl_Dados instance is reused by every CarregaListas call for the three list queries.
    ''' </summary>
    Dim oDados As New Cl_Dados

    Friend WithEvents Mn_Principal As New MenuStrip
    Friend WithEvents Mn_Nova As New ToolStripMenuItem("&Nova Assistência")
    Friend WithEvents Mn_Lista As New ToolStripMenuItem("&Lista de Assistências")
    Friend WithEvents Mn_Analises As New ToolStripMenuItem("A&nálises")
    Friend WithEvents Mn_Parametros As New ToolStripMenuItem("&Parâmetros")
    Friend WithEvents Mn_Utilizadores As New ToolStripMenuItem("&Utilizadores")
    Friend WithEvents Mn_Sair As New ToolStripMenuItem("&Sair")
    Friend WithEvents Painel As New TabControl With {.Location = New Point(5, 60), .Size = New Size(1170, 620)}
    Friend WithEvents Cb_Estado As New ComboBox With {.Location = New Point(60, 32), .Width = 150, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents Grid_Tecnico As New GridGroupingControl With {.Dock = DockStyle.Fill}
    Friend WithEvents Grid_Atrasadas As New GridGroupingControl With {.Dock = DockStyle.Fill}
    Friend WithEvents Grid_Terminadas As New GridGroupingControl With {.Dock = DockStyle.Fill}

    Public Sub New()
        Me.Text = "ELBEREN - Assistências"
        Me.ClientSize = New Size(1180, 690)
        Me.StartPosition = FormStartPosition.CenterScreen
        Mn_Principal.Items.AddRange(New ToolStripItem() {Mn_Nova, Mn_Lista, Mn_Analises, Mn_Parametros, Mn_Utilizadores, Mn_Sair})
        Dim sAnalises() As String = {"Assistências por &Data", "Assistências por &Técnico", "Assistências por &Estado", "Assistências &Venda/Custo"}
        For i = 0 To 3
            ' The loop variable is copied into iTipo inside the loop, so each menu lambda captures
            ' its own value. Captured directly, i would be shared by all four lambdas and read
            ' only when an item is clicked, after the loop has ended. Item i opens analysis i + 1;
            ' for example, "Assistências por &Estado" (i = 2) opens type 3.
            Dim iTipo As Short = i + 1
            Mn_Analises.DropDownItems.Add(sAnalises(i), Nothing, Sub(s, e) AbreAnalise(iTipo))
        Next
        Dim sTabs() As String = {"As minhas Assistências", "Atrasadas", "Terminadas"}
        ' The two arrays are matched by index: tab i holds grid i, which fills it through Dock
        ' Fill.
        Dim oGrids() As GridGroupingControl = {Grid_Tecnico, Grid_Atrasadas, Grid_Terminadas}
        For i = 0 To 2
            Dim oTab As New TabPage(sTabs(i))
            oTab.Controls.Add(oGrids(i))
            Painel.TabPages.Add(oTab)
        Next
        ' Each item's position is the state index passed to LerOrdens_Main, so reordering the
        ' items changes which state each choice asks for.
        Cb_Estado.Items.AddRange(New Object() {"Pendente", "Orçamento", "Aguarda Peças", "Terminada", "Encerrada", "Todas"})
        Me.Controls.Add(New Label With {.Text = "Estado", .Location = New Point(10, 35), .AutoSize = True})
        Me.Controls.AddRange(New Control() {Painel, Cb_Estado, Mn_Principal})
        Me.MainMenuStrip = Mn_Principal
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex from -1 to 5 raises SelectedIndexChanged. That runs the first
    ''' CarregaListas, which fills all three grids when the form opens, using mySession's user.
    ''' </summary>
    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "ELBEREN - Assistências - " & mySession.User_Name
        ' The index is LerOrdens_Main's iEstado; 5 is every state.
        Cb_Estado.SelectedIndex = 5
    End Sub

    Private Sub Cb_Estado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cb_Estado.SelectedIndexChanged
        CarregaListas()
    End Sub

    ''' <summary>
    ''' All three lists are reloaded, though only the first depends on the chosen state.
    ''' AbreAssistencia and Mn_Lista_Click call this again after their dialogs close.
    ''' </summary>
    Sub CarregaListas()
        MostraLista(Grid_Tecnico, oDados.LerOrdens_Main(Cb_Estado.SelectedIndex, mySession.User_Id))
        MostraLista(Grid_Atrasadas, oDados.LerOrdens_Atrasadas_Main())
        MostraLista(Grid_Terminadas, oDados.LerOrdens_Terminadas_Main())
    End Sub

    Private Sub MostraLista(ByVal Grid As GridGroupingControl, ByVal dt As DataTable)
        With Grid
            ' None of the three grids lets the user edit, add or remove records.
            .TableDescriptor.AllowEdit = False
            .TableDescriptor.AllowNew = False
            .TableDescriptor.AllowRemove = False
            .DataSource = dt
            ' Only the date columns the table actually has are formatted: day, month and
            ' four-digit year with dashes, with no time part.
            For Each sData In {"Data", "DataEntrega", "DataPrevista"}
                If dt.Columns.Contains(sData) Then .TableDescriptor.Columns(sData).Appearance.AnyRecordFieldCell.Format = "dd-MM-yyyy"
            Next
            ' Headers in words, as FrmListaOrdens shows its own columns.
            For Each sColuna In {"NoOrdem|Número", "Nome|Nome Cliente", "DataEntrega|Data Entrega", "DataPrevista|Data Prevista", "Tecnico|Técnico", "SR|Sem Reparação"}
                ' Each entry is "column|header", so v(0) is the column and v(1) its header. For
                ' example, "SR|Sem Reparação" titles column SR. Columns the table lacks are
                ' skipped.
                Dim v = sColuna.Split("|"c)
                If dt.Columns.Contains(v(0)) Then .TableDescriptor.Columns(v(0)).HeaderText = v(1)
            Next
            ' Unlike the loops above, Nome is not checked with Contains, so every table shown here
            ' must have a Nome column.
            .TableDescriptor.Columns("Nome").Width = 250
            ' CodEstado stays in the table but is taken out of the shown columns.
            If dt.Columns.Contains("CodEstado") Then .TableDescriptor.VisibleColumns.Remove("CodEstado")
        End With
    End Sub

    Private Sub Grids_DoubleClick(ByVal sender As Object, ByVal e As GridTableControlControlEventArgs) Handles Grid_Tecnico.TableControlCurrentCellControlDoubleClick, Grid_Atrasadas.TableControlCurrentCellControlDoubleClick, Grid_Terminadas.TableControlCurrentCellControlDoubleClick
        ' One handler serves all three grids, and e.TableControl gives the grid that was clicked.
        ' CurrentRecord is Nothing when no record is current, and the next line stops there.
        Dim Linha As Syncfusion.Grouping.Record = e.TableControl.Table.CurrentRecord
        If Linha Is Nothing Then Exit Sub
        ' GetValue returns an Object, which VB converts implicitly to the Long parameter. bNova
        ' False opens the existing order with that number.
        AbreAssistencia(Linha.GetValue("NoOrdem"), False)
    End Sub

    ''' <summary>
    ''' The order dialog is modal, and the lists are reloaded only after it closes, so changes made
    ''' there show at once. A call with 0 and True, as from Mn_Nova_Click, starts a new order.
    ''' </summary>
    Private Sub AbreAssistencia(ByVal lNumero As Long, ByVal bNova As Boolean)
        Dim FAssist As New FrmAssistencia
        FAssist.inNumero = lNumero
        FAssist.bRefresca = False
        FAssist.bNovaOrdem = bNova
        FAssist.ShowDialog()
        CarregaListas()
    End Sub

    ''' <summary>
    ''' Analyses are followed by no reload of the lists.
    ''' </summary>
    Private Sub AbreAnalise(ByVal iTipo As Short)
        Dim FAnalise As New FrmAnalise
        FAnalise.inTipo = iTipo
        FAnalise.ShowDialog()
    End Sub

    Private Sub Mn_Nova_Click(sender As Object, e As EventArgs) Handles Mn_Nova.Click
        AbreAssistencia(0, True)
    End Sub

    ''' <summary>
    ''' The lists are reloaded after the order list closes, as they are after AbreAssistencia.
    ''' </summary>
    Private Sub Mn_Lista_Click(sender As Object, e As EventArgs) Handles Mn_Lista.Click
        Dim FLista As New FrmListaOrdens
        FLista.ShowDialog()
        CarregaListas()
    End Sub

    ''' <summary>
    ''' The parameter and user dialogs are followed by no reload of the lists.
    ''' </summary>
    Private Sub Mn_Parametros_Click(sender As Object, e As EventArgs) Handles Mn_Parametros.Click
        Dim FParam As New FrmParametros
        FParam.ShowDialog()
    End Sub

    Private Sub Mn_Utilizadores_Click(sender As Object, e As EventArgs) Handles Mn_Utilizadores.Click
        Dim FUtil As New FrmUtilizadores
        FUtil.ShowDialog()
    End Sub

    Private Sub Mn_Sair_Click(sender As Object, e As EventArgs) Handles Mn_Sair.Click
        Me.Close()
    End Sub
End Class
