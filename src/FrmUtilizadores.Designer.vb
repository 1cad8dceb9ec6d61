<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUtilizadores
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmUtilizadores))
        Me.tb_password = New System.Windows.Forms.TextBox
        Me.lb_password = New System.Windows.Forms.Label
        Me.Bt_Anular = New System.Windows.Forms.Button
        Me.Bt_sair = New System.Windows.Forms.Button
        Me.Bt_cancelar = New System.Windows.Forms.Button
        Me.Bt_Conf = New System.Windows.Forms.Button
        Me.cb_Nivel = New System.Windows.Forms.ComboBox
        Me.lb_nivel = New System.Windows.Forms.Label
        Me.tb_nome = New System.Windows.Forms.TextBox
        Me.lb_nome = New System.Windows.Forms.Label
        Me.Bt_lista = New System.Windows.Forms.Button
        Me.Tb_codigo = New System.Windows.Forms.TextBox
        Me.lb_Codigo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Tb_Mail = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Tb_CustoHora = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'tb_password
        '
        Me.tb_password.Location = New System.Drawing.Point(362, 75)
        Me.tb_password.MaxLength = 10
        Me.tb_password.Name = "tb_password"
        Me.tb_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tb_password.Size = New System.Drawing.Size(100, 20)
        Me.tb_password.TabIndex = 106
        '
        'lb_password
        '
        Me.lb_password.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_password.Location = New System.Drawing.Point(255, 75)
        Me.lb_password.Name = "lb_password"
        Me.lb_password.Size = New System.Drawing.Size(100, 20)
        Me.lb_password.TabIndex = 114
        Me.lb_password.Text = "Password"
        '
        'Bt_Anular
        '
        Me.Bt_Anular.Location = New System.Drawing.Point(175, 180)
        Me.Bt_Anular.Name = "Bt_Anular"
        Me.Bt_Anular.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Anular.TabIndex = 116
        Me.Bt_Anular.Text = "&Anular"
        Me.Bt_Anular.UseVisualStyleBackColor = True
        '
        'Bt_sair
        '
        Me.Bt_sair.Location = New System.Drawing.Point(427, 180)
        Me.Bt_sair.Name = "Bt_sair"
        Me.Bt_sair.Size = New System.Drawing.Size(75, 23)
        Me.Bt_sair.TabIndex = 118
        Me.Bt_sair.Text = "&Sair"
        Me.Bt_sair.UseVisualStyleBackColor = True
        '
        'Bt_cancelar
        '
        Me.Bt_cancelar.Location = New System.Drawing.Point(94, 180)
        Me.Bt_cancelar.Name = "Bt_cancelar"
        Me.Bt_cancelar.Size = New System.Drawing.Size(75, 23)
        Me.Bt_cancelar.TabIndex = 114
        Me.Bt_cancelar.Text = "Ca&ncelar"
        Me.Bt_cancelar.UseVisualStyleBackColor = True
        '
        'Bt_Conf
        '
        Me.Bt_Conf.Location = New System.Drawing.Point(10, 180)
        Me.Bt_Conf.Name = "Bt_Conf"
        Me.Bt_Conf.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Conf.TabIndex = 112
        Me.Bt_Conf.Text = "&Confirmar"
        Me.Bt_Conf.UseVisualStyleBackColor = True
        '
        'cb_Nivel
        '
        Me.cb_Nivel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cb_Nivel.FormattingEnabled = True
        Me.cb_Nivel.Location = New System.Drawing.Point(120, 75)
        Me.cb_Nivel.Name = "cb_Nivel"
        Me.cb_Nivel.Size = New System.Drawing.Size(121, 21)
        Me.cb_Nivel.TabIndex = 105
        '
        'lb_nivel
        '
        Me.lb_nivel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_nivel.Location = New System.Drawing.Point(10, 75)
        Me.lb_nivel.Name = "lb_nivel"
        Me.lb_nivel.Size = New System.Drawing.Size(100, 20)
        Me.lb_nivel.TabIndex = 110
        Me.lb_nivel.Text = "Nível"
        '
        'tb_nome
        '
        Me.tb_nome.Location = New System.Drawing.Point(120, 45)
        Me.tb_nome.MaxLength = 50
        Me.tb_nome.Name = "tb_nome"
        Me.tb_nome.Size = New System.Drawing.Size(382, 20)
        Me.tb_nome.TabIndex = 104
        '
        'lb_nome
        '
        Me.lb_nome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_nome.Location = New System.Drawing.Point(10, 45)
        Me.lb_nome.Name = "lb_nome"
        Me.lb_nome.Size = New System.Drawing.Size(100, 20)
        Me.lb_nome.TabIndex = 107
        Me.lb_nome.Text = "Nome"
        '
        'Bt_lista
        '
        Me.Bt_lista.CausesValidation = False
        Me.Bt_lista.Location = New System.Drawing.Point(220, 14)
        Me.Bt_lista.Name = "Bt_lista"
        Me.Bt_lista.Size = New System.Drawing.Size(22, 22)
        Me.Bt_lista.TabIndex = 113
        Me.Bt_lista.TabStop = False
        Me.Bt_lista.Text = "..."
        Me.Bt_lista.UseVisualStyleBackColor = True
        '
        'Tb_codigo
        '
        Me.Tb_codigo.Location = New System.Drawing.Point(120, 15)
        Me.Tb_codigo.MaxLength = 10
        Me.Tb_codigo.Name = "Tb_codigo"
        Me.Tb_codigo.Size = New System.Drawing.Size(100, 20)
        Me.Tb_codigo.TabIndex = 102
        '
        'lb_Codigo
        '
        Me.lb_Codigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lb_Codigo.Location = New System.Drawing.Point(10, 15)
        Me.lb_Codigo.Name = "lb_Codigo"
        Me.lb_Codigo.Size = New System.Drawing.Size(100, 20)
        Me.lb_Codigo.TabIndex = 103
        Me.lb_Codigo.Text = "Código"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 107)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.TabIndex = 115
        Me.Label1.Text = "e_Mail"
        '
        'Tb_Mail
        '
        Me.Tb_Mail.Location = New System.Drawing.Point(120, 107)
        Me.Tb_Mail.MaxLength = 50
        Me.Tb_Mail.Name = "Tb_Mail"
        Me.Tb_Mail.Size = New System.Drawing.Size(382, 20)
        Me.Tb_Mail.TabIndex = 107
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 117
        Me.Label2.Text = "Custo Hora"
        '
        'Tb_CustoHora
        '
        Me.Tb_CustoHora.Location = New System.Drawing.Point(120, 136)
        Me.Tb_CustoHora.MaxLength = 10
        Me.Tb_CustoHora.Name = "Tb_CustoHora"
        Me.Tb_CustoHora.Size = New System.Drawing.Size(100, 20)
        Me.Tb_CustoHora.TabIndex = 110
        Me.Tb_CustoHora.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrmUtilizadores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 215)
        Me.Controls.Add(Me.Tb_CustoHora)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Tb_Mail)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tb_password)
        Me.Controls.Add(Me.lb_password)
        Me.Controls.Add(Me.Bt_Anular)
        Me.Controls.Add(Me.Bt_sair)
        Me.Controls.Add(Me.Bt_cancelar)
        Me.Controls.Add(Me.Bt_Conf)
        Me.Controls.Add(Me.cb_Nivel)
        Me.Controls.Add(Me.lb_nivel)
        Me.Controls.Add(Me.tb_nome)
        Me.Controls.Add(Me.lb_nome)
        Me.Controls.Add(Me.Bt_lista)
        Me.Controls.Add(Me.Tb_codigo)
        Me.Controls.Add(Me.lb_Codigo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmUtilizadores"
        Me.Text = "FrmUtilizadores"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tb_password As System.Windows.Forms.TextBox
    Friend WithEvents lb_password As System.Windows.Forms.Label
    Friend WithEvents Bt_Anular As System.Windows.Forms.Button
    Friend WithEvents Bt_sair As System.Windows.Forms.Button
    Friend WithEvents Bt_cancelar As System.Windows.Forms.Button
    Friend WithEvents Bt_Conf As System.Windows.Forms.Button
    Friend WithEvents cb_Nivel As System.Windows.Forms.ComboBox
    Friend WithEvents lb_nivel As System.Windows.Forms.Label
    Friend WithEvents tb_nome As System.Windows.Forms.TextBox
    Friend WithEvents lb_nome As System.Windows.Forms.Label
    Friend WithEvents Bt_lista As System.Windows.Forms.Button
    Friend WithEvents Tb_codigo As System.Windows.Forms.TextBox
    Friend WithEvents lb_Codigo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Tb_Mail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Tb_CustoHora As System.Windows.Forms.TextBox
End Class
