<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmListaOrdens
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Grid = New Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Tb_Local = New System.Windows.Forms.TextBox()
        Me.Tb_Equip = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Tb_Modelo = New System.Windows.Forms.TextBox()
        Me.Tb_RefCliente = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.bt_Assist = New System.Windows.Forms.Button()
        Me.Cb_TecResol = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Bt_Nova = New System.Windows.Forms.Button()
        Me.Bt_Carga = New System.Windows.Forms.Button()
        Me.Cb_Estado = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Bt_Cliente = New System.Windows.Forms.Button()
        Me.Tb_Cliente = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Tb_Numero = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lb_UltData = New System.Windows.Forms.Label()
        Me.lb_PrData = New System.Windows.Forms.Label()
        Me.dtp_UltData = New System.Windows.Forms.DateTimePicker()
        Me.dtp_PrData = New System.Windows.Forms.DateTimePicker()
        Me.bt_sair = New System.Windows.Forms.Button()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grid
        '
        Me.Grid.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Grid.BackColor = System.Drawing.SystemColors.Control
        Me.Grid.Location = New System.Drawing.Point(5, 187)
        Me.Grid.Name = "Grid"
        Me.Grid.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.Grid.Size = New System.Drawing.Size(1173, 497)
        Me.Grid.TabIndex = 259
        Me.Grid.Text = "GridGroupingControl1"
        Me.Grid.TopLevelGroupOptions.ShowAddNewRecordAfterDetails = False
        Me.Grid.TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
        Me.Grid.UseRightToLeftCompatibleTextBox = True
        Me.Grid.VersionInfo = "16.4460.0.42"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Tb_Local)
        Me.GroupBox1.Controls.Add(Me.Tb_Equip)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Tb_Modelo)
        Me.GroupBox1.Controls.Add(Me.Tb_RefCliente)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.bt_Assist)
        Me.GroupBox1.Controls.Add(Me.Cb_TecResol)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Bt_Nova)
        Me.GroupBox1.Controls.Add(Me.Bt_Carga)
        Me.GroupBox1.Controls.Add(Me.Cb_Estado)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Bt_Cliente)
        Me.GroupBox1.Controls.Add(Me.Tb_Cliente)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Tb_Numero)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lb_UltData)
        Me.GroupBox1.Controls.Add(Me.lb_PrData)
        Me.GroupBox1.Controls.Add(Me.dtp_UltData)
        Me.GroupBox1.Controls.Add(Me.dtp_PrData)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1172, 176)
        Me.GroupBox1.TabIndex = 260
        Me.GroupBox1.TabStop = False
        '
        'Tb_Local
        '
        Me.Tb_Local.Location = New System.Drawing.Point(379, 150)
        Me.Tb_Local.MaxLength = 80
        Me.Tb_Local.Name = "Tb_Local"
        Me.Tb_Local.Size = New System.Drawing.Size(223, 20)
        Me.Tb_Local.TabIndex = 902
        '
        'Tb_Equip
        '
        Me.Tb_Equip.Location = New System.Drawing.Point(379, 115)
        Me.Tb_Equip.MaxLength = 80
        Me.Tb_Equip.Name = "Tb_Equip"
        Me.Tb_Equip.Size = New System.Drawing.Size(223, 20)
        Me.Tb_Equip.TabIndex = 901
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(306, 146)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 22)
        Me.Label8.TabIndex = 900
        Me.Label8.Text = "Local"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(306, 113)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 22)
        Me.Label7.TabIndex = 899
        Me.Label7.Text = "Desc.Equip."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 22)
        Me.Label6.TabIndex = 898
        Me.Label6.Text = "Modelo"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_Modelo
        '
        Me.Tb_Modelo.Location = New System.Drawing.Point(94, 148)
        Me.Tb_Modelo.MaxLength = 20
        Me.Tb_Modelo.Name = "Tb_Modelo"
        Me.Tb_Modelo.Size = New System.Drawing.Size(179, 20)
        Me.Tb_Modelo.TabIndex = 897
        '
        'Tb_RefCliente
        '
        Me.Tb_RefCliente.Location = New System.Drawing.Point(94, 113)
        Me.Tb_RefCliente.MaxLength = 20
        Me.Tb_RefCliente.Name = "Tb_RefCliente"
        Me.Tb_RefCliente.Size = New System.Drawing.Size(179, 20)
        Me.Tb_RefCliente.TabIndex = 896
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 22)
        Me.Label5.TabIndex = 895
        Me.Label5.Text = "Ref.Cliente"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bt_Assist
        '
        Me.bt_Assist.Location = New System.Drawing.Point(258, 19)
        Me.bt_Assist.Name = "bt_Assist"
        Me.bt_Assist.Size = New System.Drawing.Size(75, 23)
        Me.bt_Assist.TabIndex = 894
        Me.bt_Assist.Text = "&Assistências"
        Me.bt_Assist.UseVisualStyleBackColor = True
        '
        'Cb_TecResol
        '
        Me.Cb_TecResol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cb_TecResol.FormattingEnabled = True
        Me.Cb_TecResol.Location = New System.Drawing.Point(430, 78)
        Me.Cb_TecResol.Name = "Cb_TecResol"
        Me.Cb_TecResol.Size = New System.Drawing.Size(172, 21)
        Me.Cb_TecResol.TabIndex = 890
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(382, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 20)
        Me.Label4.TabIndex = 889
        Me.Label4.Text = "Técnico"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Bt_Nova
        '
        Me.Bt_Nova.Location = New System.Drawing.Point(800, 145)
        Me.Bt_Nova.Name = "Bt_Nova"
        Me.Bt_Nova.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Nova.TabIndex = 888
        Me.Bt_Nova.Text = "&Nova"
        Me.Bt_Nova.UseVisualStyleBackColor = True
        '
        'Bt_Carga
        '
        Me.Bt_Carga.Location = New System.Drawing.Point(800, 13)
        Me.Bt_Carga.Name = "Bt_Carga"
        Me.Bt_Carga.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Carga.TabIndex = 887
        Me.Bt_Carga.Text = "&Carregar"
        Me.Bt_Carga.UseVisualStyleBackColor = True
        '
        'Cb_Estado
        '
        Me.Cb_Estado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cb_Estado.FormattingEnabled = True
        Me.Cb_Estado.Location = New System.Drawing.Point(632, 15)
        Me.Cb_Estado.Name = "Cb_Estado"
        Me.Cb_Estado.Size = New System.Drawing.Size(100, 21)
        Me.Cb_Estado.TabIndex = 886
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(570, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 20)
        Me.Label3.TabIndex = 885
        Me.Label3.Text = "Estado"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Bt_Cliente
        '
        Me.Bt_Cliente.CausesValidation = False
        Me.Bt_Cliente.Location = New System.Drawing.Point(335, 77)
        Me.Bt_Cliente.Name = "Bt_Cliente"
        Me.Bt_Cliente.Size = New System.Drawing.Size(21, 22)
        Me.Bt_Cliente.TabIndex = 884
        Me.Bt_Cliente.TabStop = False
        Me.Bt_Cliente.Text = "..."
        Me.Bt_Cliente.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Bt_Cliente.UseVisualStyleBackColor = True
        '
        'Tb_Cliente
        '
        Me.Tb_Cliente.Location = New System.Drawing.Point(246, 78)
        Me.Tb_Cliente.MaxLength = 15
        Me.Tb_Cliente.Name = "Tb_Cliente"
        Me.Tb_Cliente.Size = New System.Drawing.Size(87, 20)
        Me.Tb_Cliente.TabIndex = 883
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(197, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 20)
        Me.Label2.TabIndex = 882
        Me.Label2.Text = "Cliente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_Numero
        '
        Me.Tb_Numero.Location = New System.Drawing.Point(94, 78)
        Me.Tb_Numero.MaxLength = 10
        Me.Tb_Numero.Name = "Tb_Numero"
        Me.Tb_Numero.Size = New System.Drawing.Size(75, 20)
        Me.Tb_Numero.TabIndex = 881
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 743
        Me.Label1.Text = "Número"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_UltData
        '
        Me.lb_UltData.Location = New System.Drawing.Point(10, 42)
        Me.lb_UltData.Name = "lb_UltData"
        Me.lb_UltData.Size = New System.Drawing.Size(70, 20)
        Me.lb_UltData.TabIndex = 742
        Me.lb_UltData.Text = "Data Final"
        Me.lb_UltData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_PrData
        '
        Me.lb_PrData.Location = New System.Drawing.Point(10, 16)
        Me.lb_PrData.Name = "lb_PrData"
        Me.lb_PrData.Size = New System.Drawing.Size(70, 20)
        Me.lb_PrData.TabIndex = 741
        Me.lb_PrData.Text = "Data Inicial"
        Me.lb_PrData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtp_UltData
        '
        Me.dtp_UltData.Checked = False
        Me.dtp_UltData.CustomFormat = "dd-MM-yyyy"
        Me.dtp_UltData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_UltData.Location = New System.Drawing.Point(94, 42)
        Me.dtp_UltData.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtp_UltData.Name = "dtp_UltData"
        Me.dtp_UltData.Size = New System.Drawing.Size(100, 20)
        Me.dtp_UltData.TabIndex = 740
        '
        'dtp_PrData
        '
        Me.dtp_PrData.Checked = False
        Me.dtp_PrData.CustomFormat = "dd-MM-yyyy"
        Me.dtp_PrData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_PrData.Location = New System.Drawing.Point(94, 16)
        Me.dtp_PrData.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtp_PrData.Name = "dtp_PrData"
        Me.dtp_PrData.Size = New System.Drawing.Size(100, 20)
        Me.dtp_PrData.TabIndex = 739
        '
        'bt_sair
        '
        Me.bt_sair.CausesValidation = False
        Me.bt_sair.Location = New System.Drawing.Point(1103, 702)
        Me.bt_sair.Name = "bt_sair"
        Me.bt_sair.Size = New System.Drawing.Size(75, 23)
        Me.bt_sair.TabIndex = 821
        Me.bt_sair.Text = "&Sair"
        Me.bt_sair.UseVisualStyleBackColor = True
        '
        'FrmListaOrdens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1189, 735)
        Me.Controls.Add(Me.bt_sair)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Grid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmListaOrdens"
        Me.Text = "Lista de Assistências"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Grid As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lb_UltData As System.Windows.Forms.Label
    Friend WithEvents lb_PrData As System.Windows.Forms.Label
    Friend WithEvents dtp_UltData As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_PrData As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Tb_Numero As System.Windows.Forms.TextBox
    Friend WithEvents Cb_Estado As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Bt_Cliente As System.Windows.Forms.Button
    Friend WithEvents Tb_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents Bt_Nova As System.Windows.Forms.Button
    Friend WithEvents Bt_Carga As System.Windows.Forms.Button
    Friend WithEvents bt_sair As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Cb_TecResol As System.Windows.Forms.ComboBox
    Friend WithEvents bt_Assist As System.Windows.Forms.Button
    Friend WithEvents Tb_RefCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Tb_Local As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Equip As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Tb_Modelo As System.Windows.Forms.TextBox
End Class
