Partial Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.lbl_Convenio_Empresa.Name = "lbl_Convenio_Empresa"
        Me.lbl_Convenio_Empresa.Size = New System.Drawing.Size(117, 13)
        Me.lbl_Convenio_Empresa.TabIndex = 285
        Me.lbl_Convenio_Empresa.Tag = ""
        Me.lbl_Convenio_Empresa.Text = "CONVENIO EMPRESA"
        '
        'btn_Convenio_Empresa
        '
        Me.btn_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio_Empresa.Location = New System.Drawing.Point(332, 2)
        Me.btn_Convenio_Empresa.Name = "btn_Convenio_Empresa"
        Me.btn_Convenio_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio_Empresa.TabIndex = 91
        Me.btn_Convenio_Empresa.TabStop = False
        Me.btn_Convenio_Empresa.Tag = ""
        Me.btn_Convenio_Empresa.Text = "..."
        Me.btn_Convenio_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio_Empresa.UseVisualStyleBackColor = True
        '
        'lab_Convenio_Empresa
        '
        Me.lab_Convenio_Empresa.AutoSize = True
        Me.lab_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Convenio_Empresa.Location = New System.Drawing.Point(164, 7)
        Me.lab_Convenio_Empresa.Name = "lab_Convenio_Empresa"
        Me.lab_Convenio_Empresa.Size = New System.Drawing.Size(96, 13)
        Me.lab_Convenio_Empresa.TabIndex = 284
        Me.lab_Convenio_Empresa.Tag = ""
        Me.lab_Convenio_Empresa.Text = "Convênio Empresa"
        '
        'txt_Convenio_Empresa
        '
        Me.txt_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio_Empresa.Location = New System.Drawing.Point(272, 3)
        Me.txt_Convenio_Empresa.MaxLength = 10
        Me.txt_Convenio_Empresa.Name = "txt_Convenio_Empresa"
        Me.txt_Convenio_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio_Empresa.TabIndex = 90
        Me.txt_Convenio_Empresa.Tag = ""
        Me.txt_Convenio_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Contrato_Fixo_Periodo
        '
        Me.pnl_Contrato_Fixo_Periodo.Controls.Add(Me.clb_Periodo)
        Me.pnl_Contrato_Fixo_Periodo.Controls.Add(Me.lab_Periodo)
        Me.pnl_Contrato_Fixo_Periodo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Contrato_Fixo_Periodo.Location = New System.Drawing.Point(0, 1710)
        Me.pnl_Contrato_Fixo_Periodo.Name = "pnl_Contrato_Fixo_Periodo"
        Me.pnl_Contrato_Fixo_Periodo.Size = New System.Drawing.Size(1186, 202)
        Me.pnl_Contrato_Fixo_Periodo.TabIndex = 122
        '
        'clb_Periodo
        '
        Me.clb_Periodo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.clb_Periodo.ColumnWidth = 90
        Me.clb_Periodo.Enabled = False
        Me.clb_Periodo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.clb_Periodo.FormattingEnabled = True
        Me.clb_Periodo.Items.AddRange(New Object() {"Janeiro", "Fevereiro", "Março", "Abril", "Maio", "Junho", "Julho", "Agosto", "Setembro", "Outubro", "Novembro", "Dezembro"})
        Me.clb_Periodo.Location = New System.Drawing.Point(272, 3)
        Me.clb_Periodo.MultiColumn = True
        Me.clb_Periodo.Name = "clb_Periodo"
        Me.clb_Periodo.Size = New System.Drawing.Size(85, 164)
        Me.clb_Periodo.TabIndex = 104
        '
        'lab_Periodo
        '
        Me.lab_Periodo.AutoSize = True
        Me.lab_Periodo.Enabled = False
        Me.lab_Periodo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Periodo.Location = New System.Drawing.Point(82, 7)
        Me.lab_Periodo.Name = "lab_Periodo"
        Me.lab_Periodo.Size = New System.Drawing.Size(178, 13)
        Me.lab_Periodo.TabIndex = 373
        Me.lab_Periodo.Text = "Periodicidade Valor Fixo - Contratos"
        '
        'pnl_Exibir_Todas_Filiais
        '
        Me.pnl_Exibir_Todas_Filiais.Controls.Add(Me.cmb_Exibir_Todas_Filiais)
        Me.pnl_Exibir_Todas_Filiais.Controls.Add(Me.lab_Exibir_Todas_Filiais)
        Me.pnl_Exibir_Todas_Filiais.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Todas_Filiais.Location = New System.Drawing.Point(0, 1912)
        Me.pnl_Exibir_Todas_Filiais.Name = "pnl_Exibir_Todas_Filiais"
        Me.pnl_Exibir_Todas_Filiais.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Exibir_Todas_Filiais.TabIndex = 124
        '
        'cmb_Exibir_Todas_Filiais
        '
        Me.cmb_Exibir_Todas_Filiais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Todas_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir_Todas_Filiais.FormattingEnabled = True
        Me.cmb_Exibir_Todas_Filiais.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Todas_Filiais.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Todas_Filiais.Name = "cmb_Exibir_Todas_Filiais"
        Me.cmb_Exibir_Todas_Filiais.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Todas_Filiais.TabIndex = 105
        '
        'lab_Exibir_Todas_Filiais
        '
        Me.lab_Exibir_Todas_Filiais.AutoSize = True
        Me.lab_Exibir_Todas_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Todas_Filiais.Location = New System.Drawing.Point(72, 6)
        Me.lab_Exibir_Todas_Filiais.Name = "lab_Exibir_Todas_Filiais"
        Me.lab_Exibir_Todas_Filiais.Size = New System.Drawing.Size(188, 13)
        Me.lab_Exibir_Todas_Filiais.TabIndex = 348
        Me.lab_Exibir_Todas_Filiais.Text = "Exibir Lançamentos de Todas as Filiais"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.pnl_Gerar_Dados_Gerenciais_Compra)
        Me.pnl_Principal.Controls.Add(Me.pnl_Serie_NF)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Outras_Notas)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Detalhamento_Contratos)
        Me.pnl_Principal.Controls.Add(Me.pnl_Agrupar_Estoque_Filiais)
        Me.pnl_Principal.Controls.Add(Me.pnl_Contrato_Ano_Reajuste)
        Me.pnl_Principal.Controls.Add(Me.pnl_Contrato_Mes_Reajuste)
        Me.pnl_Principal.Controls.Add(Me.pnl_Contrato_Numero)
        Me.pnl_Principal.Controls.Add(Me.pnl_Contrato_Alteracao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Todos_Contratos)
        Me.pnl_Principal.Controls.Add(Me.pnl_Classificacao_Produtos)
        Me.pnl_Principal.Controls.Add(Me.pnl_Validar_Data_Rec_Cheque)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Todas_Filiais)
        Me.pnl_Principal.Controls.Add(Me.pnl_Contrato_Fixo_Periodo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Data_Garantia)
        Me.pnl_Principal.Controls.Add(Me.pnlTabelaPromocao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Promocao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Contato)
        Me.pnl_Principal.Controls.Add(Me.pnl_Contrato)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Pedido)
        Me.pnl_Principal.Controls.Add(Me.pnl_Equipamento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Convenio_Empresa)
        Me.pnl_Principal.Controls.Add(Me.pnl_Departamento)
        Me.pnl_Principal.Controls.Add(Me.pnl_SubDepartamento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Atendimento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Obra)
        Me.pnl_Principal.Controls.Add(Me.pnl_NCM)
        Me.pnl_Principal.Controls.Add(Me.pnl_Funcionario)
        Me.pnl_Principal.Controls.Add(Me.pnl_Rota)
        Me.pnl_Principal.Controls.Add(Me.pnl_tomador_Frete)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidades_Ativas)
        Me.pnl_Principal.Controls.Add(Me.pnl_Status_Produto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Todos_Produtos)
        Me.pnl_Principal.Controls.Add(Me.pnl_UF_Prestacao_Servico)
        Me.pnl_Principal.Controls.Add(Me.pnl_UF)
        Me.pnl_Principal.Controls.Add(Me.pnl_OS_Agrupada)
        Me.pnl_Principal.Controls.Add(Me.pnl_Detalhar_Itens_Servicos)
        Me.pnl_Principal.Controls.Add(Me.pnl_Somente_Conferidos)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Cupom_Fiscal)
        Me.pnl_Principal.Controls.Add(Me.pnl_NrMelhor_Dia)
        Me.pnl_Principal.Controls.Add(Me.pnl_NrDocumento)
        Me.pnl_Principal.Controls.Add(Me.pnl_CFOP)
        Me.pnl_Principal.Controls.Add(Me.pnl_NrOrdemCarregamento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Vendedor_Indicador_Venda)
        Me.pnl_Principal.Controls.Add(Me.pnl_Classificacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Frete)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Embalagem)
        Me.pnl_Principal.Controls.Add(Me.pnl_Status_Situacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Item)
        Me.pnl_Principal.Controls.Add(Me.pnl_Fornecedor_Principal)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tecnico)
        Me.pnl_Principal.Controls.Add(Me.pnl_Impressora)
        Me.pnl_Principal.Controls.Add(Me.pnl_Localizacao_Estoque_Cadastro)
        Me.pnl_Principal.Controls.Add(Me.pnl_Status)
        Me.pnl_Principal.Controls.Add(Me.pnl_Veiculo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Grupo_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Marca_Equipamento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Marca)
        Me.pnl_Principal.Controls.Add(Me.pnl_Grupo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Estado)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cidade_Prestacao_Servico)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_SubGrupo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Servico)
        Me.pnl_Principal.Controls.Add(Me.pnl_Produto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Regiao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.pnl_Transportador)
        Me.pnl_Principal.Controls.Add(Me.pnl_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Carteira)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Pedido)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cabecalho)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 27)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1203, 835)
        Me.pnl_Principal.TabIndex = 1
        '
        'pnl_Gerar_Dados_Gerenciais_Compra
        '
        Me.pnl_Gerar_Dados_Gerenciais_Compra.Controls.Add(Me.lab_Gerar_Dados_Gerenciais_Compra)
        Me.pnl_Gerar_Dados_Gerenciais_Compra.Controls.Add(Me.cmb_Gerar_Dados_Gerenciais_Compra)
        Me.pnl_Gerar_Dados_Gerenciais_Compra.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Gerar_Dados_Gerenciais_Compra.Location = New System.Drawing.Point(0, 2378)
        Me.pnl_Gerar_Dados_Gerenciais_Compra.Name = "pnl_Gerar_Dados_Gerenciais_Compra"
        Me.pnl_Gerar_Dados_Gerenciais_Compra.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Gerar_Dados_Gerenciais_Compra.TabIndex = 147
        Me.pnl_Gerar_Dados_Gerenciais_Compra.Tag = "tag_Gerar_Dados_Gerenciais_Compra"
        '
        'lab_Gerar_Dados_Gerenciais_Compra
        '
        Me.lab_Gerar_Dados_Gerenciais_Compra.AutoSize = True
        Me.lab_Gerar_Dados_Gerenciais_Compra.Location = New System.Drawing.Point(53, 6)
        Me.lab_Gerar_Dados_Gerenciais_Compra.Name = "lab_Gerar_Dados_Gerenciais_Compra"
        Me.lab_Gerar_Dados_Gerenciais_Compra.Size = New System.Drawing.Size(206, 13)
        Me.lab_Gerar_Dados_Gerenciais_Compra.TabIndex = 106
        Me.lab_Gerar_Dados_Gerenciais_Compra.Tag = "tag_Gerar_Dados_Gerenciais_Compra"
        Me.lab_Gerar_Dados_Gerenciais_Compra.Text = "Gerar dados Gerenciais Compras/Estoque"
        '
        'cmb_Gerar_Dados_Gerenciais_Compra
        '
        Me.cmb_Gerar_Dados_Gerenciais_Compra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Dados_Gerenciais_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Gerar_Dados_Gerenciais_Compra.FormattingEnabled = True
        Me.cmb_Gerar_Dados_Gerenciais_Compra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Dados_Gerenciais_Compra.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Gerar_Dados_Gerenciais_Compra.Name = "cmb_Gerar_Dados_Gerenciais_Compra"
        Me.cmb_Gerar_Dados_Gerenciais_Compra.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Dados_Gerenciais_Compra.TabIndex = 105
        Me.cmb_Gerar_Dados_Gerenciais_Compra.Tag = "tag_Gerar_Dados_Gerenciais_Compra"
        '
        'pnl_Serie_NF
        '
        Me.pnl_Serie_NF.Controls.Add(Me.lbl_Serie_NF)
        Me.pnl_Serie_NF.Controls.Add(Me.btn_Serie_NF)
        Me.pnl_Serie_NF.Controls.Add(Me.txt_Serie_NF)
        Me.pnl_Serie_NF.Controls.Add(Me.lab_Serie_NF)
        Me.pnl_Serie_NF.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Serie_NF.Location = New System.Drawing.Point(0, 2354)
        Me.pnl_Serie_NF.Name = "pnl_Serie_NF"
        Me.pnl_Serie_NF.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Serie_NF.TabIndex = 146
        Me.pnl_Serie_NF.Tag = "tag_Serie_NF"
        '
        'lbl_Serie_NF
        '
        Me.lbl_Serie_NF.AutoSize = True
        Me.lbl_Serie_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_NF.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Serie_NF.Name = "lbl_Serie_NF"
        Me.lbl_Serie_NF.Size = New System.Drawing.Size(114, 13)
        Me.lbl_Serie_NF.TabIndex = 182
        Me.lbl_Serie_NF.Text = "SERIE NOTA FISCAL"
        '
        'btn_Serie_NF
        '
        Me.btn_Serie_NF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie_NF.Location = New System.Drawing.Point(332, 2)
        Me.btn_Serie_NF.Name = "btn_Serie_NF"
        Me.btn_Serie_NF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie_NF.TabIndex = 181
        Me.btn_Serie_NF.TabStop = False
        Me.btn_Serie_NF.Text = "..."
        Me.btn_Serie_NF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie_NF.UseVisualStyleBackColor = True
        '
        'txt_Serie_NF
        '
        Me.txt_Serie_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie_NF.Location = New System.Drawing.Point(272, 3)
        Me.txt_Serie_NF.MaxLength = 100
        Me.txt_Serie_NF.Name = "txt_Serie_NF"
        Me.txt_Serie_NF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie_NF.TabIndex = 308
        Me.txt_Serie_NF.Tag = ""
        '
        'lab_Serie_NF
        '
        Me.lab_Serie_NF.AutoSize = True
        Me.lab_Serie_NF.Location = New System.Drawing.Point(169, 6)
        Me.lab_Serie_NF.Name = "lab_Serie_NF"
        Me.lab_Serie_NF.Size = New System.Drawing.Size(90, 13)
        Me.lab_Serie_NF.TabIndex = 307
        Me.lab_Serie_NF.Text = "Série Nota Fiscal "
        '
        'pnl_Exibir_Outras_Notas
        '
        Me.pnl_Exibir_Outras_Notas.Controls.Add(Me.lab_Exibir_Outras_Notas)
        Me.pnl_Exibir_Outras_Notas.Controls.Add(Me.cmb_Exibir_Outras_Notas)
        Me.pnl_Exibir_Outras_Notas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Outras_Notas.Location = New System.Drawing.Point(0, 2330)
        Me.pnl_Exibir_Outras_Notas.Name = "pnl_Exibir_Outras_Notas"
        Me.pnl_Exibir_Outras_Notas.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Exibir_Outras_Notas.TabIndex = 144
        Me.pnl_Exibir_Outras_Notas.Tag = "tag_Exibir_Outras_Notas"
        '
        'lab_Exibir_Outras_Notas
        '
        Me.lab_Exibir_Outras_Notas.AutoSize = True
        Me.lab_Exibir_Outras_Notas.Location = New System.Drawing.Point(162, 6)
        Me.lab_Exibir_Outras_Notas.Name = "lab_Exibir_Outras_Notas"
        Me.lab_Exibir_Outras_Notas.Size = New System.Drawing.Size(97, 13)
        Me.lab_Exibir_Outras_Notas.TabIndex = 106
        Me.lab_Exibir_Outras_Notas.Text = "Exibir Outras Notas"
        '
        'cmb_Exibir_Outras_Notas
        '
        Me.cmb_Exibir_Outras_Notas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Outras_Notas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir_Outras_Notas.FormattingEnabled = True
        Me.cmb_Exibir_Outras_Notas.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Exibir_Outras_Notas.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Outras_Notas.Name = "cmb_Exibir_Outras_Notas"
        Me.cmb_Exibir_Outras_Notas.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Outras_Notas.TabIndex = 105
        '
        'pnl_Exibir_Detalhamento_Contratos
        '
        Me.pnl_Exibir_Detalhamento_Contratos.Controls.Add(Me.lab_Exibir_Detalhamento_Contrato)
        Me.pnl_Exibir_Detalhamento_Contratos.Controls.Add(Me.cmb_Exibir_Detalhamento_Contratos)
        Me.pnl_Exibir_Detalhamento_Contratos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Detalhamento_Contratos.Location = New System.Drawing.Point(0, 2306)
        Me.pnl_Exibir_Detalhamento_Contratos.Name = "pnl_Exibir_Detalhamento_Contratos"
        Me.pnl_Exibir_Detalhamento_Contratos.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Exibir_Detalhamento_Contratos.TabIndex = 142
        Me.pnl_Exibir_Detalhamento_Contratos.Tag = "tag_Detalhamento_Contratos"
        '
        'lab_Exibir_Detalhamento_Contrato
        '
        Me.lab_Exibir_Detalhamento_Contrato.AutoSize = True
        Me.lab_Exibir_Detalhamento_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Detalhamento_Contrato.Location = New System.Drawing.Point(95, 6)
        Me.lab_Exibir_Detalhamento_Contrato.Name = "lab_Exibir_Detalhamento_Contrato"
        Me.lab_Exibir_Detalhamento_Contrato.Size = New System.Drawing.Size(164, 13)
        Me.lab_Exibir_Detalhamento_Contrato.TabIndex = 350
        Me.lab_Exibir_Detalhamento_Contrato.Text = "Exibir Detalhamento do Contrato"
        '
        'cmb_Exibir_Detalhamento_Contratos
        '
        Me.cmb_Exibir_Detalhamento_Contratos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Detalhamento_Contratos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir_Detalhamento_Contratos.FormattingEnabled = True
        Me.cmb_Exibir_Detalhamento_Contratos.Items.AddRange(New Object() {"0 - Fixo", "1 - Variável", "2 - Todos"})
        Me.cmb_Exibir_Detalhamento_Contratos.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Detalhamento_Contratos.Name = "cmb_Exibir_Detalhamento_Contratos"
        Me.cmb_Exibir_Detalhamento_Contratos.Size = New System.Drawing.Size(138, 21)
        Me.cmb_Exibir_Detalhamento_Contratos.TabIndex = 105
        '
        'pnl_Agrupar_Estoque_Filiais
        '
        Me.pnl_Agrupar_Estoque_Filiais.Controls.Add(Me.cmb_Agrupar_Estoque_Filiais)
        Me.pnl_Agrupar_Estoque_Filiais.Controls.Add(Me.lab_Agrupar_Estoque_Filiais)
        Me.pnl_Agrupar_Estoque_Filiais.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Agrupar_Estoque_Filiais.Location = New System.Drawing.Point(0, 2282)
        Me.pnl_Agrupar_Estoque_Filiais.Name = "pnl_Agrupar_Estoque_Filiais"
        Me.pnl_Agrupar_Estoque_Filiais.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Agrupar_Estoque_Filiais.TabIndex = 140
        '
        'cmb_Agrupar_Estoque_Filiais
        '
        Me.cmb_Agrupar_Estoque_Filiais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Agrupar_Estoque_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Agrupar_Estoque_Filiais.FormattingEnabled = True
        Me.cmb_Agrupar_Estoque_Filiais.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Agrupar_Estoque_Filiais.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Agrupar_Estoque_Filiais.Name = "cmb_Agrupar_Estoque_Filiais"
        Me.cmb_Agrupar_Estoque_Filiais.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Agrupar_Estoque_Filiais.TabIndex = 105
        '
        'lab_Agrupar_Estoque_Filiais
        '
        Me.lab_Agrupar_Estoque_Filiais.AutoSize = True
        Me.lab_Agrupar_Estoque_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Agrupar_Estoque_Filiais.Location = New System.Drawing.Point(128, 6)
        Me.lab_Agrupar_Estoque_Filiais.Name = "lab_Agrupar_Estoque_Filiais"
        Me.lab_Agrupar_Estoque_Filiais.Size = New System.Drawing.Size(131, 13)
        Me.lab_Agrupar_Estoque_Filiais.TabIndex = 348
        Me.lab_Agrupar_Estoque_Filiais.Text = "Agrupar Estoque de Filiais"
        '
        'pnl_Contrato_Ano_Reajuste
        '
        Me.pnl_Contrato_Ano_Reajuste.Controls.Add(Me.txt_Ano_Reajuste_Contrato)
        Me.pnl_Contrato_Ano_Reajuste.Controls.Add(Me.Label12)
        Me.pnl_Contrato_Ano_Reajuste.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Contrato_Ano_Reajuste.Location = New System.Drawing.Point(0, 2258)
        Me.pnl_Contrato_Ano_Reajuste.Name = "pnl_Contrato_Ano_Reajuste"
        Me.pnl_Contrato_Ano_Reajuste.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Contrato_Ano_Reajuste.TabIndex = 138
        Me.pnl_Contrato_Ano_Reajuste.Tag = "tag_ano_reajuste_contrato_alteracao"
        '
        'txt_Ano_Reajuste_Contrato
        '
        Me.txt_Ano_Reajuste_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ano_Reajuste_Contrato.Location = New System.Drawing.Point(272, 3)
        Me.txt_Ano_Reajuste_Contrato.MaxLength = 100
        Me.txt_Ano_Reajuste_Contrato.Name = "txt_Ano_Reajuste_Contrato"
        Me.txt_Ano_Reajuste_Contrato.Size = New System.Drawing.Size(193, 21)
        Me.txt_Ano_Reajuste_Contrato.TabIndex = 96
        Me.txt_Ano_Reajuste_Contrato.Tag = "tag_ano_reajuste_contrato_alteracao"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(141, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(118, 13)
        Me.Label12.TabIndex = 306
        Me.Label12.Tag = "tag_ano_reajuste_contrato_alteracao"
        Me.Label12.Text = "Ano Reajuste Contrato"
        '
        'pnl_Contrato_Mes_Reajuste
        '
        Me.pnl_Contrato_Mes_Reajuste.Controls.Add(Me.clb_Periodo_Reajuste)
        Me.pnl_Contrato_Mes_Reajuste.Controls.Add(Me.lab_Periodo_Reajuste)
        Me.pnl_Contrato_Mes_Reajuste.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Contrato_Mes_Reajuste.Location = New System.Drawing.Point(0, 2056)
        Me.pnl_Contrato_Mes_Reajuste.Name = "pnl_Contrato_Mes_Reajuste"
        Me.pnl_Contrato_Mes_Reajuste.Size = New System.Drawing.Size(1186, 202)
        Me.pnl_Contrato_Mes_Reajuste.TabIndex = 136
        Me.pnl_Contrato_Mes_Reajuste.Tag = "tag_mes_reajuste_contratos"
        '
        'clb_Periodo_Reajuste
        '
        Me.clb_Periodo_Reajuste.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.clb_Periodo_Reajuste.ColumnWidth = 90
        Me.clb_Periodo_Reajuste.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.clb_Periodo_Reajuste.FormattingEnabled = True
        Me.clb_Periodo_Reajuste.Items.AddRange(New Object() {"Janeiro", "Fevereiro", "Março", "Abril", "Maio", "Junho", "Julho", "Agosto", "Setembro", "Outubro", "Novembro", "Dezembro"})
        Me.clb_Periodo_Reajuste.Location = New System.Drawing.Point(272, 3)
        Me.clb_Periodo_Reajuste.MultiColumn = True
        Me.clb_Periodo_Reajuste.Name = "clb_Periodo_Reajuste"
        Me.clb_Periodo_Reajuste.Size = New System.Drawing.Size(85, 164)
        Me.clb_Periodo_Reajuste.TabIndex = 104
        '
        'lab_Periodo_Reajuste
        '
        Me.lab_Periodo_Reajuste.AutoSize = True
        Me.lab_Periodo_Reajuste.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Periodo_Reajuste.Location = New System.Drawing.Point(129, 7)
        Me.lab_Periodo_Reajuste.Name = "lab_Periodo_Reajuste"
        Me.lab_Periodo_Reajuste.Size = New System.Drawing.Size(130, 13)
        Me.lab_Periodo_Reajuste.TabIndex = 373
        Me.lab_Periodo_Reajuste.Text = "Mês Reajuste - Contratos"
        '
        'pnl_Contrato_Numero
        '
        Me.pnl_Contrato_Numero.Controls.Add(Me.txt_Nro_Contrato)
        Me.pnl_Contrato_Numero.Controls.Add(Me.Label11)
        Me.pnl_Contrato_Numero.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Contrato_Numero.Location = New System.Drawing.Point(0, 2032)
        Me.pnl_Contrato_Numero.Name = "pnl_Contrato_Numero"
        Me.pnl_Contrato_Numero.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Contrato_Numero.TabIndex = 134
        Me.pnl_Contrato_Numero.Tag = "tag_nro_contrato_alteracao"
        '
        'txt_Nro_Contrato
        '
        Me.txt_Nro_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nro_Contrato.Location = New System.Drawing.Point(272, 3)
        Me.txt_Nro_Contrato.MaxLength = 100
        Me.txt_Nro_Contrato.Name = "txt_Nro_Contrato"
        Me.txt_Nro_Contrato.Size = New System.Drawing.Size(191, 21)
        Me.txt_Nro_Contrato.TabIndex = 96
        Me.txt_Nro_Contrato.Tag = "tag_nro_contrato_alteracao"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(154, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(105, 13)
        Me.Label11.TabIndex = 306
        Me.Label11.Tag = "tag_nro_contrato_alteracao"
        Me.Label11.Text = "Número do Contrato"
        '
        'pnl_Contrato_Alteracao
        '
        Me.pnl_Contrato_Alteracao.Controls.Add(Me.txt_Contrato_Alteracao)
        Me.pnl_Contrato_Alteracao.Controls.Add(Me.btn_Contrato_Alteracao)
        Me.pnl_Contrato_Alteracao.Controls.Add(Me.Label10)
        Me.pnl_Contrato_Alteracao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Contrato_Alteracao.Location = New System.Drawing.Point(0, 2008)
        Me.pnl_Contrato_Alteracao.Name = "pnl_Contrato_Alteracao"
        Me.pnl_Contrato_Alteracao.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Contrato_Alteracao.TabIndex = 132
        Me.pnl_Contrato_Alteracao.Tag = "tag_contrato_alteracao"
        '
        'txt_Contrato_Alteracao
        '
        Me.txt_Contrato_Alteracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contrato_Alteracao.Location = New System.Drawing.Point(272, 2)
        Me.txt_Contrato_Alteracao.MaxLength = 100
        Me.txt_Contrato_Alteracao.Name = "txt_Contrato_Alteracao"
        Me.txt_Contrato_Alteracao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Contrato_Alteracao.TabIndex = 307
        Me.txt_Contrato_Alteracao.Tag = "tag_contrato_alteracao"
        Me.txt_Contrato_Alteracao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Contrato_Alteracao
        '
        Me.btn_Contrato_Alteracao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Contrato_Alteracao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Contrato_Alteracao.Name = "btn_Contrato_Alteracao"
        Me.btn_Contrato_Alteracao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Contrato_Alteracao.TabIndex = 97
        Me.btn_Contrato_Alteracao.TabStop = False
        Me.btn_Contrato_Alteracao.Tag = "tag_contrato_alteracao"
        Me.btn_Contrato_Alteracao.Text = "..."
        Me.btn_Contrato_Alteracao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Contrato_Alteracao.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(209, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 306
        Me.Label10.Tag = "tag_contrato_alteracao"
        Me.Label10.Text = "Contrato"
        '
        'pnl_Exibir_Todos_Contratos
        '
        Me.pnl_Exibir_Todos_Contratos.Controls.Add(Me.cmb_Exibir_Todos_Contratos)
        Me.pnl_Exibir_Todos_Contratos.Controls.Add(Me.lab_Exibir_Todos_Contratos)
        Me.pnl_Exibir_Todos_Contratos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Todos_Contratos.Location = New System.Drawing.Point(0, 1984)
        Me.pnl_Exibir_Todos_Contratos.Name = "pnl_Exibir_Todos_Contratos"
        Me.pnl_Exibir_Todos_Contratos.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Exibir_Todos_Contratos.TabIndex = 130
        '
        'cmb_Exibir_Todos_Contratos
        '
        Me.cmb_Exibir_Todos_Contratos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Todos_Contratos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir_Todos_Contratos.FormattingEnabled = True
        Me.cmb_Exibir_Todos_Contratos.Items.AddRange(New Object() {"0 - Todos", "1 - Ativo", "2 - Inativo"})
        Me.cmb_Exibir_Todos_Contratos.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Todos_Contratos.Name = "cmb_Exibir_Todos_Contratos"
        Me.cmb_Exibir_Todos_Contratos.Size = New System.Drawing.Size(138, 21)
        Me.cmb_Exibir_Todos_Contratos.TabIndex = 105
        '
        'lab_Exibir_Todos_Contratos
        '
        Me.lab_Exibir_Todos_Contratos.AutoSize = True
        Me.lab_Exibir_Todos_Contratos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Todos_Contratos.Location = New System.Drawing.Point(180, 6)
        Me.lab_Exibir_Todos_Contratos.Name = "lab_Exibir_Todos_Contratos"
        Me.lab_Exibir_Todos_Contratos.Size = New System.Drawing.Size(79, 13)
        Me.lab_Exibir_Todos_Contratos.TabIndex = 348
        Me.lab_Exibir_Todos_Contratos.Text = "Exibir Contrato"
        '
        'pnl_Classificacao_Produtos
        '
        Me.pnl_Classificacao_Produtos.Controls.Add(Me.txt_Classificacao_Material)
        Me.pnl_Classificacao_Produtos.Controls.Add(Me.lbl_Classificacao_Material)
        Me.pnl_Classificacao_Produtos.Controls.Add(Me.btn_Classificacao_Material)
        Me.pnl_Classificacao_Produtos.Controls.Add(Me.lab_Classificacao_Material)
        Me.pnl_Classificacao_Produtos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Classificacao_Produtos.Location = New System.Drawing.Point(0, 1960)
        Me.pnl_Classificacao_Produtos.Name = "pnl_Classificacao_Produtos"
        Me.pnl_Classificacao_Produtos.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Classificacao_Produtos.TabIndex = 128
        '
        'txt_Classificacao_Material
        '
        Me.txt_Classificacao_Material.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao_Material.Location = New System.Drawing.Point(272, 3)
        Me.txt_Classificacao_Material.MaxLength = 9
        Me.txt_Classificacao_Material.Name = "txt_Classificacao_Material"
        Me.txt_Classificacao_Material.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao_Material.TabIndex = 74
        Me.txt_Classificacao_Material.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Classificacao_Material
        '
        Me.lbl_Classificacao_Material.AutoSize = True
        Me.lbl_Classificacao_Material.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao_Material.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Classificacao_Material.Name = "lbl_Classificacao_Material"
        Me.lbl_Classificacao_Material.Size = New System.Drawing.Size(157, 13)
        Me.lbl_Classificacao_Material.TabIndex = 167
        Me.lbl_Classificacao_Material.Text = "CLASSIFICACAO MATERIAL"
        '
        'btn_Classificacao_Material
        '
        Me.btn_Classificacao_Material.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao_Material.Location = New System.Drawing.Point(332, 2)
        Me.btn_Classificacao_Material.Name = "btn_Classificacao_Material"
        Me.btn_Classificacao_Material.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao_Material.TabIndex = 21
        Me.btn_Classificacao_Material.Text = "..."
        Me.btn_Classificacao_Material.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Classificacao_Material.UseVisualStyleBackColor = True
        '
        'lab_Classificacao_Material
        '
        Me.lab_Classificacao_Material.AutoSize = True
        Me.lab_Classificacao_Material.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Classificacao_Material.Location = New System.Drawing.Point(150, 7)
        Me.lab_Classificacao_Material.Name = "lab_Classificacao_Material"
        Me.lab_Classificacao_Material.Size = New System.Drawing.Size(109, 13)
        Me.lab_Classificacao_Material.TabIndex = 166
        Me.lab_Classificacao_Material.Text = "Classificação Material"
        '
        'pnl_Validar_Data_Rec_Cheque
        '
        Me.pnl_Validar_Data_Rec_Cheque.Controls.Add(Me.cmb_Validar_Data_Rec_Cheque)
        Me.pnl_Validar_Data_Rec_Cheque.Controls.Add(Me.Label8)
        Me.pnl_Validar_Data_Rec_Cheque.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Validar_Data_Rec_Cheque.Location = New System.Drawing.Point(0, 1936)
        Me.pnl_Validar_Data_Rec_Cheque.Name = "pnl_Validar_Data_Rec_Cheque"
        Me.pnl_Validar_Data_Rec_Cheque.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Validar_Data_Rec_Cheque.TabIndex = 126
        '
        'cmb_Validar_Data_Rec_Cheque
        '
        Me.cmb_Validar_Data_Rec_Cheque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Data_Rec_Cheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Validar_Data_Rec_Cheque.FormattingEnabled = True
        Me.cmb_Validar_Data_Rec_Cheque.Items.AddRange(New Object() {"0 - Padrão", "1 - Data Baixa Título", "2 - Data Baixa Cheque", "3 - Títulos Moeda/Cheques Baixados"})
        Me.cmb_Validar_Data_Rec_Cheque.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Validar_Data_Rec_Cheque.Name = "cmb_Validar_Data_Rec_Cheque"
        Me.cmb_Validar_Data_Rec_Cheque.Size = New System.Drawing.Size(193, 21)
        Me.cmb_Validar_Data_Rec_Cheque.TabIndex = 73
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(90, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(170, 13)
        Me.Label8.TabIndex = 338
        Me.Label8.Text = "Validar Data Recebimento Cheque"
        '
        'pnl_Data_Garantia
        '
        Me.pnl_Data_Garantia.Controls.Add(Me.txt_DataGarantia_Final)
        Me.pnl_Data_Garantia.Controls.Add(Me.txt_DataGarantia_Inicial)
        Me.pnl_Data_Garantia.Controls.Add(Me.Label5)
        Me.pnl_Data_Garantia.Controls.Add(Me.lab_DataGarantia_Inicial_Final)
        Me.pnl_Data_Garantia.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Data_Garantia.Location = New System.Drawing.Point(0, 1686)
        Me.pnl_Data_Garantia.Name = "pnl_Data_Garantia"
        Me.pnl_Data_Garantia.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Data_Garantia.TabIndex = 120
        '
        'txt_DataGarantia_Final
        '
        Me.txt_DataGarantia_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DataGarantia_Final.Location = New System.Drawing.Point(377, 3)
        Me.txt_DataGarantia_Final.MaxLength = 10
        Me.txt_DataGarantia_Final.Name = "txt_DataGarantia_Final"
        Me.txt_DataGarantia_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DataGarantia_Final.TabIndex = 103
        Me.txt_DataGarantia_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DataGarantia_Inicial
        '
        Me.txt_DataGarantia_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DataGarantia_Inicial.Location = New System.Drawing.Point(272, 3)
        Me.txt_DataGarantia_Inicial.MaxLength = 10
        Me.txt_DataGarantia_Inicial.Name = "txt_DataGarantia_Inicial"
        Me.txt_DataGarantia_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DataGarantia_Inicial.TabIndex = 102
        Me.txt_DataGarantia_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(362, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 373
        Me.Label5.Text = "à"
        '
        'lab_DataGarantia_Inicial_Final
        '
        Me.lab_DataGarantia_Inicial_Final.AutoSize = True
        Me.lab_DataGarantia_Inicial_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DataGarantia_Inicial_Final.Location = New System.Drawing.Point(185, 7)
        Me.lab_DataGarantia_Inicial_Final.Name = "lab_DataGarantia_Inicial_Final"
        Me.lab_DataGarantia_Inicial_Final.Size = New System.Drawing.Size(74, 13)
        Me.lab_DataGarantia_Inicial_Final.TabIndex = 372
        Me.lab_DataGarantia_Inicial_Final.Text = "Data Garantia"
        '
        'pnlTabelaPromocao
        '
        Me.pnlTabelaPromocao.Controls.Add(Me.lblDescricaoTabelaPreco)
        Me.pnlTabelaPromocao.Controls.Add(Me.btnTabelaPreco)
        Me.pnlTabelaPromocao.Controls.Add(Me.txtTabelaPreco)
        Me.pnlTabelaPromocao.Controls.Add(Me.Label14)
        Me.pnlTabelaPromocao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTabelaPromocao.Location = New System.Drawing.Point(0, 1662)
        Me.pnlTabelaPromocao.Name = "pnlTabelaPromocao"
        Me.pnlTabelaPromocao.Size = New System.Drawing.Size(1186, 24)
        Me.pnlTabelaPromocao.TabIndex = 375
        '
        'lblDescricaoTabelaPreco
        '
        Me.lblDescricaoTabelaPreco.AutoSize = True
        Me.lblDescricaoTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricaoTabelaPreco.Location = New System.Drawing.Point(363, 8)
        Me.lblDescricaoTabelaPreco.Name = "lblDescricaoTabelaPreco"
        Me.lblDescricaoTabelaPreco.Size = New System.Drawing.Size(88, 13)
        Me.lblDescricaoTabelaPreco.TabIndex = 365
        Me.lblDescricaoTabelaPreco.Tag = ""
        Me.lblDescricaoTabelaPreco.Text = "TABELA PREÇO"
        '
        'btnTabelaPreco
        '
        Me.btnTabelaPreco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaPreco.Location = New System.Drawing.Point(332, 2)
        Me.btnTabelaPreco.Name = "btnTabelaPreco"
        Me.btnTabelaPreco.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaPreco.TabIndex = 101
        Me.btnTabelaPreco.Tag = "tag_Preco"
        Me.btnTabelaPreco.Text = "..."
        Me.btnTabelaPreco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaPreco.UseVisualStyleBackColor = True
        '
        'txtTabelaPreco
        '
        Me.txtTabelaPreco.BackColor = System.Drawing.SystemColors.Window
        Me.txtTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaPreco.Location = New System.Drawing.Point(272, 3)
        Me.txtTabelaPreco.MaxLength = 9
        Me.txtTabelaPreco.Name = "txtTabelaPreco"
        Me.txtTabelaPreco.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaPreco.TabIndex = 100
        Me.txtTabelaPreco.Tag = "tag_Preco"
        Me.txtTabelaPreco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(175, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 13)
        Me.Label14.TabIndex = 364
        Me.Label14.Tag = ""
        Me.Label14.Text = "Tabela de Preço"
        '
        'pnl_Promocao
        '
        Me.pnl_Promocao.Controls.Add(Me.btn_Promocao)
        Me.pnl_Promocao.Controls.Add(Me.txt_Promocao)
        Me.pnl_Promocao.Controls.Add(Me.Label7)
        Me.pnl_Promocao.Controls.Add(Me.lbl_Promocao)
        Me.pnl_Promocao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Promocao.Location = New System.Drawing.Point(0, 1638)
        Me.pnl_Promocao.Name = "pnl_Promocao"
        Me.pnl_Promocao.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Promocao.TabIndex = 118
        '
        'btn_Promocao
        '
        Me.btn_Promocao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Promocao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Promocao.Name = "btn_Promocao"
        Me.btn_Promocao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Promocao.TabIndex = 101
        Me.btn_Promocao.Tag = "tag_Promocao"
        Me.btn_Promocao.Text = "..."
        Me.btn_Promocao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Promocao.UseVisualStyleBackColor = True
        '
        'txt_Promocao
        '
        Me.txt_Promocao.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Promocao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Promocao.MaxLength = 9
        Me.txt_Promocao.Name = "txt_Promocao"
        Me.txt_Promocao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Promocao.TabIndex = 100
        Me.txt_Promocao.Tag = "tag_Promocao"
        Me.txt_Promocao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(99, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 13)
        Me.Label7.TabIndex = 364
        Me.Label7.Tag = "tag_Promocao"
        Me.Label7.Text = "Código da Campanha/Promoção"
        '
        'lbl_Promocao
        '
        Me.lbl_Promocao.AutoSize = True
        Me.lbl_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Promocao.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Promocao.Name = "lbl_Promocao"
        Me.lbl_Promocao.Size = New System.Drawing.Size(124, 13)
        Me.lbl_Promocao.TabIndex = 363
        Me.lbl_Promocao.Tag = ""
        Me.lbl_Promocao.Text = "NOME DA PROMOCAO"
        '
        'pnl_Contato
        '
        Me.pnl_Contato.Controls.Add(Me.lbl_Contato)
        Me.pnl_Contato.Controls.Add(Me.btn_Contato)
        Me.pnl_Contato.Controls.Add(Me.txt_Contato)
        Me.pnl_Contato.Controls.Add(Me.Label33)
        Me.pnl_Contato.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Contato.Location = New System.Drawing.Point(0, 1614)
        Me.pnl_Contato.Name = "pnl_Contato"
        Me.pnl_Contato.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Contato.TabIndex = 116
        Me.pnl_Contato.Tag = "tag_Contato"
        '
        'lbl_Contato
        '
        Me.lbl_Contato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Contato.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Contato.Name = "lbl_Contato"
        Me.lbl_Contato.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Contato.TabIndex = 268
        Me.lbl_Contato.Text = "CONTATO"
        '
        'btn_Contato
        '
        Me.btn_Contato.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Contato.Location = New System.Drawing.Point(332, 2)
        Me.btn_Contato.Name = "btn_Contato"
        Me.btn_Contato.Size = New System.Drawing.Size(25, 23)
        Me.btn_Contato.TabIndex = 99
        Me.btn_Contato.TabStop = False
        Me.btn_Contato.Tag = "tag_Contato"
        Me.btn_Contato.Text = "..."
        Me.btn_Contato.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Contato.UseVisualStyleBackColor = True
        '
        'txt_Contato
        '
        Me.txt_Contato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contato.Location = New System.Drawing.Point(272, 3)
        Me.txt_Contato.MaxLength = 100
        Me.txt_Contato.Name = "txt_Contato"
        Me.txt_Contato.Size = New System.Drawing.Size(60, 21)
        Me.txt_Contato.TabIndex = 98
        Me.txt_Contato.Tag = "tag_Contato"
        Me.txt_Contato.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(214, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(46, 13)
        Me.Label33.TabIndex = 106
        Me.Label33.Tag = "tag_Contato"
        Me.Label33.Text = "Contato"
        '
        'pnl_Contrato
        '
        Me.pnl_Contrato.Controls.Add(Me.btn_Contratos)
        Me.pnl_Contrato.Controls.Add(Me.txt_Contratos)
        Me.pnl_Contrato.Controls.Add(Me.lab_Contratos)
        Me.pnl_Contrato.Controls.Add(Me.lab_Contratos_Informacao)
        Me.pnl_Contrato.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Contrato.Location = New System.Drawing.Point(0, 1590)
        Me.pnl_Contrato.Name = "pnl_Contrato"
        Me.pnl_Contrato.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Contrato.TabIndex = 114
        Me.pnl_Contrato.Tag = "tag_filiais"
        '
        'btn_Contratos
        '
        Me.btn_Contratos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Contratos.Location = New System.Drawing.Point(332, 2)
        Me.btn_Contratos.Name = "btn_Contratos"
        Me.btn_Contratos.Size = New System.Drawing.Size(25, 23)
        Me.btn_Contratos.TabIndex = 97
        Me.btn_Contratos.TabStop = False
        Me.btn_Contratos.Tag = "tag_Tipo_Pedido"
        Me.btn_Contratos.Text = "..."
        Me.btn_Contratos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Contratos.UseVisualStyleBackColor = True
        '
        'txt_Contratos
        '
        Me.txt_Contratos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contratos.Location = New System.Drawing.Point(272, 3)
        Me.txt_Contratos.MaxLength = 100
        Me.txt_Contratos.Name = "txt_Contratos"
        Me.txt_Contratos.Size = New System.Drawing.Size(60, 21)
        Me.txt_Contratos.TabIndex = 96
        Me.txt_Contratos.Tag = "tag_filiais"
        '
        'lab_Contratos
        '
        Me.lab_Contratos.AutoSize = True
        Me.lab_Contratos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Contratos.Location = New System.Drawing.Point(205, 7)
        Me.lab_Contratos.Name = "lab_Contratos"
        Me.lab_Contratos.Size = New System.Drawing.Size(55, 13)
        Me.lab_Contratos.TabIndex = 306
        Me.lab_Contratos.Tag = "tag_filiais"
        Me.lab_Contratos.Text = "Contratos"
        '
        'lab_Contratos_Informacao
        '
        Me.lab_Contratos_Informacao.AutoSize = True
        Me.lab_Contratos_Informacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Contratos_Informacao.Location = New System.Drawing.Point(363, 7)
        Me.lab_Contratos_Informacao.Name = "lab_Contratos_Informacao"
        Me.lab_Contratos_Informacao.Size = New System.Drawing.Size(566, 13)
        Me.lab_Contratos_Informacao.TabIndex = 89
        Me.lab_Contratos_Informacao.Tag = ""
        Me.lab_Contratos_Informacao.Text = "Exemplo: Informar o Código do Contrato. Para mais de um Contrato Utilizar (Código " &
    "separado por ;). Exemplo: 1;2;3"
        '
        'pnl_Tipo_Pedido
        '
        Me.pnl_Tipo_Pedido.Controls.Add(Me.txt_Tipo_Pedido)
        Me.pnl_Tipo_Pedido.Controls.Add(Me.btn_Tipo_Pedido)
        Me.pnl_Tipo_Pedido.Controls.Add(Me.lbl_Tipo_Pedido)
        Me.pnl_Tipo_Pedido.Controls.Add(Me.lab_Tipo_Pedido)
        Me.pnl_Tipo_Pedido.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Pedido.Location = New System.Drawing.Point(0, 1566)
        Me.pnl_Tipo_Pedido.Name = "pnl_Tipo_Pedido"
        Me.pnl_Tipo_Pedido.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Tipo_Pedido.TabIndex = 112
        Me.pnl_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        '
        'txt_Tipo_Pedido
        '
        Me.txt_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Pedido.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Pedido.MaxLength = 10
        Me.txt_Tipo_Pedido.Name = "txt_Tipo_Pedido"
        Me.txt_Tipo_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Pedido.TabIndex = 94
        Me.txt_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        Me.txt_Tipo_Pedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Tipo_Pedido
        '
        Me.btn_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Pedido.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo_Pedido.Name = "btn_Tipo_Pedido"
        Me.btn_Tipo_Pedido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Pedido.TabIndex = 95
        Me.btn_Tipo_Pedido.TabStop = False
        Me.btn_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        Me.btn_Tipo_Pedido.Text = "..."
        Me.btn_Tipo_Pedido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Pedido.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Pedido
        '
        Me.lbl_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Pedido.Location = New System.Drawing.Point(358, 7)
        Me.lbl_Tipo_Pedido.Name = "lbl_Tipo_Pedido"
        Me.lbl_Tipo_Pedido.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Tipo_Pedido.TabIndex = 267
        Me.lbl_Tipo_Pedido.Text = "TIPO DE PEDIDO"
        '
        'lab_Tipo_Pedido
        '
        Me.lab_Tipo_Pedido.AutoSize = True
        Me.lab_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo_Pedido.Location = New System.Drawing.Point(183, 7)
        Me.lab_Tipo_Pedido.Name = "lab_Tipo_Pedido"
        Me.lab_Tipo_Pedido.Size = New System.Drawing.Size(77, 13)
        Me.lab_Tipo_Pedido.TabIndex = 268
        Me.lab_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        Me.lab_Tipo_Pedido.Text = "Tipo de Pedido"
        '
        'pnl_Equipamento
        '
        Me.pnl_Equipamento.Controls.Add(Me.lbl_Equipamento)
        Me.pnl_Equipamento.Controls.Add(Me.btn_Equipamento)
        Me.pnl_Equipamento.Controls.Add(Me.lab_Equipamento)
        Me.pnl_Equipamento.Controls.Add(Me.txt_Equipamento)
        Me.pnl_Equipamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Equipamento.Location = New System.Drawing.Point(0, 1542)
        Me.pnl_Equipamento.Name = "pnl_Equipamento"
        Me.pnl_Equipamento.Size = New System.Drawing.Size(1186, 24)
        Me.pnl_Equipamento.TabIndex = 110
        Me.pnl_Equipamento.Tag = ""
        '
        'lbl_Equipamento
        '
        Me.lbl_Equipamento.AutoSize = True
        Me.lbl_Equipamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Equipamento.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Equipamento.Name = "lbl_Equipamento"
        Me.lbl_Equipamento.Size = New System.Drawing.Size(87, 13)
        Me.lbl_Equipamento.TabIndex = 285
        Me.lbl_Equipamento.Tag = ""
        Me.lbl_Equipamento.Text = "EQUIPAMENTO"
        '
        'btn_Equipamento
        '
        Me.btn_Equipamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Equipamento.Location = New System.Drawing.Point(332, 2)
        Me.btn_Equipamento.Name = "btn_Equipamento"
        Me.btn_Equipamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Equipamento.TabIndex = 93
        Me.btn_Equipamento.TabStop = False
    End Sub

End Class
