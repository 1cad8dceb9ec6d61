<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmParametros
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Cb_ImprA4 = New System.Windows.Forms.ComboBox
        Me.cb_Impr = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Cb_Barras = New System.Windows.Forms.CheckBox
        Me.cb_Preco = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Tb_CL = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Tb_CF = New System.Windows.Forms.TextBox
        Me.Cb_Detalhe = New System.Windows.Forms.CheckBox
        Me.Tb_Hora = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Tb_Setor = New System.Windows.Forms.TextBox
        Me.Tb_ArmMP = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Tb_Desc = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Tb_SeFt = New System.Windows.Forms.TextBox
        Me.Tb_TpFt = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Tb_SeCI = New System.Windows.Forms.TextBox
        Me.Tb_TpCI = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.bt_cancelar = New System.Windows.Forms.Button
        Me.bt_Anular = New System.Windows.Forms.Button
        Me.bt_sair = New System.Windows.Forms.Button
        Me.Bt_Conf = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Tb_Percurso = New System.Windows.Forms.TextBox
        Me.Tb_Modelo = New System.Windows.Forms.TextBox
        Me.Bt_EMail = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.Tb_Assunto = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Tb_BCC = New System.Windows.Forms.TextBox
        Me.Tb_CC = New System.Windows.Forms.TextBox
        Me.Tb_Para = New System.Windows.Forms.TextBox
        Me.Tb_Remete = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Tb_SeOrc = New System.Windows.Forms.TextBox
        Me.Tb_TpOrc = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Tb_CLTel = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Tb_CLTel)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Cb_ImprA4)
        Me.GroupBox1.Controls.Add(Me.cb_Impr)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Cb_Barras)
        Me.GroupBox1.Controls.Add(Me.cb_Preco)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Tb_CL)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Tb_CF)
        Me.GroupBox1.Controls.Add(Me.Cb_Detalhe)
        Me.GroupBox1.Controls.Add(Me.Tb_Hora)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Tb_Setor)
        Me.GroupBox1.Controls.Add(Me.Tb_ArmMP)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 340)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Diversos"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(6, 306)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(78, 20)
        Me.Label22.TabIndex = 929
        Me.Label22.Text = "Imp. Relatório"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cb_ImprA4
        '
        Me.Cb_ImprA4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cb_ImprA4.FormattingEnabled = True
        Me.Cb_ImprA4.Location = New System.Drawing.Point(86, 306)
        Me.Cb_ImprA4.Name = "Cb_ImprA4"
        Me.Cb_ImprA4.Size = New System.Drawing.Size(153, 21)
        Me.Cb_ImprA4.TabIndex = 928
        '
        'cb_Impr
        '
        Me.cb_Impr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_Impr.FormattingEnabled = True
        Me.cb_Impr.Location = New System.Drawing.Point(86, 271)
        Me.cb_Impr.Name = "cb_Impr"
        Me.cb_Impr.Size = New System.Drawing.Size(153, 21)
        Me.cb_Impr.TabIndex = 925
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(6, 272)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(78, 20)
        Me.Label21.TabIndex = 924
        Me.Label21.Text = "Imp.Etiquetas"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cb_Barras
        '
        Me.Cb_Barras.AutoSize = True
        Me.Cb_Barras.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Cb_Barras.Location = New System.Drawing.Point(6, 245)
        Me.Cb_Barras.Name = "Cb_Barras"
        Me.Cb_Barras.Size = New System.Drawing.Size(122, 17)
        Me.Cb_Barras.TabIndex = 923
        Me.Cb_Barras.Text = "Barras (Movimentos)"
        Me.Cb_Barras.UseVisualStyleBackColor = True
        '
        'cb_Preco
        '
        Me.cb_Preco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_Preco.FormattingEnabled = True
        Me.cb_Preco.Location = New System.Drawing.Point(81, 176)
        Me.cb_Preco.Name = "cb_Preco"
        Me.cb_Preco.Size = New System.Drawing.Size(85, 21)
        Me.cb_Preco.TabIndex = 922
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 176)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 20)
        Me.Label8.TabIndex = 816
        Me.Label8.Text = "PVP Usar"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_CL
        '
        Me.Tb_CL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_CL.Location = New System.Drawing.Point(81, 146)
        Me.Tb_CL.MaxLength = 15
        Me.Tb_CL.Name = "Tb_CL"
        Me.Tb_CL.Size = New System.Drawing.Size(44, 20)
        Me.Tb_CL.TabIndex = 815
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 20)
        Me.Label4.TabIndex = 814
        Me.Label4.Text = "CL eMail"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 20)
        Me.Label3.TabIndex = 813
        Me.Label3.Text = "Cliente CF"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_CF
        '
        Me.Tb_CF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_CF.Location = New System.Drawing.Point(81, 116)
        Me.Tb_CF.MaxLength = 15
        Me.Tb_CF.Name = "Tb_CF"
        Me.Tb_CF.Size = New System.Drawing.Size(94, 20)
        Me.Tb_CF.TabIndex = 812
        '
        'Cb_Detalhe
        '
        Me.Cb_Detalhe.AutoSize = True
        Me.Cb_Detalhe.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Cb_Detalhe.Location = New System.Drawing.Point(6, 213)
        Me.Cb_Detalhe.Name = "Cb_Detalhe"
        Me.Cb_Detalhe.Size = New System.Drawing.Size(123, 17)
        Me.Cb_Detalhe.TabIndex = 811
        Me.Cb_Detalhe.Text = "Fatura Detalhada     "
        Me.Cb_Detalhe.UseVisualStyleBackColor = True
        '
        'Tb_Hora
        '
        Me.Tb_Hora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_Hora.Location = New System.Drawing.Point(81, 86)
        Me.Tb_Hora.MaxLength = 8
        Me.Tb_Hora.Name = "Tb_Hora"
        Me.Tb_Hora.Size = New System.Drawing.Size(68, 20)
        Me.Tb_Hora.TabIndex = 810
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 86)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 20)
        Me.Label12.TabIndex = 809
        Me.Label12.Text = "Custo Hora"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_Setor
        '
        Me.Tb_Setor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_Setor.Location = New System.Drawing.Point(81, 26)
        Me.Tb_Setor.MaxLength = 3
        Me.Tb_Setor.Name = "Tb_Setor"
        Me.Tb_Setor.Size = New System.Drawing.Size(46, 20)
        Me.Tb_Setor.TabIndex = 100
        '
        'Tb_ArmMP
        '
        Me.Tb_ArmMP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_ArmMP.Location = New System.Drawing.Point(81, 56)
        Me.Tb_ArmMP.MaxLength = 6
        Me.Tb_ArmMP.Name = "Tb_ArmMP"
        Me.Tb_ArmMP.Size = New System.Drawing.Size(46, 20)
        Me.Tb_ArmMP.TabIndex = 110
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 20)
        Me.Label2.TabIndex = 808
        Me.Label2.Text = "Armazém"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 20)
        Me.Label1.TabIndex = 807
        Me.Label1.Text = "Setor"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Tb_Desc)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Tb_SeFt)
        Me.GroupBox3.Controls.Add(Me.Tb_TpFt)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(258, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(193, 121)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Fatura"
        '
        'Tb_Desc
        '
        Me.Tb_Desc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_Desc.Location = New System.Drawing.Point(79, 83)
        Me.Tb_Desc.MaxLength = 15
        Me.Tb_Desc.Name = "Tb_Desc"
        Me.Tb_Desc.Size = New System.Drawing.Size(101, 20)
        Me.Tb_Desc.TabIndex = 175
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 20)
        Me.Label5.TabIndex = 812
        Me.Label5.Text = "Desc.Fat."
        '
        'Tb_SeFt
        '
        Me.Tb_SeFt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_SeFt.Location = New System.Drawing.Point(79, 53)
        Me.Tb_SeFt.MaxLength = 10
        Me.Tb_SeFt.Name = "Tb_SeFt"
        Me.Tb_SeFt.Size = New System.Drawing.Size(80, 20)
        Me.Tb_SeFt.TabIndex = 170
        '
        'Tb_TpFt
        '
        Me.Tb_TpFt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_TpFt.Location = New System.Drawing.Point(79, 23)
        Me.Tb_TpFt.MaxLength = 3
        Me.Tb_TpFt.Name = "Tb_TpFt"
        Me.Tb_TpFt.Size = New System.Drawing.Size(46, 20)
        Me.Tb_TpFt.TabIndex = 160
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 20)
        Me.Label6.TabIndex = 811
        Me.Label6.Text = "Série"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 20)
        Me.Label7.TabIndex = 810
        Me.Label7.Text = "Tipo Doc."
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Tb_SeCI)
        Me.GroupBox5.Controls.Add(Me.Tb_TpCI)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Location = New System.Drawing.Point(258, 135)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(193, 85)
        Me.GroupBox5.TabIndex = 816
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Consumo Interno"
        '
        'Tb_SeCI
        '
        Me.Tb_SeCI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_SeCI.Location = New System.Drawing.Point(79, 53)
        Me.Tb_SeCI.MaxLength = 10
        Me.Tb_SeCI.Name = "Tb_SeCI"
        Me.Tb_SeCI.Size = New System.Drawing.Size(80, 20)
        Me.Tb_SeCI.TabIndex = 185
        '
        'Tb_TpCI
        '
        Me.Tb_TpCI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_TpCI.Location = New System.Drawing.Point(79, 23)
        Me.Tb_TpCI.MaxLength = 3
        Me.Tb_TpCI.Name = "Tb_TpCI"
        Me.Tb_TpCI.Size = New System.Drawing.Size(46, 20)
        Me.Tb_TpCI.TabIndex = 180
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(6, 56)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(69, 20)
        Me.Label15.TabIndex = 811
        Me.Label15.Text = "Série"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(6, 26)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 20)
        Me.Label16.TabIndex = 810
        Me.Label16.Text = "Tipo Doc."
        '
        'bt_cancelar
        '
        Me.bt_cancelar.Location = New System.Drawing.Point(94, 363)
        Me.bt_cancelar.Name = "bt_cancelar"
        Me.bt_cancelar.Size = New System.Drawing.Size(75, 23)
        Me.bt_cancelar.TabIndex = 818
        Me.bt_cancelar.Text = "Ca&ncelar"
        Me.bt_cancelar.UseVisualStyleBackColor = True
        '
        'bt_Anular
        '
        Me.bt_Anular.Location = New System.Drawing.Point(177, 363)
        Me.bt_Anular.Name = "bt_Anular"
        Me.bt_Anular.Size = New System.Drawing.Size(75, 23)
        Me.bt_Anular.TabIndex = 819
        Me.bt_Anular.Text = "&Anular"
        Me.bt_Anular.UseVisualStyleBackColor = True
        '
        'bt_sair
        '
        Me.bt_sair.CausesValidation = False
        Me.bt_sair.Location = New System.Drawing.Point(900, 363)
        Me.bt_sair.Name = "bt_sair"
        Me.bt_sair.Size = New System.Drawing.Size(75, 23)
        Me.bt_sair.TabIndex = 820
        Me.bt_sair.Text = "&Sair"
        Me.bt_sair.UseVisualStyleBackColor = True
        '
        'Bt_Conf
        '
        Me.Bt_Conf.Location = New System.Drawing.Point(12, 363)
        Me.Bt_Conf.Name = "Bt_Conf"
        Me.Bt_Conf.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Conf.TabIndex = 817
        Me.Bt_Conf.Text = "&Confirmar"
        Me.Bt_Conf.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Tb_Percurso)
        Me.GroupBox2.Controls.Add(Me.Tb_Modelo)
        Me.GroupBox2.Controls.Add(Me.Bt_EMail)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Tb_Assunto)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Tb_BCC)
        Me.GroupBox2.Controls.Add(Me.Tb_CC)
        Me.GroupBox2.Controls.Add(Me.Tb_Para)
        Me.GroupBox2.Controls.Add(Me.Tb_Remete)
        Me.GroupBox2.Location = New System.Drawing.Point(457, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(518, 299)
        Me.GroupBox2.TabIndex = 821
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Cliente"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(6, 199)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 20)
        Me.Label13.TabIndex = 723
        Me.Label13.Text = "Percurso Modelos"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label13.Visible = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(6, 169)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(78, 20)
        Me.Label14.TabIndex = 722
        Me.Label14.Text = "Modelo"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label14.Visible = False
        '
        'Tb_Percurso
        '
        Me.Tb_Percurso.Location = New System.Drawing.Point(109, 199)
        Me.Tb_Percurso.MaxLength = 0
        Me.Tb_Percurso.Name = "Tb_Percurso"
        Me.Tb_Percurso.Size = New System.Drawing.Size(382, 20)
        Me.Tb_Percurso.TabIndex = 721
        Me.Tb_Percurso.Visible = False
        '
        'Tb_Modelo
        '
        Me.Tb_Modelo.Location = New System.Drawing.Point(109, 169)
        Me.Tb_Modelo.MaxLength = 0
        Me.Tb_Modelo.Name = "Tb_Modelo"
        Me.Tb_Modelo.Size = New System.Drawing.Size(382, 20)
        Me.Tb_Modelo.TabIndex = 720
        Me.Tb_Modelo.Visible = False
        '
        'Bt_EMail
        '
        Me.Bt_EMail.Location = New System.Drawing.Point(9, 264)
        Me.Bt_EMail.Name = "Bt_EMail"
        Me.Bt_EMail.Size = New System.Drawing.Size(75, 23)
        Me.Bt_EMail.TabIndex = 719
        Me.Bt_EMail.Text = "&e-mail"
        Me.Bt_EMail.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 79)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 20)
        Me.Label9.TabIndex = 718
        Me.Label9.Text = "Assunto"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_Assunto
        '
        Me.Tb_Assunto.Location = New System.Drawing.Point(109, 79)
        Me.Tb_Assunto.MaxLength = 0
        Me.Tb_Assunto.Name = "Tb_Assunto"
        Me.Tb_Assunto.Size = New System.Drawing.Size(382, 20)
        Me.Tb_Assunto.TabIndex = 717
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(6, 139)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 20)
        Me.Label10.TabIndex = 716
        Me.Label10.Text = "BCC"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 109)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 20)
        Me.Label11.TabIndex = 715
        Me.Label11.Text = "CC"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(6, 49)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(78, 20)
        Me.Label17.TabIndex = 712
        Me.Label17.Text = "Para"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(6, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 20)
        Me.Label18.TabIndex = 711
        Me.Label18.Text = "Remetente"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_BCC
        '
        Me.Tb_BCC.Location = New System.Drawing.Point(109, 139)
        Me.Tb_BCC.MaxLength = 0
        Me.Tb_BCC.Name = "Tb_BCC"
        Me.Tb_BCC.Size = New System.Drawing.Size(382, 20)
        Me.Tb_BCC.TabIndex = 710
        '
        'Tb_CC
        '
        Me.Tb_CC.Location = New System.Drawing.Point(109, 109)
        Me.Tb_CC.MaxLength = 0
        Me.Tb_CC.Name = "Tb_CC"
        Me.Tb_CC.Size = New System.Drawing.Size(382, 20)
        Me.Tb_CC.TabIndex = 709
        '
        'Tb_Para
        '
        Me.Tb_Para.Location = New System.Drawing.Point(109, 49)
        Me.Tb_Para.MaxLength = 0
        Me.Tb_Para.Name = "Tb_Para"
        Me.Tb_Para.Size = New System.Drawing.Size(382, 20)
        Me.Tb_Para.TabIndex = 706
        '
        'Tb_Remete
        '
        Me.Tb_Remete.Location = New System.Drawing.Point(109, 19)
        Me.Tb_Remete.MaxLength = 0
        Me.Tb_Remete.Name = "Tb_Remete"
        Me.Tb_Remete.Size = New System.Drawing.Size(382, 20)
        Me.Tb_Remete.TabIndex = 705
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Tb_SeOrc)
        Me.GroupBox4.Controls.Add(Me.Tb_TpOrc)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Location = New System.Drawing.Point(258, 226)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(193, 85)
        Me.GroupBox4.TabIndex = 822
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Orçamento"
        '
        'Tb_SeOrc
        '
        Me.Tb_SeOrc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_SeOrc.Location = New System.Drawing.Point(79, 53)
        Me.Tb_SeOrc.MaxLength = 10
        Me.Tb_SeOrc.Name = "Tb_SeOrc"
        Me.Tb_SeOrc.Size = New System.Drawing.Size(80, 20)
        Me.Tb_SeOrc.TabIndex = 195
        '
        'Tb_TpOrc
        '
        Me.Tb_TpOrc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_TpOrc.Location = New System.Drawing.Point(79, 23)
        Me.Tb_TpOrc.MaxLength = 3
        Me.Tb_TpOrc.Name = "Tb_TpOrc"
        Me.Tb_TpOrc.Size = New System.Drawing.Size(46, 20)
        Me.Tb_TpOrc.TabIndex = 190
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(6, 56)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(69, 20)
        Me.Label19.TabIndex = 811
        Me.Label19.Text = "Série"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(6, 26)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(69, 20)
        Me.Label20.TabIndex = 810
        Me.Label20.Text = "Tipo Doc."
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(147, 148)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(47, 20)
        Me.Label23.TabIndex = 930
        Me.Label23.Text = "CL Tel."
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_CLTel
        '
        Me.Tb_CLTel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_CLTel.Location = New System.Drawing.Point(195, 146)
        Me.Tb_CLTel.MaxLength = 15
        Me.Tb_CLTel.Name = "Tb_CLTel"
        Me.Tb_CLTel.Size = New System.Drawing.Size(44, 20)
        Me.Tb_CLTel.TabIndex = 931
        '
        'FrmParametros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(982, 395)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.bt_cancelar)
        Me.Controls.Add(Me.bt_Anular)
        Me.Controls.Add(Me.bt_sair)
        Me.Controls.Add(Me.Bt_Conf)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmParametros"
        Me.Text = "Parâmetros"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Tb_Hora As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Tb_Setor As System.Windows.Forms.TextBox
    Friend WithEvents Tb_ArmMP As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Cb_Detalhe As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Tb_Desc As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Tb_SeFt As System.Windows.Forms.TextBox
    Friend WithEvents Tb_TpFt As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Tb_SeCI As System.Windows.Forms.TextBox
    Friend WithEvents Tb_TpCI As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents bt_cancelar As System.Windows.Forms.Button
    Friend WithEvents bt_Anular As System.Windows.Forms.Button
    Friend WithEvents bt_sair As System.Windows.Forms.Button
    Friend WithEvents Bt_Conf As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Tb_CF As System.Windows.Forms.TextBox
    Friend WithEvents Tb_CL As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cb_Preco As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Tb_Assunto As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Tb_BCC As System.Windows.Forms.TextBox
    Friend WithEvents Tb_CC As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Para As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Remete As System.Windows.Forms.TextBox
    Friend WithEvents Bt_EMail As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Tb_Percurso As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Modelo As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Tb_SeOrc As System.Windows.Forms.TextBox
    Friend WithEvents Tb_TpOrc As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Cb_Barras As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cb_Impr As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Cb_ImprA4 As System.Windows.Forms.ComboBox
    Friend WithEvents Tb_CLTel As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
End Class
