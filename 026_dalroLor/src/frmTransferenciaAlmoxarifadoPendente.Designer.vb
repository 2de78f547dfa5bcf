<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransferenciaAlmoxarifadoPendente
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvTransferenciaAlmoxarifadoPendentes = New System.Windows.Forms.DataGridView()
        Me.CodigoTransferencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codigoAlmoxarifadoSaida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descricaoAlmoxarifadoSaida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codigoAlmoxarifadoEntrada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descricaoAlmoxarifadoEntrada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvTransferenciaAlmoxarifadoPendentes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvTransferenciaAlmoxarifadoPendentes
        '
        Me.dgvTransferenciaAlmoxarifadoPendentes.AllowUserToAddRows = False
        Me.dgvTransferenciaAlmoxarifadoPendentes.AllowUserToDeleteRows = False
        Me.dgvTransferenciaAlmoxarifadoPendentes.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTransferenciaAlmoxarifadoPendentes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTransferenciaAlmoxarifadoPendentes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTransferenciaAlmoxarifadoPendentes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodigoTransferencia, Me.CodigoItem, Me.Quantidade, Me.codigoAlmoxarifadoSaida, Me.descricaoAlmoxarifadoSaida, Me.codigoAlmoxarifadoEntrada, Me.descricaoAlmoxarifadoEntrada})
        Me.dgvTransferenciaAlmoxarifadoPendentes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTransferenciaAlmoxarifadoPendentes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvTransferenciaAlmoxarifadoPendentes.Location = New System.Drawing.Point(0, 0)
        Me.dgvTransferenciaAlmoxarifadoPendentes.MultiSelect = False
        Me.dgvTransferenciaAlmoxarifadoPendentes.Name = "dgvTransferenciaAlmoxarifadoPendentes"
        Me.dgvTransferenciaAlmoxarifadoPendentes.ReadOnly = True
        Me.dgvTransferenciaAlmoxarifadoPendentes.Size = New System.Drawing.Size(800, 450)
        Me.dgvTransferenciaAlmoxarifadoPendentes.TabIndex = 7
        '
        'CodigoTransferencia
        '
        Me.CodigoTransferencia.DataPropertyName = "CodigoTransferencia"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodigoTransferencia.DefaultCellStyle = DataGridViewCellStyle2
        Me.CodigoTransferencia.HeaderText = "Cód Transferência"
        Me.CodigoTransferencia.Name = "CodigoTransferencia"
        Me.CodigoTransferencia.ReadOnly = True
        '
        'CodigoItem
        '
        Me.CodigoItem.DataPropertyName = "CodigoItem"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodigoItem.DefaultCellStyle = DataGridViewCellStyle3
        Me.CodigoItem.HeaderText = "Cód Item"
        Me.CodigoItem.Name = "CodigoItem"
        Me.CodigoItem.ReadOnly = True
        '
        'Quantidade
        '
        Me.Quantidade.DataPropertyName = "Quantidade"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Quantidade.DefaultCellStyle = DataGridViewCellStyle4
        Me.Quantidade.HeaderText = "Qtde. Transferência"
        Me.Quantidade.Name = "Quantidade"
        Me.Quantidade.ReadOnly = True
        '
        'codigoAlmoxarifadoSaida
        '
        Me.codigoAlmoxarifadoSaida.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.codigoAlmoxarifadoSaida.DataPropertyName = "CodigoAlmoxarifadoSaida"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.codigoAlmoxarifadoSaida.DefaultCellStyle = DataGridViewCellStyle5
        Me.codigoAlmoxarifadoSaida.FillWeight = 38.29997!
        Me.codigoAlmoxarifadoSaida.HeaderText = "Cód. Almox.  Saída"
        Me.codigoAlmoxarifadoSaida.Name = "codigoAlmoxarifadoSaida"
        Me.codigoAlmoxarifadoSaida.ReadOnly = True
        Me.codigoAlmoxarifadoSaida.Width = 110
        '
        'descricaoAlmoxarifadoSaida
        '
        Me.descricaoAlmoxarifadoSaida.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.descricaoAlmoxarifadoSaida.DataPropertyName = "DescricaoAlmoxarifadoSaida"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.descricaoAlmoxarifadoSaida.DefaultCellStyle = DataGridViewCellStyle6
        Me.descricaoAlmoxarifadoSaida.FillWeight = 38.29997!
        Me.descricaoAlmoxarifadoSaida.HeaderText = "Almox. Saída"
        Me.descricaoAlmoxarifadoSaida.Name = "descricaoAlmoxarifadoSaida"
        Me.descricaoAlmoxarifadoSaida.ReadOnly = True
        '
        'codigoAlmoxarifadoEntrada
        '
        Me.codigoAlmoxarifadoEntrada.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.codigoAlmoxarifadoEntrada.DataPropertyName = "CodigoAlmoxarifadoEntrada"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.codigoAlmoxarifadoEntrada.DefaultCellStyle = DataGridViewCellStyle7
        Me.codigoAlmoxarifadoEntrada.FillWeight = 130.2199!
        Me.codigoAlmoxarifadoEntrada.HeaderText = "Cód. Almox. Entrada"
        Me.codigoAlmoxarifadoEntrada.Name = "codigoAlmoxarifadoEntrada"
        Me.codigoAlmoxarifadoEntrada.ReadOnly = True
        Me.codigoAlmoxarifadoEntrada.Width = 110
        '
        'descricaoAlmoxarifadoEntrada
        '
        Me.descricaoAlmoxarifadoEntrada.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.descricaoAlmoxarifadoEntrada.DataPropertyName = "DescricaoAlmoxarifadoEntrada"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.descricaoAlmoxarifadoEntrada.DefaultCellStyle = DataGridViewCellStyle8
        Me.descricaoAlmoxarifadoEntrada.FillWeight = 38.29997!
        Me.descricaoAlmoxarifadoEntrada.HeaderText = "Almox. Entrada"
        Me.descricaoAlmoxarifadoEntrada.Name = "descricaoAlmoxarifadoEntrada"
        Me.descricaoAlmoxarifadoEntrada.ReadOnly = True
        '
        'frmTransferenciaAlmoxarifadoPendente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.dgvTransferenciaAlmoxarifadoPendentes)
        Me.Name = "frmTransferenciaAlmoxarifadoPendente"
        Me.Text = "Transferências Pendentes Almoxarifado"
        CType(Me.dgvTransferenciaAlmoxarifadoPendentes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvTransferenciaAlmoxarifadoPendentes As DataGridView
    Friend WithEvents CodigoTransferencia As DataGridViewTextBoxColumn
    Friend WithEvents CodigoItem As DataGridViewTextBoxColumn
    Friend WithEvents Quantidade As DataGridViewTextBoxColumn
    Friend WithEvents codigoAlmoxarifadoSaida As DataGridViewTextBoxColumn
    Friend WithEvents descricaoAlmoxarifadoSaida As DataGridViewTextBoxColumn
    Friend WithEvents codigoAlmoxarifadoEntrada As DataGridViewTextBoxColumn
    Friend WithEvents descricaoAlmoxarifadoEntrada As DataGridViewTextBoxColumn
End Class
