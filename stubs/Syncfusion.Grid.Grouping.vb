' Stand-in for Syncfusion's GridGroupingControl (paid, not to be had here): a DataGridView that
' shows a DataTable's rows, lays out its columns by the descriptors, and shows one caption row per
' value of a grouped column, with the records under it. The rows are not data-bound (Mono's
' DataGridView adds blank records through a bound add-new row): what the user types, adds and
' removes is written to the table here. Designer-only looks are accepted and ignored.
Imports Syncfusion.Windows.Forms.Grid

Namespace Syncfusion.Windows.Forms.Grid.Grouping
    Public Class GridGroupingControl
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Friend ReadOnly Vista As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False,
            .AllowUserToResizeRows = False, .RowHeadersWidth = 24, .MultiSelect = False,
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect, .BackgroundColor = SystemColors.Control}
        Private mDados As DataTable
        Private mGrupos As New Dictionary(Of String, List(Of DataGridViewRow))
        Public ReadOnly Property TableDescriptor As New GridTableDescriptor(Me)
        Public ReadOnly Property Table As GridTable
        Public ReadOnly Property TableControl As GridTableControl
        Public ReadOnly Property TableOptions As New GridTableOptions
        ''' <summary>
        ''' The group options are stored but never read: captions always show and no add-new row
        ''' appears. Syncfusion's grid follows ShowCaption and the ShowAddNewRecord settings.
        ''' </summary>
        Public ReadOnly Property TopLevelGroupOptions As New GridGroupOptions
        Public ReadOnly Property ChildGroupOptions As New GridGroupOptions
        Public ReadOnly Property TableModel As New GridTableModel
        ' looks of the designer, accepted and ignored
        Public Property VersionInfo As String
        Public Property GridVisualStyles As Syncfusion.Windows.Forms.GridVisualStyles
        Public Property EnableAutoSize As Boolean
        Public Property AllowedOptimizations As Syncfusion.Grouping.EngineOptimizations
        Public Property ActivateCurrentCellBehavior As GridCellActivateAction
        Public Property AlphaBlendSelectionColor As Color
        Public Property ShowCurrentCellBorderBehavior As GridShowCurrentCellBorder
        Public Property UseRightToLeftCompatibleTextBox As Boolean

        Public Event TableControlCurrentCellControlDoubleClick(ByVal sender As Object, ByVal e As GridTableControlControlEventArgs)

        Public Sub New()
            Table = New GridTable(Me)
            TableControl = New GridTableControl(Me)
            Controls.Add(Vista)
            AddHandler Vista.DataError, Sub(s, e) e.ThrowException = False
            AddHandler Vista.CellDoubleClick, AddressOf Vista_CellDoubleClick
            AddHandler Vista.RowPostPaint, AddressOf Vista_RowPostPaint
            AddHandler Vista.CellValueChanged, AddressOf Vista_CellValueChanged
            AddHandler Vista.KeyDown, AddressOf Vista_KeyDown
            AddHandler Vista.EditingControlShowing, AddressOf Vista_EditingControlShowing
            AddHandler Vista.RowLeave, AddressOf Vista_RowLeave
            AddHandler Vista.Leave, AddressOf Vista_RowLeave
            AddHandler Vista.ColumnHeaderMouseClick, AddressOf Vista_ColumnHeaderMouseClick
        End Sub

        Public Shadows Property BorderStyle As BorderStyle
            Get
                Return Vista.BorderStyle
            End Get
            Set(value As BorderStyle)
                Vista.BorderStyle = value
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return mDados
            End Get
            Set(value As Object)
                If mDados IsNot Nothing Then
                    RemoveHandler mDados.RowChanged, AddressOf Dados_Mudaram
                    RemoveHandler mDados.RowDeleted, AddressOf Dados_Mudaram
                End If
                ' Only a DataTable is taken here. A DataView, list or other source gives Nothing
                ' and an empty grid, while Syncfusion's grid binds those too.
                mDados = TryCast(value, DataTable)
                TableDescriptor.Inicia(mDados)
                Refresca()
                If mDados IsNot Nothing Then
                    AddHandler mDados.RowChanged, AddressOf Dados_Mudaram
                    AddHandler mDados.RowDeleted, AddressOf Dados_Mudaram
                End If
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private mConfirma As Boolean
        ' Commits the cell being edited, so the records hold what is typed (unless it is being written now).
        Friend Sub Confirma()
            If mConfirma OrElse mEscreve OrElse mDados Is Nothing OrElse TableDescriptor.GroupedColumns.Count > 0 Then Exit Sub
            mConfirma = True
            Try
                Vista.EndEdit()
            Finally
                mConfirma = False
            End Try
        End Sub

        ' True while the grid itself writes to the table, which then needs no new rows.
        Private mEscreve As Boolean

        ' A change to the table made by the program shows in the grid.
        Private Sub Dados_Mudaram(sender As Object, e As DataRowChangeEventArgs)
            If Not mEscreve Then Refresca()
        End Sub

        ' A typed cell goes to its record. Mono hands back the add-new row's values only once it is a
        ' real row, so that row is written when the grid is done with the cell.
        Private Sub Vista_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
            If mEscreve OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim l = Vista.Rows(e.RowIndex)
            If l.IsNewRow Then Vista.BeginInvoke(Sub() Escreve(l, e.ColumnIndex)) Else Escreve(l, e.ColumnIndex)
        End Sub

        ' A row with no record becomes one with the values typed in it; one left blank adds nothing.
        Private Sub Escreve(ByVal l As DataGridViewRow, ByVal iColuna As Integer)
            If l.Index < 0 OrElse l.IsNewRow Then Exit Sub
            mEscreve = True
            Try
                Dim r = TryCast(l.Tag, DataRowView)
                If r IsNot Nothing Then
                    Dim c = l.Cells(iColuna)
                    Try
                        r.Row(c.OwningColumn.Name) = If(c.Value, DBNull.Value)
                    Catch ex As Exception
                        ' a value the column can't hold is not kept
                        c.Value = r(c.OwningColumn.Name)
                    End Try
                    Exit Sub
                End If
                Dim nova = mDados.NewRow()
                Dim bValores = False
                For Each c As DataGridViewCell In l.Cells
                    If c.Value Is Nothing OrElse IsDBNull(c.Value) Then Continue For
                    nova(c.OwningColumn.Name) = c.Value
                    bValores = True
                Next
                If Not bValores Then Exit Sub
                mDados.Rows.Add(nova)
                l.Tag = mDados.DefaultView.Cast(Of DataRowView).First(Function(x) x.Row Is nova)
            Finally
                mEscreve = False
            End Try
        End Sub

        ' Delete removes the records of the rows selected by their headers.
        Private Sub Vista_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode <> Keys.Delete OrElse Not Vista.AllowUserToDeleteRows OrElse Vista.IsCurrentCellInEditMode Then Exit Sub
            mEscreve = True
            Try
                For Each l As DataGridViewRow In Vista.SelectedRows
                    If TypeOf l.Tag Is DataRowView Then CType(l.Tag, DataRowView).Row.Delete()
                Next
            Finally
                mEscreve = False
            End Try
        End Sub

        ' A row the user left without typing in it is no record: it goes once the grid is done moving.
        Private Sub Vista_RowLeave(sender As Object, e As EventArgs)
            If Not Vista.IsHandleCreated Then Exit Sub
            Vista.BeginInvoke(Sub()
                                  For i = Vista.Rows.Count - 1 To 0 Step -1
                                      Dim l = Vista.Rows(i)
                                      If l.Tag Is Nothing AndAlso Not l.IsNewRow AndAlso l IsNot Vista.CurrentRow Then Vista.Rows.RemoveAt(i)
                                  Next
                              End Sub)
        End Sub

        ' Where the options allow it, a header click sorts the records by its column, a second one the other way.
        Private Sub Vista_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            ' A grouped grid is not sorted by header clicks here, whereas Syncfusion's grid still
            ' sorts the records within each group.
            If Not TableOptions.AllowSortColumns OrElse e.Button <> MouseButtons.Left OrElse TableDescriptor.GroupedColumns.Count > 0 Then Exit Sub
            Dim s = "[" & Vista.Columns(e.ColumnIndex).Name & "]"
            mDados.DefaultView.Sort = If(mDados.DefaultView.Sort = s, s & " DESC", s)
            Refresca()
        End Sub

        ' A list cell with no value starts with no item chosen.
        Private Sub Vista_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
            Dim cb = TryCast(e.Control, ComboBox)
            If cb IsNot Nothing AndAlso IsDBNull(If(Vista.CurrentCell.Value, DBNull.Value)) Then cb.SelectedIndex = -1
        End Sub

        Friend Function ColunasVisiveis() As List(Of GridColumnDescriptor)
            Return TableDescriptor.VisibleColumns.Nomes.Select(Function(n) TableDescriptor.Columns(n)).ToList()
        End Function

        ' The records, in group order when grouped.
        Friend Function Registos() As List(Of DataRowView)
            If mDados Is Nothing Then Return New List(Of DataRowView)
            Dim l = mDados.DefaultView.Cast(Of DataRowView).ToList()
            If TableDescriptor.GroupedColumns.Count > 0 Then
                ' Only the first grouped column is used, and groups are ordered by the text of its
                ' value in the current culture, so 10 comes before 2. Syncfusion nests one level
                ' for each grouped column and orders groups by the values themselves.
                Dim g = TableDescriptor.GroupedColumns(0)
                l = l.OrderBy(Function(r) r(g).ToString(), StringComparer.CurrentCulture).ToList()
            End If
            Return l
        End Function

        Private Function Texto(ByVal r As DataRowView, ByVal c As GridColumnDescriptor) As String
            Dim v = r(c.MappingName)
            If IsDBNull(v) Then Return ""
            Dim f = c.Appearance.AnyRecordFieldCell.Format
            If f <> "" AndAlso TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(f, Nothing)
            Return v.ToString()
        End Function

        ' Each shown row as its cells' text; a group caption as one text.
        Friend Function LinhasVisiveis() As List(Of String())
            Dim cols = ColunasVisiveis()
            Dim l As New List(Of String())
            Dim sGrupo As String = Nothing
            For Each r In Registos()
                If TableDescriptor.GroupedColumns.Count > 0 Then
                    Dim g = r(TableDescriptor.GroupedColumns(0)).ToString()
                    If g <> sGrupo Then sGrupo = g : l.Add(New String() {Legenda(g)})
                    If Not mGrupos.ContainsKey(g) OrElse Not mGrupos(g).First().Visible Then Continue For
                End If
                l.Add(cols.Select(Function(c) Texto(r, c)).ToArray())
            Next
            Return l
        End Function

        ' The caption of a group, with the count of its records as Refresca laid them out.
        Private Function Legenda(ByVal g As String) As String
            Dim n = If(mGrupos.ContainsKey(g), mGrupos(g).Count, 0)
            Return TableDescriptor.Columns(TableDescriptor.GroupedColumns(0)).HeaderText & ": " & g & " - " & n & " Items"
        End Function

        Friend Sub MostraGrupos(ByVal bMostra As Boolean)
            For Each l In mGrupos.Values
                For Each r In l
                    If r.Index <> Vista.NewRowIndex Then r.Visible = bMostra
                Next
            Next
        End Sub

        ' Rebuilds the columns and rows from the descriptors.
        Friend Sub Refresca()
            Vista.Rows.Clear()
            Vista.Columns.Clear()
            mGrupos.Clear()
            If mDados Is Nothing Then Exit Sub
            Dim bAgrupado = TableDescriptor.GroupedColumns.Count > 0
            For Each c In ColunasVisiveis()
                Dim st = c.Appearance.AnyRecordFieldCell
                Dim col As DataGridViewColumn
                ' In a grouped grid a ComboBox column is shown as plain cells holding the stored
                ' value, not the DisplayMember text that Syncfusion shows.
                If st.CellType = "ComboBox" AndAlso st.DataSource IsNot Nothing AndAlso Not bAgrupado Then
                    col = New DataGridViewComboBoxColumn With {.DataSource = st.DataSource, .ValueMember = st.ValueMember,
                        .DisplayMember = If(st.DisplayMember = "", st.ValueMember, st.DisplayMember),
                        .DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox}
                ElseIf mDados.Columns(c.MappingName).DataType Is GetType(Boolean) Then
                    col = New DataGridViewCheckBoxColumn
                Else
                    col = New DataGridViewTextBoxColumn With {.ValueType = mDados.Columns(c.MappingName).DataType}
                End If
                col.Name = c.MappingName
                col.SortMode = If(TableOptions.AllowSortColumns, DataGridViewColumnSortMode.Programmatic, DataGridViewColumnSortMode.NotSortable)
                If mDados.DefaultView.Sort.StartsWith("[" & col.Name & "]") Then col.HeaderCell.SortGlyphDirection = If(mDados.DefaultView.Sort.EndsWith(" DESC"), SortOrder.Descending, SortOrder.Ascending)
                Vista.Columns.Add(col)
                Aplica(c)
            Next
            AplicaPermissoes()
            If Vista.Columns.Count = 0 Then Exit Sub
            mEscreve = True
            Try
                For Each r In Registos()
                    Dim k = If(bAgrupado, r(TableDescriptor.GroupedColumns(0)).ToString(), "")
                    If bAgrupado AndAlso Not mGrupos.ContainsKey(k) Then
                        Dim i = Vista.Rows.Add()
                        Vista.Rows(i).Tag = k
                        Vista.Rows(i).DefaultCellStyle.Font = New Font(Vista.Font, FontStyle.Bold)
                        Vista.Rows(i).DefaultCellStyle.BackColor = SystemColors.ControlLight
                        mGrupos(k) = New List(Of DataGridViewRow)
                    End If
                    Dim j = Vista.Rows.Add(Vista.Columns.Cast(Of DataGridViewColumn).Select(Function(c) r(c.Name)).ToArray())
                    Vista.Rows(j).Tag = r
                    If bAgrupado Then mGrupos(k).Add(Vista.Rows(j))
                Next
            Finally
                mEscreve = False
            End Try
        End Sub

        ' Adding, removing and editing records, as the descriptor allows; a grouped grid is read-only.
        Friend Sub AplicaPermissoes()
            Dim bAgrupado = TableDescriptor.GroupedColumns.Count > 0
            Vista.AllowUserToAddRows = TableDescriptor.AllowNew And Not bAgrupado
            Vista.AllowUserToDeleteRows = TableDescriptor.AllowRemove And Not bAgrupado
            Vista.ReadOnly = Not TableDescriptor.AllowEdit Or bAgrupado
        End Sub

        ' Width, header, read-only, format and alignment of a shown column.
        Friend Sub Aplica(ByVal c As GridColumnDescriptor)
            If Not Vista.Columns.Contains(c.MappingName) Then Exit Sub
            Dim col = Vista.Columns(c.MappingName)
            Dim st = c.Appearance.AnyRecordFieldCell
            col.Width = Math.Max(c.Width, 5)
            col.HeaderText = c.HeaderText
            col.ReadOnly = c.ReadOnly
            col.DefaultCellStyle.Format = st.Format
            col.DefaultCellStyle.Alignment = CType([Enum].Parse(GetType(DataGridViewContentAlignment),
                st.VerticalAlignment.ToString() & st.HorizontalAlignment.ToString()), DataGridViewContentAlignment)
        End Sub

        ' A group caption is drawn across its row.
        Private Sub Vista_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs)
            Dim r = Vista.Rows(e.RowIndex)
            If Not TypeOf r.Tag Is String Then Exit Sub
            Dim b As New Rectangle(e.RowBounds.Left + Vista.RowHeadersWidth, e.RowBounds.Top, e.RowBounds.Width - Vista.RowHeadersWidth, e.RowBounds.Height - 1)
            e.Graphics.FillRectangle(SystemBrushes.ControlLight, b)
            TextRenderer.DrawText(e.Graphics, Legenda(CStr(r.Tag)), r.DefaultCellStyle.Font, b, SystemColors.ControlText, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
        End Sub

        Private Sub Vista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 Then Exit Sub
            Dim r = Vista.Rows(e.RowIndex)
            If TypeOf r.Tag Is String Then
                ' a caption's double-click shows or hides its group
                Dim l = mGrupos(CStr(r.Tag))
                Dim b = Not l.First().Visible
                Vista.CurrentCell = r.Cells(0)
                For Each x In l : x.Visible = b : Next
                Exit Sub
            End If
            EscolheActual()
        End Sub

        ''' <summary>Raises the double-click of the current record (Enter in a pick list).</summary>
        Friend Sub EscolheActual()
            If Table.CurrentRecord IsNot Nothing Then
                RaiseEvent TableControlCurrentCellControlDoubleClick(Me, New GridTableControlControlEventArgs(TableControl))
            End If
        End Sub
    End Class

    Public Class GridTable
        Inherits Syncfusion.Grouping.Table
        Friend Sub New(ByVal g As GridGroupingControl)
            MyBase.New(g)
        End Sub
    End Class

    Public Class GridTableControl
        Friend ReadOnly Grelha As GridGroupingControl
        Friend Sub New(ByVal g As GridGroupingControl)
            Grelha = g
        End Sub
        Public ReadOnly Property Table As GridTable
            Get
                Return Grelha.Table
            End Get
        End Property
    End Class

    Public Class GridTableControlControlEventArgs
        Inherits EventArgs
        Public ReadOnly Property TableControl As GridTableControl
        Public Sub New(ByVal tc As GridTableControl)
            TableControl = tc
        End Sub
    End Class

    Public Class GridTableOptions
        ''' <summary>As in Syncfusion's grid, a header click sorts unless this is set False.</summary>
        Public Property AllowSortColumns As Boolean = True
        ''' <summary>
        ''' Of these options only AllowSortColumns is read. Selection stays at one row whatever
        ''' ListBoxSelectionMode or AllowSelection say, unlike Syncfusion, which follows them.
        ''' </summary>
        Public Property ListBoxSelectionColorOptions As GridListBoxSelectionColorOptions
        Public Property ListBoxSelectionMode As SelectionMode
        Public Property AllowSelection As GridSelectionFlags
        Public Property ShowRecordPlusMinus As Boolean
    End Class

    Public Class GridGroupOptions
        Public Property ShowCaption As Boolean
        Public Property ShowFilterBar As Boolean
        Public Property ShowAddNewRecordBeforeDetails As Boolean
        Public Property ShowAddNewRecordAfterDetails As Boolean
    End Class

    Public Class GridTableModel
        Public ReadOnly Property Options As New GridModelOptions
        Public ReadOnly Property Properties As New GridModelProperties
    End Class
    Public Class GridModelOptions
        Public Property AlphaBlendSelectionColor As Color
    End Class
    Public Class GridModelProperties
        Public Property PrintFrame As Boolean
    End Class

    Public Class GridColumnAppearance
        Public ReadOnly Property AnyRecordFieldCell As New GridStyleInfo
    End Class

    Public Class GridFilterRowOptions
        Public Property AllowCustomFilter As Boolean
    End Class

    Public Class GridColumnDescriptor
        Private ReadOnly mGrelha As GridGroupingControl
        Private mWidth As Integer = 100
        Private mHeaderText As String
        Private mReadOnly As Boolean
        Public ReadOnly Property MappingName As String
        Public ReadOnly Property Appearance As New GridColumnAppearance
        Public ReadOnly Property FilterRowOptions As New GridFilterRowOptions
        Public Property AllowFilter As Boolean

        Friend Sub New(ByVal g As GridGroupingControl, ByVal sNome As String)
            mGrelha = g
            MappingName = sNome
            mHeaderText = sNome
            Appearance.AnyRecordFieldCell.Alterado = Sub()
                                                         Dim st = Appearance.AnyRecordFieldCell
                                                         If st.CellType = "ComboBox" Then mGrelha.Refresca() Else mGrelha.Aplica(Me)
                                                     End Sub
        End Sub
        Public Property Width As Integer
            Get
                Return mWidth
            End Get
            Set(value As Integer)
                mWidth = value : mGrelha.Aplica(Me)
            End Set
        End Property
        Public Property HeaderText As String
            Get
                Return mHeaderText
            End Get
            Set(value As String)
                mHeaderText = value : mGrelha.Aplica(Me)
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return mReadOnly
            End Get
            Set(value As Boolean)
                mReadOnly = value : mGrelha.Aplica(Me)
            End Set
        End Property
    End Class

    Public Class GridColumnDescriptorCollectionEnumerator
        Implements IEnumerator
        Private ReadOnly mLista As List(Of GridColumnDescriptor)
        Private mPos As Integer = -1
        Friend Sub New(ByVal l As List(Of GridColumnDescriptor))
            mLista = l
        End Sub
        Public ReadOnly Property Current As Object Implements IEnumerator.Current
            Get
                Return mLista(mPos)
            End Get
        End Property
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            mPos += 1
            Return mPos < mLista.Count
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            mPos = -1
        End Sub
    End Class

    Public Class GridColumnDescriptorCollection
        Implements IEnumerable
        Friend ReadOnly Lista As New List(Of GridColumnDescriptor)
        Default Public ReadOnly Property Item(ByVal sNome As String) As GridColumnDescriptor
            Get
                Return Lista.First(Function(c) String.Equals(c.MappingName, sNome, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal i As Integer) As GridColumnDescriptor
            Get
                Return Lista(i)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return Lista.Count
            End Get
        End Property
        Public Function GetEnumerator() As GridColumnDescriptorCollectionEnumerator
            Return New GridColumnDescriptorCollectionEnumerator(Lista)
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>Column names shown, or grouped by; a change rebuilds the grid.</summary>
    Public Class GridNomesColunas
        Private ReadOnly mGrelha As GridGroupingControl
        Friend ReadOnly Nomes As New List(Of String)
        Friend Sub New(ByVal g As GridGroupingControl)
            mGrelha = g
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Nomes.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal i As Integer) As String
            Get
                Return Nomes(i)
            End Get
        End Property
        Public Sub Add(ByVal sNome As String)
            Nomes.Add(mGrelha.TableDescriptor.Columns(sNome).MappingName)
            mGrelha.Refresca()
        End Sub
        Public Sub Remove(ByVal sNome As String)
            Nomes.RemoveAll(Function(n) String.Equals(n, sNome, StringComparison.OrdinalIgnoreCase))
            mGrelha.Refresca()
        End Sub
    End Class

    Public Class GridTableDescriptor
        Private ReadOnly mGrelha As GridGroupingControl
        Private mAllowEdit As Boolean = True
        Private mAllowNew As Boolean = True
        Private mAllowRemove As Boolean = True
        Private ReadOnly mAgrupadas As GridNomesColunas
        Public ReadOnly Property Columns As New GridColumnDescriptorCollection
        Public ReadOnly Property VisibleColumns As GridNomesColunas

        Friend Sub New(ByVal g As GridGroupingControl)
            mGrelha = g
            VisibleColumns = New GridNomesColunas(g)
            mAgrupadas = New GridNomesColunas(g)
        End Sub

        Friend Sub Inicia(ByVal dt As DataTable)
            Columns.Lista.Clear()
            VisibleColumns.Nomes.Clear()
            mAgrupadas.Nomes.Clear()
            If dt Is Nothing Then Exit Sub
            For Each c As DataColumn In dt.Columns
                Columns.Lista.Add(New GridColumnDescriptor(mGrelha, c.ColumnName))
                VisibleColumns.Nomes.Add(c.ColumnName)
            Next
        End Sub

        ''' <summary>Setting Nothing clears the grouping.</summary>
        Public Property GroupedColumns As GridNomesColunas
            Get
                Return mAgrupadas
            End Get
            Set(value As GridNomesColunas)
                If value Is Nothing Then mAgrupadas.Nomes.Clear() : mGrelha.Refresca()
            End Set
        End Property
        Public Property AllowEdit As Boolean
            Get
                Return mAllowEdit
            End Get
            Set(value As Boolean)
                mAllowEdit = value : mGrelha.AplicaPermissoes()
            End Set
        End Property
        Public Property AllowNew As Boolean
            Get
                Return mAllowNew
            End Get
            Set(value As Boolean)
                mAllowNew = value : mGrelha.AplicaPermissoes()
            End Set
        End Property
        Public Property AllowRemove As Boolean
            Get
                Return mAllowRemove
            End Get
            Set(value As Boolean)
                mAllowRemove = value : mGrelha.AplicaPermissoes()
            End Set
        End Property
    End Class
End Namespace

Namespace Syncfusion.GridHelperClasses
    ''' <summary>Syncfusion's filter bar is not rebuilt: WireGrid does nothing, and so does
    ''' GridGroupOptions.ShowFilterBar.</summary>
    Public Class GridDynamicFilter
        Public Sub WireGrid(ByVal g As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl)
        End Sub
    End Class
End Namespace
