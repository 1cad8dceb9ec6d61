Partial Class FrmAssistencia
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Tb_Obs = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Tb_DataEnc = New System.Windows.Forms.TextBox()
        Me.Tb_DataTerm = New System.Windows.Forms.TextBox()
        Me.Dtp_DataEnc = New System.Windows.Forms.DateTimePicker()
        Me.Dtp_DataTerm = New System.Windows.Forms.DateTimePicker()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Tb_RefCli = New System.Windows.Forms.TextBox()
        Me.Tb_Acess = New System.Windows.Forms.TextBox()
        Me.Tb_Marca = New System.Windows.Forms.TextBox()
        Me.Tb_Modelo = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Bt_Etiqueta = New System.Windows.Forms.Button()
        Me.Bt_Orc = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cb_Prior = New System.Windows.Forms.ComboBox()
        Me.bt_Assist = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.tb_Contacto = New System.Windows.Forms.TextBox()
        Me.Desc_CPostal = New System.Windows.Forms.Label()
        Me.Bt_Postal = New System.Windows.Forms.Button()
        Me.Tb_Postal = New System.Windows.Forms.TextBox()
        Me.Tb_Locali = New System.Windows.Forms.TextBox()
        Me.Tb_Morada = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Tb_NIF = New System.Windows.Forms.TextBox()
        Me.Tb_Numero = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Cb_TecResol = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cb_Estado = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lb_Estado = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Tb_DataEntrega = New System.Windows.Forms.TextBox()
        Me.dtp_DataEntrega = New System.Windows.Forms.DateTimePicker()
        Me.Tb_DataPrev = New System.Windows.Forms.TextBox()
        Me.dtp_DataPrev = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Tb_Local = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cb_Garantia = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tb_EstadoEquip = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Tb_Avaria = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Tb_Mail = New System.Windows.Forms.TextBox()
        Me.Tb_TelCli = New System.Windows.Forms.TextBox()
        Me.Tb_NomeCli = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Bt_Cliente = New System.Windows.Forms.Button()
        Me.Tb_Cliente = New System.Windows.Forms.TextBox()
        Me.tb_DescrEquip = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.bt_Equip = New System.Windows.Forms.Button()
        Me.tb_Equip = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lb_DataEnc = New System.Windows.Forms.Label()
        Me.Dtp_DtEntrada = New System.Windows.Forms.DateTimePicker()
        Me.Painel = New Syncfusion.Windows.Forms.Tools.TabControlAdv()
        Me.TabPageAdv1 = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.Grid_Opera = New Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl()
        Me.TabPageAdv2 = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.Grid_Materiais = New Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl()
        Me.TabPageAdv3 = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.Tb_Trabalhos = New System.Windows.Forms.TextBox()
        Me.TabPageAdv4 = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.Grid_Externo = New Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl()
        Me.TabPageAdv5 = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Tb_MrgVenda = New System.Windows.Forms.TextBox()
        Me.Tb_MrgCusto = New System.Windows.Forms.TextBox()
        Me.Tb_MrgValor = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Tb_TotalInt = New System.Windows.Forms.TextBox()
        Me.Tb_IvaInt = New System.Windows.Forms.TextBox()
        Me.Tb_ValorInt = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Tb_SerExterno = New System.Windows.Forms.TextBox()
        Me.Tb_TotalCusto = New System.Windows.Forms.TextBox()
        Me.Tb_Mat = New System.Windows.Forms.TextBox()
        Me.Tb_Mao = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.bt_sair = New System.Windows.Forms.Button()
        Me.Bt_Conf = New System.Windows.Forms.Button()
        Me.bt_Anular = New System.Windows.Forms.Button()
        Me.Bt_Encerrar = New System.Windows.Forms.Button()
        Me.Bt_Relat = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Painel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Painel.SuspendLayout()
        Me.TabPageAdv1.SuspendLayout()
        CType(Me.Grid_Opera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageAdv2.SuspendLayout()
        CType(Me.Grid_Materiais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageAdv3.SuspendLayout()
        Me.TabPageAdv4.SuspendLayout()
        CType(Me.Grid_Externo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageAdv5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Tb_Obs)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.Tb_DataEnc)
        Me.GroupBox1.Controls.Add(Me.Tb_DataTerm)
        Me.GroupBox1.Controls.Add(Me.Dtp_DataEnc)
        Me.GroupBox1.Controls.Add(Me.Dtp_DataTerm)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.Tb_RefCli)
        Me.GroupBox1.Controls.Add(Me.Tb_Acess)
        Me.GroupBox1.Controls.Add(Me.Tb_Marca)
        Me.GroupBox1.Controls.Add(Me.Tb_Modelo)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.Bt_Etiqueta)
        Me.GroupBox1.Controls.Add(Me.Bt_Orc)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.cb_Prior)
        Me.GroupBox1.Controls.Add(Me.bt_Assist)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.tb_Contacto)
        Me.GroupBox1.Controls.Add(Me.Desc_CPostal)
        Me.GroupBox1.Controls.Add(Me.Bt_Postal)
        Me.GroupBox1.Controls.Add(Me.Tb_Postal)
        Me.GroupBox1.Controls.Add(Me.Tb_Locali)
        Me.GroupBox1.Controls.Add(Me.Tb_Morada)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Tb_NIF)
        Me.GroupBox1.Controls.Add(Me.Tb_Numero)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Cb_TecResol)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.cb_Estado)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.lb_Estado)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Tb_DataEntrega)
        Me.GroupBox1.Controls.Add(Me.dtp_DataEntrega)
        Me.GroupBox1.Controls.Add(Me.Tb_DataPrev)
        Me.GroupBox1.Controls.Add(Me.dtp_DataPrev)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Tb_Local)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.cb_Garantia)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.tb_EstadoEquip)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Tb_Avaria)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Tb_Mail)
        Me.GroupBox1.Controls.Add(Me.Tb_TelCli)
        Me.GroupBox1.Controls.Add(Me.Tb_NomeCli)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Bt_Cliente)
        Me.GroupBox1.Controls.Add(Me.Tb_Cliente)
        Me.GroupBox1.Controls.Add(Me.tb_DescrEquip)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.bt_Equip)
        Me.GroupBox1.Controls.Add(Me.tb_Equip)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lb_DataEnc)
        Me.GroupBox1.Controls.Add(Me.Dtp_DtEntrada)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1022, 456)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Tb_Obs
        '
        Me.Tb_Obs.Location = New System.Drawing.Point(558, 242)
        Me.Tb_Obs.MaxLength = 50
        Me.Tb_Obs.Multiline = True
        Me.Tb_Obs.Name = "Tb_Obs"
        Me.Tb_Obs.Size = New System.Drawing.Size(444, 61)
        Me.Tb_Obs.TabIndex = 769
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(521, 242)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(31, 21)
        Me.Label38.TabIndex = 938
        Me.Label38.Text = "OBS"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(10, 365)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(89, 20)
        Me.Label37.TabIndex = 937
        Me.Label37.Text = "Data Encerrada"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_DataEnc
        '
        Me.Tb_DataEnc.Enabled = False
        Me.Tb_DataEnc.Location = New System.Drawing.Point(101, 366)
        Me.Tb_DataEnc.MaxLength = 25
        Me.Tb_DataEnc.Name = "Tb_DataEnc"
        Me.Tb_DataEnc.Size = New System.Drawing.Size(120, 20)
        Me.Tb_DataEnc.TabIndex = 936
        '
        'Tb_DataTerm
        '
        Me.Tb_DataTerm.Enabled = False
        Me.Tb_DataTerm.Location = New System.Drawing.Point(101, 338)
        Me.Tb_DataTerm.MaxLength = 25
        Me.Tb_DataTerm.Name = "Tb_DataTerm"
        Me.Tb_DataTerm.Size = New System.Drawing.Size(120, 20)
        Me.Tb_DataTerm.TabIndex = 935
        '
        'Dtp_DataEnc
        '
        Me.Dtp_DataEnc.Checked = False
        Me.Dtp_DataEnc.CustomFormat = "dd-MM-yyyy"
        Me.Dtp_DataEnc.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Dtp_DataEnc.Location = New System.Drawing.Point(101, 366)
        Me.Dtp_DataEnc.MinDate = New Date(1900, 1, 1, 12, 0, 0, 0)
        Me.Dtp_DataEnc.Name = "Dtp_DataEnc"
        Me.Dtp_DataEnc.ShowCheckBox = True
        Me.Dtp_DataEnc.Size = New System.Drawing.Size(100, 20)
        Me.Dtp_DataEnc.TabIndex = 934
        '
        'Dtp_DataTerm
        '
        Me.Dtp_DataTerm.Checked = False
        Me.Dtp_DataTerm.CustomFormat = "dd-MM-yyyy"
        Me.Dtp_DataTerm.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Dtp_DataTerm.Location = New System.Drawing.Point(101, 338)
        Me.Dtp_DataTerm.MinDate = New Date(1900, 1, 1, 12, 0, 0, 0)
        Me.Dtp_DataTerm.Name = "Dtp_DataTerm"
        Me.Dtp_DataTerm.ShowCheckBox = True
        Me.Dtp_DataTerm.Size = New System.Drawing.Size(100, 20)
        Me.Dtp_DataTerm.TabIndex = 933
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(10, 336)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(89, 20)
        Me.Label36.TabIndex = 932
        Me.Label36.Text = "Data Terminada"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_RefCli
        '
        Me.Tb_RefCli.Location = New System.Drawing.Point(691, 418)
        Me.Tb_RefCli.MaxLength = 20
        Me.Tb_RefCli.Name = "Tb_RefCli"
        Me.Tb_RefCli.Size = New System.Drawing.Size(311, 20)
        Me.Tb_RefCli.TabIndex = 776
        '
        'Tb_Acess
        '
        Me.Tb_Acess.Location = New System.Drawing.Point(691, 328)
        Me.Tb_Acess.MaxLength = 50
        Me.Tb_Acess.Name = "Tb_Acess"
        Me.Tb_Acess.Size = New System.Drawing.Size(311, 20)
        Me.Tb_Acess.TabIndex = 770
        '
        'Tb_Marca
        '
        Me.Tb_Marca.Location = New System.Drawing.Point(691, 389)
        Me.Tb_Marca.MaxLength = 20
        Me.Tb_Marca.Name = "Tb_Marca"
        Me.Tb_Marca.Size = New System.Drawing.Size(311, 20)
        Me.Tb_Marca.TabIndex = 774
        '
        'Tb_Modelo
        '
        Me.Tb_Modelo.Location = New System.Drawing.Point(691, 359)
        Me.Tb_Modelo.MaxLength = 20
        Me.Tb_Modelo.Name = "Tb_Modelo"
        Me.Tb_Modelo.Size = New System.Drawing.Size(311, 20)
        Me.Tb_Modelo.TabIndex = 772
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(618, 418)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(66, 21)
        Me.Label35.TabIndex = 927
        Me.Label35.Text = "Ref.Cliente"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(618, 328)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(58, 21)
        Me.Label34.TabIndex = 926
        Me.Label34.Text = "Acessórios"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(618, 389)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(58, 21)
        Me.Label33.TabIndex = 925
        Me.Label33.Text = "Marca"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(618, 359)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(58, 21)
        Me.Label32.TabIndex = 924
        Me.Label32.Text = "Modelo"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Bt_Etiqueta
        '
        Me.Bt_Etiqueta.CausesValidation = False
        Me.Bt_Etiqueta.Location = New System.Drawing.Point(487, 401)
        Me.Bt_Etiqueta.Name = "Bt_Etiqueta"
        Me.Bt_Etiqueta.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Etiqueta.TabIndex = 923
        Me.Bt_Etiqueta.Text = "&Etiqueta"
        Me.Bt_Etiqueta.UseVisualStyleBackColor = True
        '
        'Bt_Orc
        '
        Me.Bt_Orc.CausesValidation = False
        Me.Bt_Orc.Location = New System.Drawing.Point(196, 392)
        Me.Bt_Orc.Name = "Bt_Orc"
        Me.Bt_Orc.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Orc.TabIndex = 184
        Me.Bt_Orc.Text = "&Orçamento"
        Me.Bt_Orc.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(858, 45)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(55, 20)
        Me.Label31.TabIndex = 922
        Me.Label31.Text = "Prioridade"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cb_Prior
        '
        Me.cb_Prior.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_Prior.FormattingEnabled = True
        Me.cb_Prior.Location = New System.Drawing.Point(917, 45)
        Me.cb_Prior.Name = "cb_Prior"
        Me.cb_Prior.Size = New System.Drawing.Size(85, 21)
        Me.cb_Prior.TabIndex = 921
        '
        'bt_Assist
        '
        Me.bt_Assist.Location = New System.Drawing.Point(406, 12)
        Me.bt_Assist.Name = "bt_Assist"
        Me.bt_Assist.Size = New System.Drawing.Size(75, 23)
        Me.bt_Assist.TabIndex = 893
        Me.bt_Assist.Text = "&Assistências"
        Me.bt_Assist.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(10, 205)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(58, 21)
        Me.Label29.TabIndex = 892
        Me.Label29.Text = "Contacto"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tb_Contacto
        '
        Me.tb_Contacto.Location = New System.Drawing.Point(74, 205)
        Me.tb_Contacto.MaxLength = 50
        Me.tb_Contacto.Name = "tb_Contacto"
        Me.tb_Contacto.Size = New System.Drawing.Size(308, 20)
        Me.tb_Contacto.TabIndex = 756
        '
        'Desc_CPostal
        '
        Me.Desc_CPostal.Location = New System.Drawing.Point(193, 154)
        Me.Desc_CPostal.Name = "Desc_CPostal"
        Me.Desc_CPostal.Size = New System.Drawing.Size(288, 21)
        Me.Desc_CPostal.TabIndex = 890
        Me.Desc_CPostal.Text = "Desc_CPostal"
        Me.Desc_CPostal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Bt_Postal
        '
        Me.Bt_Postal.CausesValidation = False
        Me.Bt_Postal.Location = New System.Drawing.Point(146, 154)
        Me.Bt_Postal.Name = "Bt_Postal"
        Me.Bt_Postal.Size = New System.Drawing.Size(21, 22)
        Me.Bt_Postal.TabIndex = 889
        Me.Bt_Postal.TabStop = False
        Me.Bt_Postal.Text = "..."
        Me.Bt_Postal.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Bt_Postal.UseVisualStyleBackColor = True
        '
        'Tb_Postal
        '
        Me.Tb_Postal.Location = New System.Drawing.Point(74, 155)
        Me.Tb_Postal.MaxLength = 8
        Me.Tb_Postal.Name = "Tb_Postal"
        Me.Tb_Postal.Size = New System.Drawing.Size(72, 20)
        Me.Tb_Postal.TabIndex = 752
        '
        'Tb_Locali
        '
        Me.Tb_Locali.Location = New System.Drawing.Point(74, 130)
        Me.Tb_Locali.MaxLength = 40
        Me.Tb_Locali.Name = "Tb_Locali"
        Me.Tb_Locali.Size = New System.Drawing.Size(260, 20)
        Me.Tb_Locali.TabIndex = 750
        '
        'Tb_Morada
        '
        Me.Tb_Morada.Location = New System.Drawing.Point(74, 105)
        Me.Tb_Morada.MaxLength = 80
        Me.Tb_Morada.Name = "Tb_Morada"
        Me.Tb_Morada.Size = New System.Drawing.Size(407, 20)
        Me.Tb_Morada.TabIndex = 748
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(10, 155)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(61, 21)
        Me.Label28.TabIndex = 885
        Me.Label28.Text = "Cod.Postal"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(10, 130)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(61, 21)
        Me.Label27.TabIndex = 884
        Me.Label27.Text = "Localidade"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(10, 105)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(46, 21)
        Me.Label26.TabIndex = 883
        Me.Label26.Text = "Morada"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 255)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 21)
        Me.Label16.TabIndex = 882
        Me.Label16.Text = "NIF"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_NIF
        '
        Me.Tb_NIF.Location = New System.Drawing.Point(74, 255)
        Me.Tb_NIF.MaxLength = 20
        Me.Tb_NIF.Name = "Tb_NIF"
        Me.Tb_NIF.Size = New System.Drawing.Size(146, 20)
        Me.Tb_NIF.TabIndex = 760
        '
        'Tb_Numero
        '
        Me.Tb_Numero.Location = New System.Drawing.Point(74, 9)
        Me.Tb_Numero.MaxLength = 25
        Me.Tb_Numero.Name = "Tb_Numero"
        Me.Tb_Numero.Size = New System.Drawing.Size(80, 20)
        Me.Tb_Numero.TabIndex = 880
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 9)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 20)
        Me.Label15.TabIndex = 879
        Me.Label15.Text = "Número"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cb_TecResol
        '
        Me.Cb_TecResol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cb_TecResol.FormattingEnabled = True
        Me.Cb_TecResol.Location = New System.Drawing.Point(312, 283)
        Me.Cb_TecResol.Name = "Cb_TecResol"
        Me.Cb_TecResol.Size = New System.Drawing.Size(172, 21)
        Me.Cb_TecResol.TabIndex = 800
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(243, 281)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 22)
        Me.Label14.TabIndex = 877
        Me.Label14.Text = "Técnico"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cb_Estado
        '
        Me.cb_Estado.FormattingEnabled = True
        Me.cb_Estado.Location = New System.Drawing.Point(44, 421)
        Me.cb_Estado.Name = "cb_Estado"
        Me.cb_Estado.Size = New System.Drawing.Size(120, 21)
        Me.cb_Estado.TabIndex = 900
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(41, 389)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 20)
        Me.Label13.TabIndex = 875
        Me.Label13.Text = "Alteração Estado"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_Estado
        '
        Me.lb_Estado.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Estado.Location = New System.Drawing.Point(322, 392)
        Me.lb_Estado.Name = "lb_Estado"
        Me.lb_Estado.Size = New System.Drawing.Size(159, 37)
        Me.lb_Estado.TabIndex = 874
        Me.lb_Estado.Text = "Estado"
        Me.lb_Estado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 312)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 20)
        Me.Label12.TabIndex = 873
        Me.Label12.Text = "Data Entrega"
        '
        'Tb_DataEntrega
        '
        Me.Tb_DataEntrega.Location = New System.Drawing.Point(101, 312)
        Me.Tb_DataEntrega.MaxLength = 25
        Me.Tb_DataEntrega.Name = "Tb_DataEntrega"
        Me.Tb_DataEntrega.Size = New System.Drawing.Size(120, 20)
        Me.Tb_DataEntrega.TabIndex = 920
        '
        'dtp_DataEntrega
        '
        Me.dtp_DataEntrega.Checked = False
        Me.dtp_DataEntrega.CustomFormat = "dd-MM-yyyy"
        Me.dtp_DataEntrega.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_DataEntrega.Location = New System.Drawing.Point(101, 312)
        Me.dtp_DataEntrega.MinDate = New Date(1900, 1, 1, 12, 0, 0, 0)
        Me.dtp_DataEntrega.Name = "dtp_DataEntrega"
        Me.dtp_DataEntrega.ShowCheckBox = True
        Me.dtp_DataEntrega.Size = New System.Drawing.Size(100, 20)
        Me.dtp_DataEntrega.TabIndex = 871
        '
        'Tb_DataPrev
        '
        Me.Tb_DataPrev.Location = New System.Drawing.Point(101, 289)
        Me.Tb_DataPrev.MaxLength = 25
        Me.Tb_DataPrev.Name = "Tb_DataPrev"
        Me.Tb_DataPrev.Size = New System.Drawing.Size(120, 20)
        Me.Tb_DataPrev.TabIndex = 910
        '
        'dtp_DataPrev
        '
        Me.dtp_DataPrev.Checked = False
        Me.dtp_DataPrev.CustomFormat = "dd-MM-yyyy"
        Me.dtp_DataPrev.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_DataPrev.Location = New System.Drawing.Point(101, 289)
        Me.dtp_DataPrev.MinDate = New Date(1900, 1, 1, 12, 0, 0, 0)
        Me.dtp_DataPrev.Name = "dtp_DataPrev"
        Me.dtp_DataPrev.ShowCheckBox = True
        Me.dtp_DataPrev.Size = New System.Drawing.Size(100, 20)
        Me.dtp_DataPrev.TabIndex = 869
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 289)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 20)
        Me.Label11.TabIndex = 868
        Me.Label11.Text = "Data Prevista"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_Local
        '
        Me.Tb_Local.Location = New System.Drawing.Point(310, 312)
        Me.Tb_Local.MaxLength = 80
        Me.Tb_Local.Name = "Tb_Local"
        Me.Tb_Local.Size = New System.Drawing.Size(255, 20)
        Me.Tb_Local.TabIndex = 810
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(243, 312)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(74, 21)
        Me.Label10.TabIndex = 865
        Me.Label10.Text = "Localização"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cb_Garantia
        '
        Me.cb_Garantia.AutoSize = True
        Me.cb_Garantia.Location = New System.Drawing.Point(987, 21)
        Me.cb_Garantia.Name = "cb_Garantia"
        Me.cb_Garantia.Size = New System.Drawing.Size(15, 14)
        Me.cb_Garantia.TabIndex = 763
        Me.cb_Garantia.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(914, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 20)
        Me.Label9.TabIndex = 863
        Me.Label9.Text = "Garantia"
        '
        'tb_EstadoEquip
        '
        Me.tb_EstadoEquip.Location = New System.Drawing.Point(524, 195)
        Me.tb_EstadoEquip.MaxLength = 50
        Me.tb_EstadoEquip.Multiline = True
        Me.tb_EstadoEquip.Name = "tb_EstadoEquip"
        Me.tb_EstadoEquip.Size = New System.Drawing.Size(478, 40)
        Me.tb_EstadoEquip.TabIndex = 768
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(521, 174)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(115, 21)
        Me.Label8.TabIndex = 861
        Me.Label8.Text = "Estado Equipamento"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_Avaria
        '
        Me.Tb_Avaria.Location = New System.Drawing.Point(524, 129)
        Me.Tb_Avaria.MaxLength = 80
        Me.Tb_Avaria.Multiline = True
        Me.Tb_Avaria.Name = "Tb_Avaria"
        Me.Tb_Avaria.Size = New System.Drawing.Size(478, 40)
        Me.Tb_Avaria.TabIndex = 766
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(521, 109)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 21)
        Me.Label7.TabIndex = 859
        Me.Label7.Text = "Avaria"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_Mail
        '
        Me.Tb_Mail.Location = New System.Drawing.Point(74, 230)
        Me.Tb_Mail.MaxLength = 50
        Me.Tb_Mail.Name = "Tb_Mail"
        Me.Tb_Mail.Size = New System.Drawing.Size(308, 20)
        Me.Tb_Mail.TabIndex = 758
        '
        'Tb_TelCli
        '
        Me.Tb_TelCli.Location = New System.Drawing.Point(74, 180)
        Me.Tb_TelCli.MaxLength = 25
        Me.Tb_TelCli.Name = "Tb_TelCli"
        Me.Tb_TelCli.Size = New System.Drawing.Size(170, 20)
        Me.Tb_TelCli.TabIndex = 754
        '
        'Tb_NomeCli
        '
        Me.Tb_NomeCli.Location = New System.Drawing.Point(74, 80)
        Me.Tb_NomeCli.MaxLength = 80
        Me.Tb_NomeCli.Name = "Tb_NomeCli"
        Me.Tb_NomeCli.Size = New System.Drawing.Size(407, 20)
        Me.Tb_NomeCli.TabIndex = 746
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 230)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 21)
        Me.Label6.TabIndex = 855
        Me.Label6.Text = "e_Mail"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 21)
        Me.Label5.TabIndex = 854
        Me.Label5.Text = "Telefone"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 21)
        Me.Label4.TabIndex = 853
        Me.Label4.Text = "Nome"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 21)
        Me.Label3.TabIndex = 852
        Me.Label3.Text = "Cliente"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Bt_Cliente
        '
        Me.Bt_Cliente.CausesValidation = False
        Me.Bt_Cliente.Location = New System.Drawing.Point(196, 43)
        Me.Bt_Cliente.Name = "Bt_Cliente"
        Me.Bt_Cliente.Size = New System.Drawing.Size(21, 22)
        Me.Bt_Cliente.TabIndex = 851
        Me.Bt_Cliente.TabStop = False
        Me.Bt_Cliente.Text = "..."
        Me.Bt_Cliente.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Bt_Cliente.UseVisualStyleBackColor = True
        '
        'Tb_Cliente
        '
        Me.Tb_Cliente.Location = New System.Drawing.Point(74, 44)
        Me.Tb_Cliente.MaxLength = 25
        Me.Tb_Cliente.Name = "Tb_Cliente"
        Me.Tb_Cliente.Size = New System.Drawing.Size(120, 20)
        Me.Tb_Cliente.TabIndex = 744
        '
        'tb_DescrEquip
        '
        Me.tb_DescrEquip.Location = New System.Drawing.Point(524, 88)
        Me.tb_DescrEquip.MaxLength = 80
        Me.tb_DescrEquip.Name = "tb_DescrEquip"
        Me.tb_DescrEquip.Size = New System.Drawing.Size(478, 20)
        Me.tb_DescrEquip.TabIndex = 764
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(521, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(142, 20)
        Me.Label2.TabIndex = 848
        Me.Label2.Text = "Descrição do Equipamento"
        '
        'bt_Equip
        '
        Me.bt_Equip.CausesValidation = False
        Me.bt_Equip.Location = New System.Drawing.Point(776, 15)
        Me.bt_Equip.Name = "bt_Equip"
        Me.bt_Equip.Size = New System.Drawing.Size(21, 22)
        Me.bt_Equip.TabIndex = 847
        Me.bt_Equip.TabStop = False
        Me.bt_Equip.Text = "..."
        Me.bt_Equip.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.bt_Equip.UseVisualStyleBackColor = True
        '
        'tb_Equip
        '
        Me.tb_Equip.Location = New System.Drawing.Point(603, 16)
        Me.tb_Equip.MaxLength = 25
        Me.tb_Equip.Name = "tb_Equip"
        Me.tb_Equip.Size = New System.Drawing.Size(170, 20)
        Me.tb_Equip.TabIndex = 762
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(521, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 20)
        Me.Label1.TabIndex = 845
        Me.Label1.Text = "Equipamento"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_DataEnc
        '
        Me.lb_DataEnc.Location = New System.Drawing.Point(184, 9)
        Me.lb_DataEnc.Name = "lb_DataEnc"
        Me.lb_DataEnc.Size = New System.Drawing.Size(70, 20)
        Me.lb_DataEnc.TabIndex = 844
        Me.lb_DataEnc.Text = "Data Entrada"
        Me.lb_DataEnc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Dtp_DtEntrada
        '
        Me.Dtp_DtEntrada.Checked = False
        Me.Dtp_DtEntrada.CustomFormat = "dd-MM-yyyy"
        Me.Dtp_DtEntrada.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Dtp_DtEntrada.Location = New System.Drawing.Point(260, 12)
        Me.Dtp_DtEntrada.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Dtp_DtEntrada.Name = "Dtp_DtEntrada"
        Me.Dtp_DtEntrada.Size = New System.Drawing.Size(100, 20)
        Me.Dtp_DtEntrada.TabIndex = 742
        '
        'Painel
        '
        Me.Painel.ActiveTabColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.Painel.BeforeTouchSize = New System.Drawing.Size(1022, 297)
        Me.Painel.Controls.Add(Me.TabPageAdv1)
        Me.Painel.Controls.Add(Me.TabPageAdv2)
        Me.Painel.Controls.Add(Me.TabPageAdv3)
        Me.Painel.Controls.Add(Me.TabPageAdv4)
        Me.Painel.Controls.Add(Me.TabPageAdv5)
        Me.Painel.InactiveTabColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.Painel.ItemSize = New System.Drawing.Size(90, 22)
        Me.Painel.Location = New System.Drawing.Point(5, 477)
        Me.Painel.Name = "Painel"
        Me.Painel.Size = New System.Drawing.Size(1022, 297)
        Me.Painel.SizeMode = Syncfusion.Windows.Forms.Tools.TabSizeMode.Normal
        Me.Painel.TabIndex = 1
        '
        'TabPageAdv1
        '
        Me.TabPageAdv1.Controls.Add(Me.Grid_Opera)
        Me.TabPageAdv1.Image = Nothing
        Me.TabPageAdv1.ImageSize = New System.Drawing.Size(16, 16)
        Me.TabPageAdv1.Location = New System.Drawing.Point(1, 25)
        Me.TabPageAdv1.Name = "TabPageAdv1"
        Me.TabPageAdv1.ShowCloseButton = True
        Me.TabPageAdv1.Size = New System.Drawing.Size(1019, 270)
        Me.TabPageAdv1.TabIndex = 1
        Me.TabPageAdv1.Text = "Operações"
        Me.TabPageAdv1.ThemesEnabled = False
        '
        'Grid_Opera
        '
        Me.Grid_Opera.ActivateCurrentCellBehavior = Syncfusion.Windows.Forms.Grid.GridCellActivateAction.ClickOnCell
        Me.Grid_Opera.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Grid_Opera.BackColor = System.Drawing.SystemColors.Control
        Me.Grid_Opera.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid_Opera.Location = New System.Drawing.Point(0, 0)
        Me.Grid_Opera.Name = "Grid_Opera"
        Me.Grid_Opera.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.Grid_Opera.Size = New System.Drawing.Size(1019, 270)
        Me.Grid_Opera.TabIndex = 258
        Me.Grid_Opera.Text = "GridGroupingControl1"
        Me.Grid_Opera.TopLevelGroupOptions.ShowAddNewRecordAfterDetails = True
        Me.Grid_Opera.TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
        Me.Grid_Opera.UseRightToLeftCompatibleTextBox = True
        Me.Grid_Opera.VersionInfo = "16.4460.0.42"
        '
        'TabPageAdv2
        '
        Me.TabPageAdv2.Controls.Add(Me.Grid_Materiais)
        Me.TabPageAdv2.Image = Nothing
        Me.TabPageAdv2.ImageSize = New System.Drawing.Size(16, 16)
        Me.TabPageAdv2.Location = New System.Drawing.Point(1, 25)
        Me.TabPageAdv2.Name = "TabPageAdv2"
        Me.TabPageAdv2.ShowCloseButton = True
        Me.TabPageAdv2.Size = New System.Drawing.Size(1019, 270)
        Me.TabPageAdv2.TabIndex = 2
        Me.TabPageAdv2.Text = "Materiais"
        Me.TabPageAdv2.ThemesEnabled = False
        '
        'Grid_Materiais
        '
        Me.Grid_Materiais.ActivateCurrentCellBehavior = Syncfusion.Windows.Forms.Grid.GridCellActivateAction.ClickOnCell
        Me.Grid_Materiais.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Grid_Materiais.BackColor = System.Drawing.SystemColors.Control
        Me.Grid_Materiais.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid_Materiais.Location = New System.Drawing.Point(0, 0)
        Me.Grid_Materiais.Name = "Grid_Materiais"
        Me.Grid_Materiais.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.Grid_Materiais.Size = New System.Drawing.Size(1019, 270)
        Me.Grid_Materiais.TabIndex = 257
        Me.Grid_Materiais.Text = "GridGroupingControl1"
        Me.Grid_Materiais.TopLevelGroupOptions.ShowAddNewRecordAfterDetails = True
        Me.Grid_Materiais.TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
        Me.Grid_Materiais.UseRightToLeftCompatibleTextBox = True
        Me.Grid_Materiais.VersionInfo = "16.4460.0.42"
        '
        'TabPageAdv3
        '
        Me.TabPageAdv3.Controls.Add(Me.Tb_Trabalhos)
        Me.TabPageAdv3.Image = Nothing
        Me.TabPageAdv3.ImageSize = New System.Drawing.Size(16, 16)
        Me.TabPageAdv3.Location = New System.Drawing.Point(1, 25)
        Me.TabPageAdv3.Name = "TabPageAdv3"
        Me.TabPageAdv3.ShowCloseButton = True
        Me.TabPageAdv3.Size = New System.Drawing.Size(1019, 270)
        Me.TabPageAdv3.TabIndex = 3
        Me.TabPageAdv3.Text = "Trabalhos"
        Me.TabPageAdv3.ThemesEnabled = False
        '
        'Tb_Trabalhos
        '
        Me.Tb_Trabalhos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tb_Trabalhos.Location = New System.Drawing.Point(0, 0)
        Me.Tb_Trabalhos.MaxLength = 0
        Me.Tb_Trabalhos.Multiline = True
        Me.Tb_Trabalhos.Name = "Tb_Trabalhos"
        Me.Tb_Trabalhos.Size = New System.Drawing.Size(1019, 270)
        Me.Tb_Trabalhos.TabIndex = 863
        '
        'TabPageAdv4
        '
        Me.TabPageAdv4.Controls.Add(Me.Grid_Externo)
        Me.TabPageAdv4.Image = Nothing
        Me.TabPageAdv4.ImageSize = New System.Drawing.Size(16, 16)
        Me.TabPageAdv4.Location = New System.Drawing.Point(1, 25)
        Me.TabPageAdv4.Name = "TabPageAdv4"
        Me.TabPageAdv4.ShowCloseButton = True
        Me.TabPageAdv4.Size = New System.Drawing.Size(1019, 270)
        Me.TabPageAdv4.TabIndex = 4
        Me.TabPageAdv4.Text = "Serviço Externo"
        Me.TabPageAdv4.ThemesEnabled = False
        '
        'Grid_Externo
        '
        Me.Grid_Externo.ActivateCurrentCellBehavior = Syncfusion.Windows.Forms.Grid.GridCellActivateAction.ClickOnCell
        Me.Grid_Externo.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Grid_Externo.BackColor = System.Drawing.SystemColors.Control
        Me.Grid_Externo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid_Externo.Location = New System.Drawing.Point(0, 0)
        Me.Grid_Externo.Name = "Grid_Externo"
        Me.Grid_Externo.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.Grid_Externo.Size = New System.Drawing.Size(1019, 270)
        Me.Grid_Externo.TabIndex = 259
        Me.Grid_Externo.Text = "GridGroupingControl1"
        Me.Grid_Externo.TopLevelGroupOptions.ShowAddNewRecordAfterDetails = True
        Me.Grid_Externo.TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
        Me.Grid_Externo.UseRightToLeftCompatibleTextBox = True
        Me.Grid_Externo.VersionInfo = "16.4460.0.42"
        '
        'TabPageAdv5
        '
        Me.TabPageAdv5.Controls.Add(Me.GroupBox4)
        Me.TabPageAdv5.Controls.Add(Me.GroupBox3)
        Me.TabPageAdv5.Controls.Add(Me.GroupBox2)
        Me.TabPageAdv5.Image = Nothing
        Me.TabPageAdv5.ImageSize = New System.Drawing.Size(16, 16)
        Me.TabPageAdv5.Location = New System.Drawing.Point(1, 25)
        Me.TabPageAdv5.Name = "TabPageAdv5"
        Me.TabPageAdv5.ShowCloseButton = True
        Me.TabPageAdv5.Size = New System.Drawing.Size(1019, 270)
        Me.TabPageAdv5.TabIndex = 5
        Me.TabPageAdv5.Text = "Valores"
        Me.TabPageAdv5.ThemesEnabled = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Tb_MrgVenda)
        Me.GroupBox4.Controls.Add(Me.Tb_MrgCusto)
        Me.GroupBox4.Controls.Add(Me.Tb_MrgValor)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(620, 24)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(286, 175)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Margem"
        '
        'Tb_MrgVenda
        '
        Me.Tb_MrgVenda.Enabled = False
        Me.Tb_MrgVenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_MrgVenda.Location = New System.Drawing.Point(106, 95)
        Me.Tb_MrgVenda.MaxLength = 25
        Me.Tb_MrgVenda.Name = "Tb_MrgVenda"
        Me.Tb_MrgVenda.Size = New System.Drawing.Size(120, 20)
        Me.Tb_MrgVenda.TabIndex = 869
        Me.Tb_MrgVenda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tb_MrgCusto
        '
        Me.Tb_MrgCusto.Enabled = False
        Me.Tb_MrgCusto.Location = New System.Drawing.Point(106, 63)
        Me.Tb_MrgCusto.MaxLength = 25
        Me.Tb_MrgCusto.Name = "Tb_MrgCusto"
        Me.Tb_MrgCusto.Size = New System.Drawing.Size(120, 20)
        Me.Tb_MrgCusto.TabIndex = 868
        Me.Tb_MrgCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tb_MrgValor
        '
        Me.Tb_MrgValor.Enabled = False
        Me.Tb_MrgValor.Location = New System.Drawing.Point(106, 31)
        Me.Tb_MrgValor.MaxLength = 25
        Me.Tb_MrgValor.Name = "Tb_MrgValor"
        Me.Tb_MrgValor.Size = New System.Drawing.Size(120, 20)
        Me.Tb_MrgValor.TabIndex = 867
        Me.Tb_MrgValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(24, 95)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(108, 20)
        Me.Label23.TabIndex = 866
        Me.Label23.Text = "% s/Venda"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(24, 63)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(115, 20)
        Me.Label24.TabIndex = 865
        Me.Label24.Text = "%  s/Custo"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(24, 34)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(78, 20)
        Me.Label25.TabIndex = 864
        Me.Label25.Text = "Valor"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Tb_TotalInt)
        Me.GroupBox3.Controls.Add(Me.Tb_IvaInt)
        Me.GroupBox3.Controls.Add(Me.Tb_ValorInt)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Location = New System.Drawing.Point(316, 24)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(286, 175)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Valor Intervenção"
        '
        'Tb_TotalInt
        '
        Me.Tb_TotalInt.Enabled = False
        Me.Tb_TotalInt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_TotalInt.Location = New System.Drawing.Point(108, 122)
        Me.Tb_TotalInt.MaxLength = 25
        Me.Tb_TotalInt.Name = "Tb_TotalInt"
        Me.Tb_TotalInt.Size = New System.Drawing.Size(120, 20)
        Me.Tb_TotalInt.TabIndex = 869
        Me.Tb_TotalInt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tb_IvaInt
        '
        Me.Tb_IvaInt.Enabled = False
        Me.Tb_IvaInt.Location = New System.Drawing.Point(108, 63)
        Me.Tb_IvaInt.MaxLength = 25
        Me.Tb_IvaInt.Name = "Tb_IvaInt"
        Me.Tb_IvaInt.Size = New System.Drawing.Size(120, 20)
        Me.Tb_IvaInt.TabIndex = 868
        Me.Tb_IvaInt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tb_ValorInt
        '
        Me.Tb_ValorInt.Enabled = False
        Me.Tb_ValorInt.Location = New System.Drawing.Point(108, 31)
        Me.Tb_ValorInt.MaxLength = 25
        Me.Tb_ValorInt.Name = "Tb_ValorInt"
        Me.Tb_ValorInt.Size = New System.Drawing.Size(120, 20)
        Me.Tb_ValorInt.TabIndex = 867
        Me.Tb_ValorInt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(24, 122)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(78, 20)
        Me.Label20.TabIndex = 866
        Me.Label20.Text = "Total"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(24, 63)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(78, 20)
        Me.Label21.TabIndex = 865
        Me.Label21.Text = "IVA"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(24, 34)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(78, 20)
        Me.Label22.TabIndex = 864
        Me.Label22.Text = "Valor"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.Tb_SerExterno)
        Me.GroupBox2.Controls.Add(Me.Tb_TotalCusto)
        Me.GroupBox2.Controls.Add(Me.Tb_Mat)
        Me.GroupBox2.Controls.Add(Me.Tb_Mao)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(286, 175)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Valores Custo"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(24, 83)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(78, 20)
        Me.Label30.TabIndex = 871
        Me.Label30.Text = "Ser. Externo"
        '
        'Tb_SerExterno
        '
        Me.Tb_SerExterno.Enabled = False
        Me.Tb_SerExterno.Location = New System.Drawing.Point(108, 83)
        Me.Tb_SerExterno.MaxLength = 25
        Me.Tb_SerExterno.Name = "Tb_SerExterno"
        Me.Tb_SerExterno.Size = New System.Drawing.Size(120, 20)
        Me.Tb_SerExterno.TabIndex = 870
        Me.Tb_SerExterno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tb_TotalCusto
        '
        Me.Tb_TotalCusto.Enabled = False
        Me.Tb_TotalCusto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_TotalCusto.Location = New System.Drawing.Point(108, 122)
        Me.Tb_TotalCusto.MaxLength = 25
        Me.Tb_TotalCusto.Name = "Tb_TotalCusto"
        Me.Tb_TotalCusto.Size = New System.Drawing.Size(120, 20)
        Me.Tb_TotalCusto.TabIndex = 869
        Me.Tb_TotalCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tb_Mat
        '
        Me.Tb_Mat.Enabled = False
        Me.Tb_Mat.Location = New System.Drawing.Point(108, 57)
        Me.Tb_Mat.MaxLength = 25
        Me.Tb_Mat.Name = "Tb_Mat"
        Me.Tb_Mat.Size = New System.Drawing.Size(120, 20)
        Me.Tb_Mat.TabIndex = 868
        Me.Tb_Mat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tb_Mao
        '
        Me.Tb_Mao.Enabled = False
        Me.Tb_Mao.Location = New System.Drawing.Point(108, 31)
        Me.Tb_Mao.MaxLength = 25
        Me.Tb_Mao.Name = "Tb_Mao"
        Me.Tb_Mao.Size = New System.Drawing.Size(120, 20)
        Me.Tb_Mao.TabIndex = 867
        Me.Tb_Mao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(24, 122)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(78, 20)
        Me.Label19.TabIndex = 866
        Me.Label19.Text = "Total"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(24, 57)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 20)
        Me.Label18.TabIndex = 865
        Me.Label18.Text = "Materiais"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(24, 31)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(78, 20)
        Me.Label17.TabIndex = 864
        Me.Label17.Text = "Mão Obra"
        '
        'bt_sair
        '
        Me.bt_sair.CausesValidation = False
        Me.bt_sair.Location = New System.Drawing.Point(952, 783)
        Me.bt_sair.Name = "bt_sair"
        Me.bt_sair.Size = New System.Drawing.Size(75, 23)
        Me.bt_sair.TabIndex = 181
        Me.bt_sair.Text = "&Sair"
        Me.bt_sair.UseVisualStyleBackColor = True
        '
        'Bt_Conf
        '
        Me.Bt_Conf.Location = New System.Drawing.Point(6, 783)
        Me.Bt_Conf.Name = "Bt_Conf"
        Me.Bt_Conf.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Conf.TabIndex = 180
        Me.Bt_Conf.Text = "&Confirmar"
        Me.Bt_Conf.UseVisualStyleBackColor = True
        '
        'bt_Anular
        '
        Me.bt_Anular.Location = New System.Drawing.Point(87, 783)
        Me.bt_Anular.Name = "bt_Anular"
        Me.bt_Anular.Size = New System.Drawing.Size(75, 23)
        Me.bt_Anular.TabIndex = 182
        Me.bt_Anular.Text = "&Anular"
        Me.bt_Anular.UseVisualStyleBackColor = True
        '
        'Bt_Encerrar
        '
        Me.Bt_Encerrar.CausesValidation = False
        Me.Bt_Encerrar.Location = New System.Drawing.Point(626, 783)
        Me.Bt_Encerrar.Name = "Bt_Encerrar"
        Me.Bt_Encerrar.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Encerrar.TabIndex = 183
        Me.Bt_Encerrar.Text = "&Encerrar"
        Me.Bt_Encerrar.UseVisualStyleBackColor = True
        Me.Bt_Encerrar.Visible = False
        '
        'Bt_Relat
        '
        Me.Bt_Relat.CausesValidation = False
        Me.Bt_Relat.Location = New System.Drawing.Point(168, 783)
        Me.Bt_Relat.Name = "Bt_Relat"
        Me.Bt_Relat.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Relat.TabIndex = 924
        Me.Bt_Relat.Text = "&Relatório"
        Me.Bt_Relat.UseVisualStyleBackColor = True
        '
        'FrmAssistencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1035, 814)
        Me.Controls.Add(Me.Bt_Relat)
        Me.Controls.Add(Me.Bt_Encerrar)
        Me.Controls.Add(Me.bt_Anular)
        Me.Controls.Add(Me.bt_sair)
        Me.Controls.Add(Me.Bt_Conf)
        Me.Controls.Add(Me.Painel)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAssistencia"
        Me.Text = "Assistência"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Painel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Painel.ResumeLayout(False)
        Me.TabPageAdv1.ResumeLayout(False)
        CType(Me.Grid_Opera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageAdv2.ResumeLayout(False)
        CType(Me.Grid_Materiais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageAdv3.ResumeLayout(False)
        Me.TabPageAdv3.PerformLayout()
        Me.TabPageAdv4.ResumeLayout(False)
        CType(Me.Grid_Externo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageAdv5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
