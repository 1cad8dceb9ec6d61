' Declares the form's shared state (data tables, a Cl_Dados instance, numeric settings and Boolean
' flags), builds the designer controls in the constructor, and releases designer components when
' the form is disposed.
Imports ELBEREN.Cl_Gcore
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports Syncfusion.Windows.Forms.Grid
Imports isiKernel2022S
Imports isiGcoConnector2022S

Partial Public Class FrmAssistencia
    Inherits System.Windows.Forms.Form
#Region "Declaracoes"
    Dim dtDescritores As New DataTable
    Dim dtTecnicos As New DataTable
    Dim dtArmazens As New DataTable
    Dim dtArtigos As New DataTable
    Dim dtArtigosNome As New DataTable
    Dim dtUnidades As New DataTable
    Dim dtFornec As New DataTable
    Dim oDados As New Cl_Dados
    ''' <summary>
    ''' Read once, when the form is created, so a later change to the application culture does not
    ''' update this value.
    ''' </summary>
    Dim DecimalSeparator As String = Application.CurrentCulture.NumberFormat.NumberDecimalSeparator()
    Dim IgnoraKeyDown As Boolean = False
    Dim bAlterar As Boolean = False
    Dim myQueroSair As Boolean = False
    Dim dIva23 As Decimal = 23
    Dim bValidar As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form's disposal run even if disposing the designer components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
