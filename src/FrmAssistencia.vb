Imports isiGcoConnector2022S

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmAssistencia
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets any code in the same assembly reach these controls, and any handler
    ''' declared with a Handles clause on one of them follows the field when a new control is
    ''' assigned to it.
    ''' </summary>
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Tb_TotalCusto As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Mat As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Tb_TotalInt As System.Windows.Forms.TextBox
    Friend WithEvents Tb_IvaInt As System.Windows.Forms.TextBox
    Friend WithEvents Tb_ValorInt As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Tb_MrgVenda As System.Windows.Forms.TextBox
    Friend WithEvents Tb_MrgCusto As System.Windows.Forms.TextBox
    Friend WithEvents Tb_MrgValor As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Tb_Postal As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Locali As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Morada As System.Windows.Forms.TextBox
    Friend WithEvents Bt_Postal As System.Windows.Forms.Button
    Friend WithEvents Desc_CPostal As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents tb_Contacto As System.Windows.Forms.TextBox
    Friend WithEvents bt_Assist As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Tb_SerExterno As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cb_Prior As System.Windows.Forms.ComboBox
    Friend WithEvents Bt_Orc As System.Windows.Forms.Button
    Friend WithEvents Bt_Etiqueta As System.Windows.Forms.Button
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Tb_Acess As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Marca As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Modelo As System.Windows.Forms.TextBox
    Friend WithEvents Tb_RefCli As System.Windows.Forms.TextBox
    Friend WithEvents Bt_Relat As System.Windows.Forms.Button
    Friend WithEvents Tb_DataTerm As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This date picker and the one below are declared next to text boxes with matching suffixes,
    ''' so each date appears as both a picker and a text box whose values code must keep in step.
    ''' </summary>
    Friend WithEvents Dtp_DataEnc As System.Windows.Forms.DateTimePicker
    Friend WithEvents Dtp_DataTerm As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Tb_DataEnc As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Tb_Obs As System.Windows.Forms.TextBox


#Region "Definiçao Variaveis"


    ''' <summary>
    ''' A class-level Dim is Private, so only this form's code can read or replace this table. It
    ''' stays Nothing until it is assigned, so reading rows before that throws.
    ''' </summary>
    Dim DtAplic As Data.DataTable

    Dim sTpDocCIN As String
    Dim sSerieCIN As String

    Dim sTpDocFT As String
    Dim sSerieFT As String
    Dim sTpDocOrc As String
    Dim sSerieOrc As String

    Dim sArmazem As String
    Dim sSetor As String
    Dim sDescArtigo As String
    ''' <summary>
    ''' Decimal holds base-10 values exactly, so sums such as 0.1 + 0.2 give 0.3 rather than a
    ''' binary approximation.
    ''' </summary>
    Dim dCustoHora As Decimal
    Dim bFacDetalhe As Boolean


    ''' <summary>
    ''' These three are Public so the code that opens the form can set or read them.
    ''' </summary>
    Public bRefresca As Boolean
    ''' <summary>
    ''' Long is 64-bit, so the number can go past the 2,147,483,647 limit of Integer. As a plain
    ''' Public field, any assignment from outside is stored with no check.
    ''' </summary>
    Public inNumero As Long
    Public bNovaOrdem As Boolean

    ''' <summary>
    ''' Short is 16-bit and only holds -32,768 to 32,767.
    ''' </summary>
    Dim iEstado As Short
    Dim bNovoEquip As Boolean
    Dim iUserNivel As Short
    ''' <summary>
    ''' These four Decimal fields start at 0 for each new form instance.
    ''' </summary>
    Dim dTotalMao As Decimal
    Dim dTotalMat As Decimal
    Dim dTotalAssist As Decimal
    Dim dTotalExterno As Decimal

    ''' <summary>
    ''' These arrays have no bounds and are Nothing until ReDim runs. UBound on Nothing throws.
    ''' ReDim Preserve arr(0) gives one element, and each later ReDim Preserve keeps the existing
    ''' values while it grows the array.
    ''' </summary>
    Dim RegistosAApagar_Ext() As Long
    Dim RegistosAApagar_Ope() As Long
    Dim RegistosAApagar_Mat() As Long
    ''' <summary>
    ''' This string array follows the same rules as the three Long arrays above, but it holds text
    ''' keys instead of numbers.
    ''' </summary>
    Dim ConsumosAApagar() As String

    Dim sClienteCF As String
    Dim iTipoPreco As Short

    Dim sCLMail As String
    Dim sCLTel As String

    Dim bBarras As Boolean
    Dim dtBarras As Data.DataTable


    Dim sRgIvaERP As String
#End Region

#Region "Constantes"

    ''' <summary>
    ''' Being Const, this literal is fixed when the code is built and cannot change at run time.
    ''' </summary>
    Private Const NIFCF As String = "Consumidor Final"
    ''' <summary>
    ''' These two constants hold file names ending in .win, and code can compare or build paths
    ''' against them.
    ''' </summary>
    Private Const SageConf_Bisiness_win As String = "Business.win"
    Private Const SageConf_100c_win As String = "100c.win"

#End Region

    ''' <summary>
    ''' This field is not WithEvents, so no Handles clause can bind to it. It stays Nothing until it
    ''' is assigned.
    ''' </summary>
    Dim mDocCom As DocumentoComercial

End Class
