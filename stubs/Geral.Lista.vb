' Stand-in for Geral.Lista, the maker's pick-list dialog (not to be had here): shows a table in a
' grid and hands back the record chosen by double-click or Enter; Escape or close gives Nothing.
Namespace Geral
    Public Class Lista
        Public Property Titulo As String = ""
        Public Property LarguraDaJanela As Integer = 600
        Public ReadOnly Property Grelha As New Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl With {.Dock = DockStyle.Fill}

        Public Sub Lista_Prepara(ByVal dt As DataTable)
            Grelha.TableDescriptor.AllowEdit = False
            Grelha.TableDescriptor.AllowNew = False
            Grelha.TableDescriptor.AllowRemove = False
            Grelha.DataSource = dt
        End Sub

        Public Function Lista_Mostra() As Syncfusion.Grouping.Record
            Dim escolhido As Syncfusion.Grouping.Record = Nothing
            Using f As New Form With {.Text = Titulo, .Width = LarguraDaJanela, .Height = 450, .KeyPreview = True,
                                      .StartPosition = FormStartPosition.CenterScreen, .MinimizeBox = False, .MaximizeBox = False,
                                      .ShowInTaskbar = False}
                f.Controls.Add(Grelha)
                AddHandler Grelha.TableControlCurrentCellControlDoubleClick,
                    Sub(s, e)
                        escolhido = e.TableControl.Table.CurrentRecord
                        f.DialogResult = DialogResult.OK
                    End Sub
                AddHandler f.KeyDown,
                    Sub(s, e)
                        If e.KeyCode = Keys.Enter Then e.SuppressKeyPress = True : Grelha.EscolheActual()
                        If e.KeyCode = Keys.Escape Then f.DialogResult = DialogResult.Cancel
                    End Sub
                f.ShowDialog()
                f.Controls.Remove(Grelha)
            End Using
            Return escolhido
        End Function
    End Class
End Namespace
