<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAnalise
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Bt_Expand = New System.Windows.Forms.Button()
        Me.lb_PrData = New System.Windows.Forms.Label()
        Me.bt_Atual = New System.Windows.Forms.Button()
        Me.dtp_PrData = New System.Windows.Forms.DateTimePicker()
        Me.lb_UltData = New System.Windows.Forms.Label()
        Me.dtp_UltData = New System.Windows.Forms.DateTimePicker()
        Me.Grid = New Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl()
        Me.bt_Imp = New System.Windows.Forms.Button()
        Me.Bt_sair = New System.Windows.Forms.Button()
        Me.btCancGerar = New System.Windows.Forms.Button()
        Me.cb_Estado = New System.Windows.Forms.ComboBox()
        Me.lb_Estado = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lb_Estado)
        Me.GroupBox1.Controls.Add(Me.cb_Estado)
        Me.GroupBox1.Controls.Add(Me.Bt_Expand)
        Me.GroupBox1.Controls.Add(Me.lb_PrData)
        Me.GroupBox1.Controls.Add(Me.bt_Atual)
        Me.GroupBox1.Controls.Add(Me.dtp_PrData)
        Me.GroupBox1.Controls.Add(Me.lb_UltData)
        Me.GroupBox1.Controls.Add(Me.dtp_UltData)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1235, 101)
        Me.GroupBox1.TabIndex = 865
        Me.GroupBox1.TabStop = False
        '
        'Bt_Expand
        '
        Me.Bt_Expand.Location = New System.Drawing.Point(831, 66)
        Me.Bt_Expand.Name = "Bt_Expand"
        Me.Bt_Expand.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Expand.TabIndex = 957
        Me.Bt_Expand.Text = "&Colapsar"
        Me.Bt_Expand.UseVisualStyleBackColor = True
        Me.Bt_Expand.Visible = False
        '
        'lb_PrData
        '
        Me.lb_PrData.Location = New System.Drawing.Point(16, 16)
        Me.lb_PrData.Name = "lb_PrData"
        Me.lb_PrData.Size = New System.Drawing.Size(65, 20)
        Me.lb_PrData.TabIndex = 844
        Me.lb_PrData.Text = "Data Inicial"
        Me.lb_PrData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bt_Atual
        '
        Me.bt_Atual.Location = New System.Drawing.Point(831, 19)
        Me.bt_Atual.Name = "bt_Atual"
        Me.bt_Atual.Size = New System.Drawing.Size(75, 23)
        Me.bt_Atual.TabIndex = 863
        Me.bt_Atual.Text = "&Atualizar"
        Me.bt_Atual.UseVisualStyleBackColor = True
        '
        'dtp_PrData
        '
        Me.dtp_PrData.Checked = False
        Me.dtp_PrData.CustomFormat = "dd-MM-yyyy"
        Me.dtp_PrData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_PrData.Location = New System.Drawing.Point(85, 14)
        Me.dtp_PrData.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtp_PrData.Name = "dtp_PrData"
        Me.dtp_PrData.Size = New System.Drawing.Size(102, 20)
        Me.dtp_PrData.TabIndex = 842
        '
        'lb_UltData
        '
        Me.lb_UltData.Location = New System.Drawing.Point(16, 55)
        Me.lb_UltData.Name = "lb_UltData"
        Me.lb_UltData.Size = New System.Drawing.Size(55, 20)
        Me.lb_UltData.TabIndex = 845
        Me.lb_UltData.Text = "Data Final"
        Me.lb_UltData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtp_UltData
        '
        Me.dtp_UltData.Checked = False
        Me.dtp_UltData.CustomFormat = "dd-MM-yyyy"
        Me.dtp_UltData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_UltData.Location = New System.Drawing.Point(85, 53)
        Me.dtp_UltData.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtp_UltData.Name = "dtp_UltData"
        Me.dtp_UltData.Size = New System.Drawing.Size(102, 20)
        Me.dtp_UltData.TabIndex = 843
        '
        'Grid
        '
        Me.Grid.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Grid.BackColor = System.Drawing.SystemColors.Control
        Me.Grid.ChildGroupOptions.ShowAddNewRecordBeforeDetails = False
        Me.Grid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid.Location = New System.Drawing.Point(6, 107)
        Me.Grid.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Grid.Name = "Grid"
        Me.Grid.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.Grid.Size = New System.Drawing.Size(1235, 462)
        Me.Grid.TabIndex = 866
        Me.Grid.TableOptions.ShowRecordPlusMinus = True
        Me.Grid.Text = "GridGroupingControl1"
        Me.Grid.TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
        Me.Grid.UseRightToLeftCompatibleTextBox = True
        Me.Grid.VersionInfo = "16.4460.0.42"
        '
        'bt_Imp
        '
        Me.bt_Imp.Enabled = False
        Me.bt_Imp.Location = New System.Drawing.Point(12, 581)
        Me.bt_Imp.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.bt_Imp.Name = "bt_Imp"
        Me.bt_Imp.Size = New System.Drawing.Size(74, 23)
        Me.bt_Imp.TabIndex = 868
        Me.bt_Imp.Text = "&Imprimir"
        Me.bt_Imp.UseVisualStyleBackColor = True
        '
        'Bt_sair
        '
        Me.Bt_sair.CausesValidation = False
        Me.Bt_sair.Location = New System.Drawing.Point(1166, 581)
        Me.Bt_sair.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Bt_sair.Name = "Bt_sair"
        Me.Bt_sair.Size = New System.Drawing.Size(74, 23)
        Me.Bt_sair.TabIndex = 869
        Me.Bt_sair.Text = "&Sair"
        Me.Bt_sair.UseVisualStyleBackColor = True
        '
        'btCancGerar
        '
        Me.btCancGerar.Location = New System.Drawing.Point(90, 581)
        Me.btCancGerar.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btCancGerar.Name = "btCancGerar"
        Me.btCancGerar.Size = New System.Drawing.Size(74, 23)
        Me.btCancGerar.TabIndex = 867
        Me.btCancGerar.Text = "Ca&ncelar"
        Me.btCancGerar.UseVisualStyleBackColor = True
        '
        'cb_Estado
        '
        Me.cb_Estado.FormattingEnabled = True
        Me.cb_Estado.Location = New System.Drawing.Point(280, 17)
        Me.cb_Estado.Name = "cb_Estado"
        Me.cb_Estado.Size = New System.Drawing.Size(120, 21)
        Me.cb_Estado.TabIndex = 958
        '
        'lb_Estado
        '
        Me.lb_Estado.Location = New System.Drawing.Point(222, 16)
        Me.lb_Estado.Name = "lb_Estado"
        Me.lb_Estado.Size = New System.Drawing.Size(57, 20)
        Me.lb_Estado.TabIndex = 959
        Me.lb_Estado.Text = "Estado"
        Me.lb_Estado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmAnalise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1252, 610)
        Me.Controls.Add(Me.bt_Imp)
        Me.Controls.Add(Me.Bt_sair)
        Me.Controls.Add(Me.btCancGerar)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAnalise"
        Me.Text = "FrmAnalise"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Bt_Expand As System.Windows.Forms.Button
    Friend WithEvents lb_PrData As System.Windows.Forms.Label
    Friend WithEvents bt_Atual As System.Windows.Forms.Button
    Friend WithEvents dtp_PrData As System.Windows.Forms.DateTimePicker
    Friend WithEvents lb_UltData As System.Windows.Forms.Label
    Friend WithEvents dtp_UltData As System.Windows.Forms.DateTimePicker
    Friend WithEvents Grid As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl
    Friend WithEvents bt_Imp As System.Windows.Forms.Button
    Friend WithEvents Bt_sair As System.Windows.Forms.Button
    Friend WithEvents btCancGerar As System.Windows.Forms.Button
    Friend WithEvents lb_Estado As System.Windows.Forms.Label
    Friend WithEvents cb_Estado As System.Windows.Forms.ComboBox
End Class
