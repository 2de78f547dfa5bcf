Partial Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btn_SubGrupo.TabIndex = 9
        Me.btn_SubGrupo.Tag = "tag_SubGrupo"
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lab_SubGrupo
        '
        Me.lab_SubGrupo.AutoSize = True
        Me.lab_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo.Location = New System.Drawing.Point(100, 7)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(54, 13)
        Me.lab_SubGrupo.TabIndex = 135
        Me.lab_SubGrupo.Tag = "tag_SubGrupo"
        Me.lab_SubGrupo.Text = "SubGrupo"
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(173, 3)
        Me.txt_SubGrupo.MaxLength = 6
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 8
        Me.txt_SubGrupo.Tag = "tag_SubGrupo"
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_CodBarras
        '
        Me.txt_CodBarras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodBarras.Location = New System.Drawing.Point(173, 3)
        Me.txt_CodBarras.Name = "txt_CodBarras"
        Me.txt_CodBarras.Size = New System.Drawing.Size(135, 21)
        Me.txt_CodBarras.TabIndex = 12
        Me.txt_CodBarras.Tag = "tag_Codigo_Barras"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(80, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(74, 13)
        Me.Label10.TabIndex = 116
        Me.Label10.Tag = "tag_Codigo_Barras"
        Me.Label10.Text = "Código Barras"
        '
        'txt_CodIdentificacao
        '
        Me.txt_CodIdentificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodIdentificacao.Location = New System.Drawing.Point(173, 3)
        Me.txt_CodIdentificacao.Name = "txt_CodIdentificacao"
        Me.txt_CodIdentificacao.Size = New System.Drawing.Size(135, 21)
        Me.txt_CodIdentificacao.TabIndex = 13
        Me.txt_CodIdentificacao.Tag = "tag_Codigo_Identificacao"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(59, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 13)
        Me.Label20.TabIndex = 117
        Me.Label20.Tag = "tag_Codigo_Identificacao"
        Me.Label20.Text = "Cód. Identificação"
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(259, 7)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Produto.TabIndex = 93
        Me.lbl_Produto.Text = "MATERIAL"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(233, 2)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 5
        Me.btn_Produto.Tag = "tag_Material"
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(109, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 92
        Me.Label2.Tag = "tag_Material"
        Me.Label2.Text = "Produto"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(173, 3)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 4
        Me.txt_Produto.Tag = "tag_Material"
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(259, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 87
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(233, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Tag = "tag_Filial"
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(127, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Tag = "tag_Filial"
        Me.Label4.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(173, 3)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 2
        Me.txt_Filial.Tag = "tag_Filial"
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelExibirNumeroSerieFaturados
        '
        Me.LabelExibirNumeroSerieFaturados.AutoSize = True
        Me.LabelExibirNumeroSerieFaturados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelExibirNumeroSerieFaturados.Location = New System.Drawing.Point(24, 7)
        Me.LabelExibirNumeroSerieFaturados.Name = "LabelExibirNumeroSerieFaturados"
        Me.LabelExibirNumeroSerieFaturados.Size = New System.Drawing.Size(130, 13)
        Me.LabelExibirNumeroSerieFaturados.TabIndex = 350
        Me.LabelExibirNumeroSerieFaturados.Tag = "tag_ExibirNumeroSerieFaturados"
        Me.LabelExibirNumeroSerieFaturados.Text = "Exibir Nr. Série Faturados"
        '
        'cmbExibirNumeroSerieFaturados
        '
        Me.cmbExibirNumeroSerieFaturados.DisplayMember = "Nõa"
        Me.cmbExibirNumeroSerieFaturados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExibirNumeroSerieFaturados.FormattingEnabled = True
        Me.cmbExibirNumeroSerieFaturados.Items.AddRange(New Object() {"Não", "Sim", "Todos"})
        Me.cmbExibirNumeroSerieFaturados.Location = New System.Drawing.Point(173, 3)
        Me.cmbExibirNumeroSerieFaturados.Name = "cmbExibirNumeroSerieFaturados"
        Me.cmbExibirNumeroSerieFaturados.Size = New System.Drawing.Size(60, 21)
        Me.cmbExibirNumeroSerieFaturados.TabIndex = 351
        Me.cmbExibirNumeroSerieFaturados.Tag = "tag_ExibirNumeroSerieFaturados"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(66, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 13)
        Me.Label5.TabIndex = 350
        Me.Label5.Tag = "tag_NumeroSerie"
        Me.Label5.Text = "Número de Série"
        '
        'txtNumeroSerie
        '
        Me.txtNumeroSerie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroSerie.Location = New System.Drawing.Point(173, 3)
        Me.txtNumeroSerie.Name = "txtNumeroSerie"
        Me.txtNumeroSerie.Size = New System.Drawing.Size(136, 21)
        Me.txtNumeroSerie.TabIndex = 348
        Me.txtNumeroSerie.Tag = "tag_NumeroSerie"
        '
        'txt_Tamanho
        '
        Me.txt_Tamanho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tamanho.Location = New System.Drawing.Point(173, 3)
        Me.txt_Tamanho.MaxLength = 50
        Me.txt_Tamanho.Name = "txt_Tamanho"
        Me.txt_Tamanho.Size = New System.Drawing.Size(136, 21)
        Me.txt_Tamanho.TabIndex = 96
        Me.txt_Tamanho.Tag = "tag_Tamanho"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.Location = New System.Drawing.Point(103, 7)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(51, 13)
        Me.Label106.TabIndex = 347
        Me.Label106.Tag = "tag_Tamanho"
        Me.Label106.Text = "Tamanho"
        '
        'txt_Cor
        '
        Me.txt_Cor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cor.Location = New System.Drawing.Point(173, 3)
        Me.txt_Cor.MaxLength = 50
        Me.txt_Cor.Name = "txt_Cor"
        Me.txt_Cor.Size = New System.Drawing.Size(136, 21)
        Me.txt_Cor.TabIndex = 95
        Me.txt_Cor.Tag = "tag_Cor"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.Location = New System.Drawing.Point(130, 7)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(24, 13)
        Me.Label105.TabIndex = 345
        Me.Label105.Tag = "tag_Cor"
        Me.Label105.Text = "Cor"
        '
        'txt_Box
        '
        Me.txt_Box.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Box.Location = New System.Drawing.Point(173, 3)
        Me.txt_Box.Name = "txt_Box"
        Me.txt_Box.Size = New System.Drawing.Size(310, 21)
        Me.txt_Box.TabIndex = 22
        Me.txt_Box.Tag = "tag_Box"
        '
        'lab_Box
        '
        Me.lab_Box.AutoSize = True
        Me.lab_Box.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Box.Location = New System.Drawing.Point(129, 6)
        Me.lab_Box.Name = "lab_Box"
        Me.lab_Box.Size = New System.Drawing.Size(25, 13)
        Me.lab_Box.TabIndex = 336
        Me.lab_Box.Tag = "tag_Box"
        Me.lab_Box.Text = "Box"
        '
        'txt_Lado
        '
        Me.txt_Lado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lado.Location = New System.Drawing.Point(173, 3)
        Me.txt_Lado.Name = "txt_Lado"
        Me.txt_Lado.Size = New System.Drawing.Size(310, 21)
        Me.txt_Lado.TabIndex = 21
        Me.txt_Lado.Tag = "tag_Lado"
        '
        'lab_Lado
        '
        Me.lab_Lado.AutoSize = True
        Me.lab_Lado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Lado.Location = New System.Drawing.Point(124, 7)
        Me.lab_Lado.Name = "lab_Lado"
        Me.lab_Lado.Size = New System.Drawing.Size(30, 13)
        Me.lab_Lado.TabIndex = 335
        Me.lab_Lado.Tag = "tag_Lado"
        Me.lab_Lado.Text = "Lado"
        '
        'txt_Estante
        '
        Me.txt_Estante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Estante.Location = New System.Drawing.Point(173, 3)
        Me.txt_Estante.Name = "txt_Estante"
        Me.txt_Estante.Size = New System.Drawing.Size(310, 21)
        Me.txt_Estante.TabIndex = 20
        Me.txt_Estante.Tag = "tag_Estante"
        '
        'lab_Estante
        '
        Me.lab_Estante.AutoSize = True
        Me.lab_Estante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Estante.Location = New System.Drawing.Point(110, 7)
        Me.lab_Estante.Name = "lab_Estante"
        Me.lab_Estante.Size = New System.Drawing.Size(44, 13)
        Me.lab_Estante.TabIndex = 334
        Me.lab_Estante.Tag = "tag_Estante"
        Me.lab_Estante.Text = "Estante"
        '
        'txt_Corredor
        '
        Me.txt_Corredor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Corredor.Location = New System.Drawing.Point(173, 3)
        Me.txt_Corredor.Name = "txt_Corredor"
        Me.txt_Corredor.Size = New System.Drawing.Size(310, 21)
        Me.txt_Corredor.TabIndex = 19
        Me.txt_Corredor.Tag = "tag_Corredor"
        '
        'lab_Corredor
        '
        Me.lab_Corredor.AutoSize = True
        Me.lab_Corredor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Corredor.Location = New System.Drawing.Point(104, 7)
        Me.lab_Corredor.Name = "lab_Corredor"
        Me.lab_Corredor.Size = New System.Drawing.Size(50, 13)
        Me.lab_Corredor.TabIndex = 333
        Me.lab_Corredor.Tag = "tag_Corredor"
        Me.lab_Corredor.Text = "Corredor"
        '
        'txt_Localizacao_Estoque
        '
        Me.txt_Localizacao_Estoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque.Location = New System.Drawing.Point(173, 3)
        Me.txt_Localizacao_Estoque.MaxLength = 150
        Me.txt_Localizacao_Estoque.Name = "txt_Localizacao_Estoque"
        Me.txt_Localizacao_Estoque.Size = New System.Drawing.Size(432, 21)
        Me.txt_Localizacao_Estoque.TabIndex = 18
        Me.txt_Localizacao_Estoque.Tag = "tag_Localizacao_Estoque_Livre"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(10, 7)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(144, 13)
        Me.Label55.TabIndex = 209
        Me.Label55.Tag = "tag_Localizacao_Estoque_Livre"
        Me.Label55.Text = "Localização Livre no Estoque"
        '
        'txt_Localizacao_Estoque_Cadastro
        '
        Me.txt_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(173, 3)
        Me.txt_Localizacao_Estoque_Cadastro.Name = "txt_Localizacao_Estoque_Cadastro"
        Me.txt_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(60, 21)
        Me.txt_Localizacao_Estoque_Cadastro.TabIndex = 16
        Me.txt_Localizacao_Estoque_Cadastro.Tag = "tag_Localizacao_Estoque"
        Me.txt_Localizacao_Estoque_Cadastro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Localizacao_Estoque_Cadastro
        '
        Me.lbl_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lbl_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(259, 7)
        Me.lbl_Localizacao_Estoque_Cadastro.Name = "lbl_Localizacao_Estoque_Cadastro"
        Me.lbl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(138, 13)
        Me.lbl_Localizacao_Estoque_Cadastro.TabIndex = 207
        Me.lbl_Localizacao_Estoque_Cadastro.Text = "LOCALIZACAO ESTOQUE"
        '
        'btn_Localizacao_Estoque_Cadastro
        '
        Me.btn_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(233, 2)
        Me.btn_Localizacao_Estoque_Cadastro.Name = "btn_Localizacao_Estoque_Cadastro"
        Me.btn_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(25, 23)
        Me.btn_Localizacao_Estoque_Cadastro.TabIndex = 17
        Me.btn_Localizacao_Estoque_Cadastro.Tag = "tag_Localizacao_Estoque"
        Me.btn_Localizacao_Estoque_Cadastro.Text = "..."
        Me.btn_Localizacao_Estoque_Cadastro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Localizacao_Estoque_Cadastro.UseVisualStyleBackColor = True
        '
        'lab_Localizacao_Estoque_Cadastro
        '
        Me.lab_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lab_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(51, 7)
        Me.lab_Localizacao_Estoque_Cadastro.Name = "lab_Localizacao_Estoque_Cadastro"
        Me.lab_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(103, 13)
        Me.lab_Localizacao_Estoque_Cadastro.TabIndex = 206
        Me.lab_Localizacao_Estoque_Cadastro.Tag = "tag_Localizacao_Estoque"
        Me.lab_Localizacao_Estoque_Cadastro.Text = "Localização Estoque"
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(259, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 351
        Me.lbl_FrPagto.Tag = "tag_FormaPagamento"
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(60, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 13)
        Me.Label19.TabIndex = 350
        Me.Label19.Tag = "tag_FormaPagamento"
        Me.Label19.Text = "Forma Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(173, 3)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 348
        Me.txt_FrPagto.Tag = "tag_FormaPagamento"
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(233, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 349
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Tag = "tag_FormaPagamento"
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'Panel75
        '
        Me.Panel75.Controls.Add(Me.txt_Filial)
        Me.Panel75.Controls.Add(Me.lbl_Filial)
        Me.Panel75.Controls.Add(Me.btn_Filial)
        Me.Panel75.Controls.Add(Me.Label4)
        Me.Panel75.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel75.Location = New System.Drawing.Point(0, 24)
        Me.Panel75.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel75.Name = "Panel75"
        Me.Panel75.Size = New System.Drawing.Size(1327, 24)
        Me.Panel75.TabIndex = 1
        Me.Panel75.Tag = "tag_Filial"
        '
        'Panel74
        '
        Me.Panel74.Controls.Add(Me.txt_Empresa)
        Me.Panel74.Controls.Add(Me.Label6)
        Me.Panel74.Controls.Add(Me.btn_Empresa)
        Me.Panel74.Controls.Add(Me.lbl_Empresa)
        Me.Panel74.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel74.Location = New System.Drawing.Point(0, 0)
        Me.Panel74.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel74.Name = "Panel74"
        Me.Panel74.Size = New System.Drawing.Size(1327, 24)
        Me.Panel74.TabIndex = 0
        Me.Panel74.Tag = "tag_Empresa"
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Estoque)
        Me.tab_Principal.Controls.Add(Me.tab_Genericos)
        Me.tab_Principal.Controls.Add(Me.tab_Agregados)
        Me.tab_Principal.Controls.Add(Me.tab_Series)
        Me.tab_Principal.Controls.Add(Me.tab_Lotes)
        Me.tab_Principal.Controls.Add(Me.tab_Localizacao_Estoque)
        Me.tab_Principal.Controls.Add(Me.tab_Codigo_Identificacao)
        Me.tab_Principal.Controls.Add(Me.tab_Almoxarifado)
        Me.tab_Principal.Controls.Add(Me.tab_Tabela_Preco)
        Me.tab_Principal.Controls.Add(Me.tab_Foto_Produto)
        Me.tab_Principal.Controls.Add(Me.tab_VlVenda_Indice_Pagamento)
        Me.tab_Principal.Controls.Add(Me.tab_Ordens_Compra)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 0)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1344, 491)
        Me.tab_Principal.TabIndex = 2
        '
        'tab_Estoque
        '
        Me.tab_Estoque.Controls.Add(Me.dgv_Estoque)
        Me.tab_Estoque.Controls.Add(Me.lbl_Caracteristica_Produto)
        Me.tab_Estoque.Controls.Add(Me.dgv_Caracteristicas)
        Me.tab_Estoque.Controls.Add(Me.dgv_Estoque_Totais)
        Me.tab_Estoque.Location = New System.Drawing.Point(4, 22)
        Me.tab_Estoque.Name = "tab_Estoque"
        Me.tab_Estoque.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Estoque.Size = New System.Drawing.Size(1336, 465)
        Me.tab_Estoque.TabIndex = 0
        Me.tab_Estoque.Text = "Estoque"
        Me.tab_Estoque.UseVisualStyleBackColor = True
        '
        'dgv_Estoque
        '
        Me.dgv_Estoque.AllowUserToAddRows = False
        Me.dgv_Estoque.AllowUserToDeleteRows = False
        Me.dgv_Estoque.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Estoque.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Estoque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Estoque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_IMAGEM_ESTOQUE, Me.CD_FILIAL, Me.DS_FILIAL, Me.CD_MATERIAL, Me.CD_CODBARRA, Me.CD_IDENTIFICACAO_ESTQOUE, Me.CD_INTELIGENTE, Me.DS_MATERIAL, Me.DS_UNIDADE, Me.CD_TIPO, Me.DS_TIPO, Me.CD_NCM, Me.DS_MARCA, Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO, Me.DS_LOCALIZACAO_ESTOQUE, Me.DS_COR, Me.DS_TAMANHO, Me.DT_ULTIMA_COMPRA, Me.NR_INDICE, Me.VL_CUSTO_MEDIO, Me.VL_CUSTO_FINAL, Me.VL_CUSTO_MEDIO_ESTOQUE, Me.VL_CUSTO_REPOSICAO_ESTOQUE, Me.VL_MINIMO_VENDA, Me.VL_VENDA, Me.VL_VENDA_DOIS, Me.VL_VENDA_COM_IPI, Me.NR_MARGEM_SITUACAO_TRIBUTARIA, Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES, Me.NR_ESTOQUE, Me.NR_QUANTIDADE_COMPRA_PENDENTE, Me.NR_RESERVADO, Me.NR_QUANTIDADE_ORDEM_COMPRA, Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO, Me.NR_QUANTIDADE_ORCAMENTO, Me.NR_QUANTIDADE_ORDEM_SERVICO, Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA, Me.NR_QUANTIDADE_ENTREGA, Me.NR_QUANTIDADE_PEDIDOS, Me.NR_QUANTIDADE_PRE_VENDA, Me.NR_QUANTIDADE_REQUISICAO, Me.NR_QUANTIDADE_TRANSFERENCIA, Me.NR_QUANTIDADE_ALMOXARIFADO, Me.NR_QUANTIDADE_VENDAS, Me.NR_TOTAL, Me.NR_INDICE_FILIAL, Me.NR_CPFCNPJ_FILIAL, Me.NR_ESTOQUE_MINIMO, Me.NR_QUANTIDADE_VENDA_MES, Me.NR_QUANTIDADE_VENDA_ANO, Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO, Me.CD_TIPO_ITEM_ESTOQUE})
        Me.dgv_Estoque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Estoque.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Estoque.MultiSelect = False
        Me.dgv_Estoque.Name = "dgv_Estoque"
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque.RowsDefaultCellStyle = DataGridViewCellStyle16
        Me.dgv_Estoque.RowTemplate.Height = 16
        Me.dgv_Estoque.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque.Size = New System.Drawing.Size(1330, 322)
        Me.dgv_Estoque.TabIndex = 0
        '
        'lbl_Caracteristica_Produto
        '
        Me.lbl_Caracteristica_Produto.AutoSize = True
        Me.lbl_Caracteristica_Produto.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbl_Caracteristica_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Caracteristica_Produto.Location = New System.Drawing.Point(3, 325)
        Me.lbl_Caracteristica_Produto.Name = "lbl_Caracteristica_Produto"
        Me.lbl_Caracteristica_Produto.Size = New System.Drawing.Size(168, 13)
        Me.lbl_Caracteristica_Produto.TabIndex = 145
        Me.lbl_Caracteristica_Produto.Text = "Características do Produto - "
        '
        'dgv_Caracteristicas
        '
        Me.dgv_Caracteristicas.AllowUserToAddRows = False
        Me.dgv_Caracteristicas.AllowUserToDeleteRows = False
        Me.dgv_Caracteristicas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Caracteristicas.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Caracteristicas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Caracteristicas.ColumnHeadersVisible = False
        Me.dgv_Caracteristicas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_OBS})
        Me.dgv_Caracteristicas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Caracteristicas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Caracteristicas.Location = New System.Drawing.Point(3, 338)
        Me.dgv_Caracteristicas.MultiSelect = False
        Me.dgv_Caracteristicas.Name = "dgv_Caracteristicas"
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Caracteristicas.RowsDefaultCellStyle = DataGridViewCellStyle17
        Me.dgv_Caracteristicas.RowTemplate.Height = 16
        Me.dgv_Caracteristicas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Caracteristicas.Size = New System.Drawing.Size(1330, 81)
        Me.dgv_Caracteristicas.TabIndex = 1
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_OBS.DefaultCellStyle = DataGridViewCellStyle18
        Me.DS_OBS.HeaderText = "Características"
        Me.DS_OBS.Name = "DS_OBS"
        '
        'dgv_Estoque_Totais
        '
        Me.dgv_Estoque_Totais.AllowUserToAddRows = False
        Me.dgv_Estoque_Totais.AllowUserToDeleteRows = False
        Me.dgv_Estoque_Totais.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Estoque_Totais.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Estoque_Totais.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Estoque_Totais.ColumnHeadersVisible = False
        Me.dgv_Estoque_Totais.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_IMAGEM_ESTOQUE_TOTAL, Me.CD_FILIAL_TOTAL, Me.DS_FILIAL_TOTAL, Me.CD_MATERIAL_TOTAL, Me.CD_CODBARRA_TOTAL, Me.CD_IDENTIFICACAO_ESTOQUE_TOTAL, Me.CD_INTELIGENTE_TOTAL, Me.DS_MATERIAL_TOTAL, Me.DS_UNIDADE_TOTAL, Me.CD_TIPO_TOTAL, Me.DS_TIPO_TOTAL, Me.CD_NCM_TOTAL, Me.DS_MARCA_TOTAL, Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO_TOTAL, Me.DS_LOCALIZACAO_ESTOQUE_TOTAL, Me.DS_COR_TOTAL, Me.DS_TAMANHO_TOTAL, Me.DT_ULTIMA_COMPRA_TOTAL, Me.NR_INDICE_TOTAL, Me.VL_CUSTO_MEDIO_TOTAL, Me.VL_CUSTO_FINAL_TOTAL, Me.VL_CUSTO_MEDIO_ESTOQUE_TOTAL, Me.VL_CUSTO_REPOSICAO_ESTOQUE_TOTAL, Me.VL_MINIMO_VENDA_TOTAL, Me.VL_VENDA_TOTAL, Me.VL_VENDA_DOIS_TOTAL, Me.VL_VENDA_COM_IPI_TOTAL, Me.NR_MARGEM_SITUACAO_TRIBUTARIA_TOTAL, Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES_TOTAL, Me.NR_ESTOQUE_TOTAL, Me.NR_ESTOQUE_RESERVADO_TOTAL, Me.NR_QUANTIDADE_ORDEM_COMPRA_TOTAL, Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE_TOTAL, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_TOTAL, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_TOTAL, Me.NR_QUANTIDADE_ORCAMENTO_TOTAL, Me.NR_QUANTIDADE_ORDEM_SERVICO_TOTAL, Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA_TOTAL, Me.NR_QUANTIDADE_ENTREGA_TOTAL, Me.NR_QUANTIDADE_PEDIDOS_TOTAL, Me.NR_QUANTIDADE_PRE_VENDA_TOTAL, Me.NR_QUANTIDADE_REQUISICAO_TOTAL, Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL, Me.NR_QUANTIDADE_ALMOXARIFADO_TOTAL, Me.NR_ESTOQUE_DISPONIVEL_TOTAL, Me.NR_INDICE_FILIAL_TOTAL, Me.NR_CPFCNPJ_FILIAL_TOTAL, Me.NR_ESTOQUE_MINIMO_TOTAL, Me.NR_QUANTIDADE_VENDA_MES_TOTAL, Me.NR_QUANTIDADE_VENDA_ANO_TOTAL, Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO_TOTAL, Me.X_BARRA_VERTICAL, Me.CD_TIPO_ITEM_TOTAL, Me.NR_QUANTIDADE_COMPRA_PENDENTE_TOTAIS})
        Me.dgv_Estoque_Totais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Estoque_Totais.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque_Totais.Location = New System.Drawing.Point(3, 419)
        Me.dgv_Estoque_Totais.MultiSelect = False
        Me.dgv_Estoque_Totais.Name = "dgv_Estoque_Totais"
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque_Totais.RowsDefaultCellStyle = DataGridViewCellStyle19
        Me.dgv_Estoque_Totais.RowTemplate.Height = 16
        Me.dgv_Estoque_Totais.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque_Totais.Size = New System.Drawing.Size(1330, 43)
        Me.dgv_Estoque_Totais.TabIndex = 2
        '
        'tab_Genericos
        '
        Me.tab_Genericos.Controls.Add(Me.dgv_Genericos)
        Me.tab_Genericos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Genericos.Name = "tab_Genericos"
        Me.tab_Genericos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Genericos.Size = New System.Drawing.Size(1336, 461)
        Me.tab_Genericos.TabIndex = 1
        Me.tab_Genericos.Text = "Similares"
        Me.tab_Genericos.UseVisualStyleBackColor = True
        '
        'dgv_Genericos
        '
        Me.dgv_Genericos.AllowUserToAddRows = False
        Me.dgv_Genericos.AllowUserToDeleteRows = False
        Me.dgv_Genericos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Genericos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Genericos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Genericos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DS_UNIDADE_GENERICO, Me.VL_CUSTO_MEDIO_SIMILAR, Me.VL_MINIMO_VENDA_SIMILARES, Me.VL_VENDA_SIMILARES, Me.NR_ESTOQUE_SIMILAR, Me.NR_ESTOQUE_RESERVADO_SIMILAR, Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR, Me.NR_QUANTIDADE_PEDIDOS_SIMILAR, Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR, Me.NR_ESTOQUE_DISPONIVEL_SIMILAR})
        Me.dgv_Genericos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Genericos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Genericos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Genericos.MultiSelect = False
        Me.dgv_Genericos.Name = "dgv_Genericos"
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Genericos.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.dgv_Genericos.RowTemplate.Height = 16
        Me.dgv_Genericos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Genericos.Size = New System.Drawing.Size(1330, 455)
        Me.dgv_Genericos.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTextBoxColumn1.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 40
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridViewTextBoxColumn2.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "CD_MATERIAL_GENERICO"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridViewTextBoxColumn3.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 40
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "DS_MATERIAL"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Material"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 175
        '
        'DS_UNIDADE_GENERICO
        '
        Me.DS_UNIDADE_GENERICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_GENERICO.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DS_UNIDADE_GENERICO.DefaultCellStyle = DataGridViewCellStyle24
        Me.DS_UNIDADE_GENERICO.HeaderText = "Unidade"
        Me.DS_UNIDADE_GENERICO.Name = "DS_UNIDADE_GENERICO"
        Me.DS_UNIDADE_GENERICO.Width = 65
        '
        'VL_CUSTO_MEDIO_SIMILAR
        '
        Me.VL_CUSTO_MEDIO_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_MEDIO_SIMILAR.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_MEDIO_SIMILAR.DefaultCellStyle = DataGridViewCellStyle25
        Me.VL_CUSTO_MEDIO_SIMILAR.HeaderText = "Vl. Custo"
        Me.VL_CUSTO_MEDIO_SIMILAR.Name = "VL_CUSTO_MEDIO_SIMILAR"
        Me.VL_CUSTO_MEDIO_SIMILAR.Visible = False
        '
        'VL_MINIMO_VENDA_SIMILARES
        '
        Me.VL_MINIMO_VENDA_SIMILARES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MINIMO_VENDA_SIMILARES.DataPropertyName = "VL_MINIMO_VENDA"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_MINIMO_VENDA_SIMILARES.DefaultCellStyle = DataGridViewCellStyle26
        Me.VL_MINIMO_VENDA_SIMILARES.HeaderText = "Vl. Mínimo"
        Me.VL_MINIMO_VENDA_SIMILARES.Name = "VL_MINIMO_VENDA_SIMILARES"
        '
        'VL_VENDA_SIMILARES
        '
        Me.VL_VENDA_SIMILARES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_SIMILARES.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_VENDA_SIMILARES.DefaultCellStyle = DataGridViewCellStyle27
        Me.VL_VENDA_SIMILARES.HeaderText = "Vl. Venda"
        Me.VL_VENDA_SIMILARES.Name = "VL_VENDA_SIMILARES"
        '
        'NR_ESTOQUE_SIMILAR
        '
        Me.NR_ESTOQUE_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_SIMILAR.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_SIMILAR.DefaultCellStyle = DataGridViewCellStyle28
        Me.NR_ESTOQUE_SIMILAR.HeaderText = "Disponivel"
        Me.NR_ESTOQUE_SIMILAR.Name = "NR_ESTOQUE_SIMILAR"
        '
        'NR_ESTOQUE_RESERVADO_SIMILAR
        '
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.DataPropertyName = "NR_ESTOQUE_RESERVADO"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.DefaultCellStyle = DataGridViewCellStyle29
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.HeaderText = "Reservado"
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.Name = "NR_ESTOQUE_RESERVADO_SIMILAR"
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.Visible = False
        '
        'NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR
        '
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.DataPropertyName = "NR_QUANTIDADE_ORDEM_COMPRA"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.DefaultCellStyle = DataGridViewCellStyle30
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.HeaderText = "Ordem Compra"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.Name = "NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.Width = 115
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.DefaultCellStyle = DataGridViewCellStyle31
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.HeaderText = "O.P. Consumo"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.Width = 115
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.DefaultCellStyle = DataGridViewCellStyle32
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.HeaderText = "O.P. Produção"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.Width = 115
        '
        'NR_QUANTIDADE_PEDIDOS_SIMILAR
        '
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR.DataPropertyName = "NR_QUANTIDADE_PEDIDOS"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR.DefaultCellStyle = DataGridViewCellStyle33
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR.HeaderText = "Pedidos"
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR.Name = "NR_QUANTIDADE_PEDIDOS_SIMILAR"
        '
        'NR_QUANTIDADE_PRE_VENDA_SIMILAR
        '
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR.DataPropertyName = "NR_QUANTIDADE_PRE_VENDA"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle34.NullValue = "0"
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR.DefaultCellStyle = DataGridViewCellStyle34
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR.HeaderText = "Pré-Venda"
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR.Name = "NR_QUANTIDADE_PRE_VENDA_SIMILAR"
        '
        'NR_ESTOQUE_DISPONIVEL_SIMILAR
        '
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR.DefaultCellStyle = DataGridViewCellStyle35
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR.Name = "NR_ESTOQUE_DISPONIVEL_SIMILAR"
        '
        'tab_Agregados
        '
        Me.tab_Agregados.Controls.Add(Me.dgv_Agregados)
        Me.tab_Agregados.Location = New System.Drawing.Point(4, 22)
        Me.tab_Agregados.Name = "tab_Agregados"
        Me.tab_Agregados.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Agregados.Size = New System.Drawing.Size(1336, 461)
        Me.tab_Agregados.TabIndex = 9
        Me.tab_Agregados.Text = "Agregados"
        Me.tab_Agregados.UseVisualStyleBackColor = True
        '
        'dgv_Agregados
        '
        Me.dgv_Agregados.AllowUserToAddRows = False
        Me.dgv_Agregados.AllowUserToDeleteRows = False
        Me.dgv_Agregados.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Agregados.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Agregados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Agregados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FILIAL_AGREGADO, Me.DS_FILIAL_AGREGADO, Me.CD_MATERIAL_AGREGADO, Me.DS_MATERIAL_AGREGADO, Me.DS_UNIDADE_AGREGADO, Me.VL_CUSTO_MEDIO_AGREGADO, Me.VL_MINIMO_VENDA_AGREGADO, Me.VL_VENDA_AGREGADO, Me.NR_ESTOQUE_AGREGADO, Me.NR_ESTOQUE_RESERVADO_AGREGADO, Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO, Me.NR_QUANTIDADE_PEDIDOS_AGREGADO, Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO, Me.NR_ESTOQUE_DISPONIVEL_AGREGADO})
        Me.dgv_Agregados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Agregados.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Agregados.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Agregados.MultiSelect = False
        Me.dgv_Agregados.Name = "dgv_Agregados"
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Agregados.RowsDefaultCellStyle = DataGridViewCellStyle36
        Me.dgv_Agregados.RowTemplate.Height = 16
        Me.dgv_Agregados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Agregados.Size = New System.Drawing.Size(1330, 455)
        Me.dgv_Agregados.TabIndex = 2
        '
        'CD_FILIAL_AGREGADO
        '
        Me.CD_FILIAL_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_AGREGADO.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_AGREGADO.DefaultCellStyle = DataGridViewCellStyle37
        Me.CD_FILIAL_AGREGADO.HeaderText = "Cód."
        Me.CD_FILIAL_AGREGADO.Name = "CD_FILIAL_AGREGADO"
        Me.CD_FILIAL_AGREGADO.Width = 40
        '
        'DS_FILIAL_AGREGADO
        '
        Me.DS_FILIAL_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FILIAL_AGREGADO.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL_AGREGADO.DefaultCellStyle = DataGridViewCellStyle38
        Me.DS_FILIAL_AGREGADO.HeaderText = "Filial"
        Me.DS_FILIAL_AGREGADO.Name = "DS_FILIAL_AGREGADO"
        '
        'CD_MATERIAL_AGREGADO
        '
        Me.CD_MATERIAL_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_AGREGADO.DataPropertyName = "CD_MATERIAL_AGREGADO"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_AGREGADO.DefaultCellStyle = DataGridViewCellStyle39
        Me.CD_MATERIAL_AGREGADO.HeaderText = "Cód."
        Me.CD_MATERIAL_AGREGADO.Name = "CD_MATERIAL_AGREGADO"
        Me.CD_MATERIAL_AGREGADO.Width = 40
        '
        'DS_MATERIAL_AGREGADO
        '
        Me.DS_MATERIAL_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL_AGREGADO.DataPropertyName = "DS_MATERIAL_AGREGADO"
        Me.DS_MATERIAL_AGREGADO.HeaderText = "Material"
        Me.DS_MATERIAL_AGREGADO.Name = "DS_MATERIAL_AGREGADO"
        Me.DS_MATERIAL_AGREGADO.Width = 175
        '
        'DS_UNIDADE_AGREGADO
        '
        Me.DS_UNIDADE_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_AGREGADO.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DS_UNIDADE_AGREGADO.DefaultCellStyle = DataGridViewCellStyle40
        Me.DS_UNIDADE_AGREGADO.HeaderText = "Unidade"
        Me.DS_UNIDADE_AGREGADO.Name = "DS_UNIDADE_AGREGADO"
        Me.DS_UNIDADE_AGREGADO.Width = 65
        '
        'VL_CUSTO_MEDIO_AGREGADO
        '
        Me.VL_CUSTO_MEDIO_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_MEDIO_AGREGADO.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_MEDIO_AGREGADO.DefaultCellStyle = DataGridViewCellStyle41
        Me.VL_CUSTO_MEDIO_AGREGADO.HeaderText = "Vl. Custo"
        Me.VL_CUSTO_MEDIO_AGREGADO.Name = "VL_CUSTO_MEDIO_AGREGADO"
        Me.VL_CUSTO_MEDIO_AGREGADO.Visible = False
        '
        'VL_MINIMO_VENDA_AGREGADO
        '
        Me.VL_MINIMO_VENDA_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MINIMO_VENDA_AGREGADO.DataPropertyName = "VL_MINIMO_VENDA"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_MINIMO_VENDA_AGREGADO.DefaultCellStyle = DataGridViewCellStyle42
        Me.VL_MINIMO_VENDA_AGREGADO.HeaderText = "Vl. Mínimo"
        Me.VL_MINIMO_VENDA_AGREGADO.Name = "VL_MINIMO_VENDA_AGREGADO"
        '
        'VL_VENDA_AGREGADO
        '
        Me.VL_VENDA_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_AGREGADO.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_VENDA_AGREGADO.DefaultCellStyle = DataGridViewCellStyle43
        Me.VL_VENDA_AGREGADO.HeaderText = "Vl. Venda"
        Me.VL_VENDA_AGREGADO.Name = "VL_VENDA_AGREGADO"
        '
        'NR_ESTOQUE_AGREGADO
        '
        Me.NR_ESTOQUE_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_AGREGADO.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_AGREGADO.DefaultCellStyle = DataGridViewCellStyle44
        Me.NR_ESTOQUE_AGREGADO.HeaderText = "Disponivel"
        Me.NR_ESTOQUE_AGREGADO.Name = "NR_ESTOQUE_AGREGADO"
        '
        'NR_ESTOQUE_RESERVADO_AGREGADO
        '
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.DataPropertyName = "NR_ESTOQUE_RESERVADO"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.DefaultCellStyle = DataGridViewCellStyle45
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.HeaderText = "Reservado"
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.Name = "NR_ESTOQUE_RESERVADO_AGREGADO"
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.Visible = False
        '
        'NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO
        '
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    End Sub

End Class
