' Stand-in for Syncfusion's GridGroupingControl and its helper types (paid controls, not to be had
' here), built on Windows Forms' DataGridView with the members this program calls. The designer's
' looks (visual styles, colours, optimizations, version info) are accepted and ignored.
Namespace Syncfusion.Grouping
    Public Enum EngineOptimizations
        None = 0
        DisableCounters = 1
    End Enum

    ''' <summary>One row of the grid's table.</summary>
    Public Class Record
        Friend ReadOnly Linha As DataRowView
        Friend Sub New(ByVal l As DataRowView)
            Linha = l
        End Sub
        ''' <summary>The field's value; DBNull for an empty cell.</summary>
        Public Function GetValue(ByVal sCampo As String) As Object
            Dim v = Linha(sCampo)
            If v Is Nothing Then Return DBNull.Value
            Return v
        End Function
    End Class

    Public Class RecordsCollection
        Private ReadOnly mLista As List(Of Record)
        Friend Sub New(ByVal l As List(Of Record))
            mLista = l
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return mLista.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal i As Integer) As Record
            Get
                Return mLista(i)
            End Get
        End Property
    End Class

    Public Class Table
        Friend ReadOnly Grelha As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl
        Friend Sub New(ByVal g As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl)
            Grelha = g
        End Sub
        Public Property DefaultRecordRowHeight As Integer
            Get
                Return Grelha.Vista.RowTemplate.Height
            End Get
            Set(value As Integer)
                Grelha.Vista.RowTemplate.Height = value
            End Set
        End Property
        Public Property DefaultColumnHeaderRowHeight As Integer
            Get
                Return Grelha.Vista.ColumnHeadersHeight
            End Get
            Set(value As Integer)
                Grelha.Vista.ColumnHeadersHeight = value
            End Set
        End Property
        ''' <summary>The records in the order shown (grouped by the grouped column, if any).</summary>
        Public ReadOnly Property Records As RecordsCollection
            Get
                Grelha.Confirma()
                Return New RecordsCollection(Grelha.Registos().Select(Function(l) New Record(l)).ToList())
            End Get
        End Property
        Public ReadOnly Property CurrentRecord As Record
            Get
                Dim r = Grelha.Vista.CurrentRow
                If r Is Nothing Then Return Nothing
                Dim l = TryCast(r.Tag, DataRowView)
                If l Is Nothing Then Return Nothing
                Return New Record(l)
            End Get
        End Property
        Public Sub ExpandAllGroups()
            Grelha.MostraGrupos(True)
        End Sub
        Public Sub CollapseAllGroups()
            Grelha.MostraGrupos(False)
        End Sub
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms
    Public Enum GridVisualStyles
        SystemTheme = 0
        Metro = 9
    End Enum
End Namespace

Namespace Syncfusion.Windows.Forms.Grid
    Public Enum GridCellActivateAction
        None
        ClickOnCell
    End Enum
    Public Enum GridShowCurrentCellBorder
        AlwaysVisible
        GrayWhenLostFocus = 4
    End Enum
    Public Enum GridShowButtons
        Show
        Hide
    End Enum
    Public Enum GridHorizontalAlignment
        Left
        Center
        Right
    End Enum
    Public Enum GridVerticalAlignment
        Top
        Middle
        Bottom
    End Enum
    <Flags> Public Enum GridSelectionFlags
        None = 0
        Row = 1
        AlphaBlend = 128
    End Enum
    Public Enum GridListBoxSelectionColorOptions
        None = 0
        ApplySelectionColor = 1
    End Enum

    ''' <summary>The look of a column's cells; CellType "ComboBox" with DataSource offers a list.</summary>
    Public Class GridStyleInfo
        Friend Alterado As Action
        Private mFormat As String = ""
        Private mH As GridHorizontalAlignment
        Private mV As GridVerticalAlignment = GridVerticalAlignment.Middle
        Private mCellType As String = ""
        Private mDataSource As Object
        Private mValueMember As String = ""
        Private mDisplayMember As String = ""
        ''' <summary>
        ''' Unlike the other style properties here, setting this does not call Muda, so Alterado is
        ''' never raised and the stub never shows or hides cell buttons because of it. In
        ''' Syncfusion, this setting decides when a cell's buttons appear.
        ''' </summary>
        Public Property ShowButtons As GridShowButtons
        Private Sub Muda()
            If Alterado IsNot Nothing Then Alterado()
        End Sub
        Public Property Format As String
            Get
                Return mFormat
            End Get
            Set(value As String)
                mFormat = value : Muda()
            End Set
        End Property
        Public Property HorizontalAlignment As GridHorizontalAlignment
            Get
                Return mH
            End Get
            Set(value As GridHorizontalAlignment)
                mH = value : Muda()
            End Set
        End Property
        Public Property VerticalAlignment As GridVerticalAlignment
            Get
                Return mV
            End Get
            Set(value As GridVerticalAlignment)
                mV = value : Muda()
            End Set
        End Property
        Public Property CellType As String
            Get
                Return mCellType
            End Get
            Set(value As String)
                mCellType = value : Muda()
            End Set
        End Property
        Public Property DataSource As Object
            Get
                Return mDataSource
            End Get
            Set(value As Object)
                mDataSource = value : Muda()
            End Set
        End Property
        Public Property ValueMember As String
            Get
                Return mValueMember
            End Get
            Set(value As String)
                mValueMember = value : Muda()
            End Set
        End Property
        Public Property DisplayMember As String
            Get
                Return mDisplayMember
            End Get
            Set(value As String)
                mDisplayMember = value : Muda()
            End Set
        End Property
    End Class

    Public Class GridPrintHeaderFooterTemplateArgs
        Inherits EventArgs
        Public Property Graphics As Graphics
        Public Property DrawRectangle As Rectangle
        Public Property PageNumber As Integer
        Public Property PageCount As Integer
    End Class

    Public Delegate Sub GridPrintHeaderFooterTemplateHandler(ByVal sender As Object, ByVal e As GridPrintHeaderFooterTemplateArgs)

    Public NotInheritable Class GridUtil
        Public Shared Function CenterPoint(ByVal r As Rectangle) As Point
            Return New Point(r.Left + r.Width \ 2, r.Top + r.Height \ 2)
        End Function
    End Class

    ''' <summary>Prints the grid's visible columns and rows (group captions included).</summary>
    Public Class GridPrintDocumentAdv
        Inherits System.Drawing.Printing.PrintDocument
        Private ReadOnly mGrelha As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl
        Private mLinhas As List(Of String())
        Private mLinha As Integer
        Private mPagina As Integer
        Private mPaginas As Integer
        Public Property HeaderHeight As Integer
        Public Property FooterHeight As Integer
        Public Property ScaleColumnsToFitPage As Boolean
        ''' <summary>
        ''' This is stored but never read in this stub. Rows run onto as many pages as they need,
        ''' and only column widths are scaled. In Syncfusion, this sets how many pages the grid is
        ''' fitted onto.
        ''' </summary>
        Public Property PagesToFit As Integer
        Public Event DrawGridPrintHeader As GridPrintHeaderFooterTemplateHandler
        Public Event DrawGridPrintFooter As GridPrintHeaderFooterTemplateHandler
        Private Const AlturaLinha As Integer = 18

        Public Sub New(ByVal tc As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControl)
            mGrelha = tc.Grelha
        End Sub

        Protected Overrides Sub OnBeginPrint(e As System.Drawing.Printing.PrintEventArgs)
            MyBase.OnBeginPrint(e)
            ' Mono hands CUPS a landscape option that turns and cuts the pages after the first, and lays a landscape
            ' page's margins crosswise: a landscape page is asked for as a portrait paper of swapped size instead
            Dim ps = DefaultPageSettings
            If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso ps.Landscape Then
                Dim papel = ps.PaperSize
                ps.Landscape = False
                ps.PaperSize = New System.Drawing.Printing.PaperSize(papel.PaperName, papel.Height, papel.Width)
            End If
            mLinhas = mGrelha.LinhasVisiveis()
            mLinha = 0
            mPagina = 0
        End Sub

        Protected Overrides Sub OnPrintPage(e As System.Drawing.Printing.PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            ' page and margin bounds are in hundredths of an inch; Mono's printer graphics draws in points and keeps
            ' the last page's transform
            If Type.GetType("Mono.Runtime") IsNot Nothing Then e.Graphics.Transform = New System.Drawing.Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
            mPagina += 1
            Dim b = e.MarginBounds
            ' pages are counted on the first as they are filled: the header row, then the rows that fit above the footer
            If mPagina = 1 Then mPaginas = Math.Max(1, CInt(Math.Ceiling(mLinhas.Count / Math.Max(1, (b.Height - HeaderHeight - FooterHeight) \ AlturaLinha - 1))))
            Dim a As New GridPrintHeaderFooterTemplateArgs With {.Graphics = e.Graphics, .PageNumber = mPagina, .PageCount = mPaginas,
                .DrawRectangle = New Rectangle(b.Left, b.Top, b.Width, HeaderHeight)}
            RaiseEvent DrawGridPrintHeader(Me, a)
            Dim cols = mGrelha.ColunasVisiveis()
            Dim larguras = cols.Select(Function(c) CSng(c.Width)).ToArray()
            Dim total = Math.Max(1.0F, larguras.Sum())
            Dim escala = If(ScaleColumnsToFitPage OrElse total > b.Width, b.Width / total, 1.0F)
            Using f As New Font("Arial", 8), fb As New Font("Arial", 8, FontStyle.Bold)
                Dim y = b.Top + HeaderHeight
                Dim x As Single = b.Left
                For i = 0 To cols.Count - 1
                    Escreve(e.Graphics, cols(i).HeaderText, fb, x, y, larguras(i) * escala)
                    x += larguras(i) * escala
                Next
                y += AlturaLinha
                While mLinha < mLinhas.Count AndAlso y + AlturaLinha <= b.Bottom - FooterHeight
                    Dim l = mLinhas(mLinha)
                    x = b.Left
                    If l.Length = 1 Then
                        Escreve(e.Graphics, l(0), fb, x, y, b.Width)
                    Else
                        For i = 0 To cols.Count - 1
                            Escreve(e.Graphics, l(i), f, x, y, larguras(i) * escala)
                            x += larguras(i) * escala
                        Next
                    End If
                    y += AlturaLinha
                    mLinha += 1
                End While
            End Using
            a.DrawRectangle = New Rectangle(b.Left, b.Bottom - FooterHeight, b.Width, FooterHeight)
            RaiseEvent DrawGridPrintFooter(Me, a)
            e.HasMorePages = mLinha < mLinhas.Count
        End Sub

        ' Text cut to its column's width, drawn from a point (Mono's printing drops text laid out in a rectangle).
        Private Shared Sub Escreve(ByVal g As Graphics, ByVal sTexto As String, ByVal f As Font, ByVal x As Single, ByVal y As Single, ByVal w As Single)
            Dim t As String = If(sTexto, "")
            While t.Length > 0 AndAlso g.MeasureString(t, f).Width > w
                t = t.Substring(0, t.Length - 1)
            End While
            g.DrawString(t, f, Brushes.Black, x, y)
        End Sub
    End Class
End Namespace
