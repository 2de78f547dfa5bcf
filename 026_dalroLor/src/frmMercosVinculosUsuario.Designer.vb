<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMercosVinculosUsuario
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
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.lbl_Usuario = New System.Windows.Forms.Label()
        Me.lbl_Aviso = New System.Windows.Forms.Label()
        Me.dgv_Vinculos = New System.Windows.Forms.DataGridView()
        Me.ID_MOBILE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CODIGO_USUARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NOME_USUARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DATA_VINCULO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Rodape = New System.Windows.Forms.Panel()
        Me.lbl_Instrucao = New System.Windows.Forms.Label()
        Me.btn_Fechar = New System.Windows.Forms.Button()
        Me.pnl_Cabecalho.SuspendLayout()
        CType(Me.dgv_Vinculos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Rodape.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Aviso)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Usuario)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(884, 72)
        Me.pnl_Cabecalho.TabIndex = 0
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.AutoSize = True
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Location = New System.Drawing.Point(12, 12)
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(64, 16)
        Me.lbl_Usuario.TabIndex = 0
        Me.lbl_Usuario.Text = "Usuário"
        '
        'lbl_Aviso
        '
        Me.lbl_Aviso.AutoSize = True
        Me.lbl_Aviso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Aviso.ForeColor = System.Drawing.Color.Red
        Me.lbl_Aviso.MaximumSize = New System.Drawing.Size(850, 0)
        Me.lbl_Aviso.Location = New System.Drawing.Point(13, 32)
        Me.lbl_Aviso.Name = "lbl_Aviso"
        Me.lbl_Aviso.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Aviso.TabIndex = 1
        Me.lbl_Aviso.Text = "Aviso"
        Me.lbl_Aviso.Visible = False
        '
        'dgv_Vinculos
        '
        Me.dgv_Vinculos.AllowUserToAddRows = False
        Me.dgv_Vinculos.AllowUserToDeleteRows = False
        Me.dgv_Vinculos.AllowUserToResizeRows = False
        Me.dgv_Vinculos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Vinculos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Vinculos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv_Vinculos.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Vinculos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Vinculos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Vinculos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID_MOBILE, Me.CODIGO_USUARIO, Me.NOME_USUARIO, Me.FILIAL, Me.DATA_VINCULO})
        Me.dgv_Vinculos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Vinculos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Vinculos.Location = New System.Drawing.Point(0, 72)
        Me.dgv_Vinculos.MultiSelect = False
        Me.dgv_Vinculos.Name = "dgv_Vinculos"
        Me.dgv_Vinculos.ReadOnly = True
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Vinculos.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Vinculos.RowHeadersVisible = False
        Me.dgv_Vinculos.RowTemplate.Height = 20
        Me.dgv_Vinculos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Vinculos.Size = New System.Drawing.Size(884, 320)
        Me.dgv_Vinculos.TabIndex = 1
        '
        'ID_MOBILE
        '
        Me.ID_MOBILE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ID_MOBILE.DataPropertyName = "ID_MOBILE"
        Me.ID_MOBILE.DefaultCellStyle = DataGridViewCellStyle3
        Me.ID_MOBILE.HeaderText = "ID Mobile"
        Me.ID_MOBILE.Name = "ID_MOBILE"
        Me.ID_MOBILE.Width = 110
        '
        'CODIGO_USUARIO
        '
        Me.CODIGO_USUARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CODIGO_USUARIO.DataPropertyName = "CODIGO_USUARIO"
        Me.CODIGO_USUARIO.DefaultCellStyle = DataGridViewCellStyle3
        Me.CODIGO_USUARIO.HeaderText = "Cód. Usuário"
        Me.CODIGO_USUARIO.Name = "CODIGO_USUARIO"
        Me.CODIGO_USUARIO.Width = 100
        '
        'NOME_USUARIO
        '
        Me.NOME_USUARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NOME_USUARIO.DataPropertyName = "NOME_USUARIO"
        Me.NOME_USUARIO.HeaderText = "Usuário no Sistema"
        Me.NOME_USUARIO.Name = "NOME_USUARIO"
        '
        'FILIAL
        '
        Me.FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.FILIAL.DataPropertyName = "FILIAL"
        Me.FILIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.FILIAL.HeaderText = "Empresa / Filial"
        Me.FILIAL.Name = "FILIAL"
        Me.FILIAL.Width = 110
        '
        'DATA_VINCULO
        '
        Me.DATA_VINCULO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DATA_VINCULO.DataPropertyName = "DATA_VINCULO"
        Me.DATA_VINCULO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DATA_VINCULO.HeaderText = "Vinculado em"
        Me.DATA_VINCULO.Name = "DATA_VINCULO"
        Me.DATA_VINCULO.Width = 140
        '
        'pnl_Rodape
        '
        Me.pnl_Rodape.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Rodape.Controls.Add(Me.lbl_Instrucao)
        Me.pnl_Rodape.Controls.Add(Me.btn_Fechar)
        Me.pnl_Rodape.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Rodape.Location = New System.Drawing.Point(0, 392)
        Me.pnl_Rodape.Name = "pnl_Rodape"
        Me.pnl_Rodape.Size = New System.Drawing.Size(884, 45)
        Me.pnl_Rodape.TabIndex = 2
        '
        'lbl_Instrucao
        '
        Me.lbl_Instrucao.AutoSize = True
        Me.lbl_Instrucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Instrucao.Location = New System.Drawing.Point(13, 16)
        Me.lbl_Instrucao.Name = "lbl_Instrucao"
        Me.lbl_Instrucao.Size = New System.Drawing.Size(60, 13)
        Me.lbl_Instrucao.TabIndex = 0
        Me.lbl_Instrucao.Text = "Instrução"
        '
        'btn_Fechar
        '
        Me.btn_Fechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Fechar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fechar.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Fechar.Location = New System.Drawing.Point(782, 10)
        Me.btn_Fechar.Name = "btn_Fechar"
        Me.btn_Fechar.Size = New System.Drawing.Size(90, 25)
        Me.btn_Fechar.TabIndex = 1
        Me.btn_Fechar.Text = "Fechar"
        Me.btn_Fechar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Fechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btn_Fechar.UseVisualStyleBackColor = True
        '
        'frmMercosVinculosUsuario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 437)
        Me.Controls.Add(Me.dgv_Vinculos)
        Me.Controls.Add(Me.pnl_Rodape)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMercosVinculosUsuario"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Vínculos Mercos do Usuário"
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        CType(Me.dgv_Vinculos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Rodape.ResumeLayout(False)
        Me.pnl_Rodape.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnl_Cabecalho As Panel
    Friend WithEvents lbl_Usuario As Label
    Friend WithEvents lbl_Aviso As Label
    Friend WithEvents dgv_Vinculos As DataGridView
    Friend WithEvents ID_MOBILE As DataGridViewTextBoxColumn
    Friend WithEvents CODIGO_USUARIO As DataGridViewTextBoxColumn
    Friend WithEvents NOME_USUARIO As DataGridViewTextBoxColumn
    Friend WithEvents FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents DATA_VINCULO As DataGridViewTextBoxColumn
    Friend WithEvents pnl_Rodape As Panel
    Friend WithEvents lbl_Instrucao As Label
    Friend WithEvents btn_Fechar As Button
End Class
