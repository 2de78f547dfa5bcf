Partial Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        btn_Equipamento.Tag = ""
        btn_Equipamento.Text = "..."
        btn_Equipamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Equipamento.UseVisualStyleBackColor = True
        '
        'lab_Equipamento
        '
        lab_Equipamento.AutoSize = True
        lab_Equipamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lab_Equipamento.Location = New System.Drawing.Point(191, 7)
        lab_Equipamento.Name = "lab_Equipamento"
        lab_Equipamento.Size = New System.Drawing.Size(69, 13)
        lab_Equipamento.TabIndex = 284
        lab_Equipamento.Tag = ""
        lab_Equipamento.Text = "Equipamento"
        '
        'txt_Equipamento
        '
        txt_Equipamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Equipamento.Location = New System.Drawing.Point(272, 3)
        txt_Equipamento.MaxLength = 10
        txt_Equipamento.Name = "txt_Equipamento"
        txt_Equipamento.Size = New System.Drawing.Size(60, 21)
        txt_Equipamento.TabIndex = 92
        txt_Equipamento.Tag = ""
        txt_Equipamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Status_Produto
        '
        pnl_Status_Produto.Controls.Add(Me.cmb_Status_Produto)
        pnl_Status_Produto.Controls.Add(Me.lab_Status_Produto)
        pnl_Status_Produto.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Status_Produto.Location = New System.Drawing.Point(0, 1254)
        pnl_Status_Produto.Name = "pnl_Status_Produto"
        pnl_Status_Produto.Size = New System.Drawing.Size(1186, 24)
        pnl_Status_Produto.TabIndex = 88
        '
        'cmb_Status_Produto
        '
        cmb_Status_Produto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_Status_Produto.FormattingEnabled = True
        cmb_Status_Produto.Items.AddRange(New Object() {"Todos", "Ativos", "Inativos"})
        cmb_Status_Produto.Location = New System.Drawing.Point(272, 3)
        cmb_Status_Produto.Name = "cmb_Status_Produto"
        cmb_Status_Produto.Size = New System.Drawing.Size(86, 21)
        cmb_Status_Produto.TabIndex = 49
        '
        'lab_Status_Produto
        '
        lab_Status_Produto.AutoSize = True
        lab_Status_Produto.Location = New System.Drawing.Point(168, 7)
        lab_Status_Produto.Name = "lab_Status_Produto"
        lab_Status_Produto.Size = New System.Drawing.Size(92, 13)
        lab_Status_Produto.TabIndex = 312
        lab_Status_Produto.Text = "Status do Produto"
        '
        'pnl_Estado
        '
        pnl_Estado.Controls.Add(Me.txt_Estado)
        pnl_Estado.Controls.Add(Me.lbl_Estado)
        pnl_Estado.Controls.Add(Me.btn_Estado)
        pnl_Estado.Controls.Add(Me.label_Estado)
        pnl_Estado.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Estado.Location = New System.Drawing.Point(0, 534)
        pnl_Estado.Name = "pnl_Estado"
        pnl_Estado.Size = New System.Drawing.Size(1186, 24)
        pnl_Estado.TabIndex = 28
        '
        'txt_Estado
        '
        txt_Estado.Font = New System.Drawing.Font("Tahoma", 8.25!)
        txt_Estado.Location = New System.Drawing.Point(272, 3)
        txt_Estado.Name = "txt_Estado"
        txt_Estado.Size = New System.Drawing.Size(60, 21)
        txt_Estado.TabIndex = 20
        txt_Estado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Estado
        '
        lbl_Estado.AutoSize = True
        lbl_Estado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Estado.Location = New System.Drawing.Point(359, 7)
        lbl_Estado.Name = "lbl_Estado"
        lbl_Estado.Size = New System.Drawing.Size(51, 13)
        lbl_Estado.TabIndex = 134
        lbl_Estado.Text = "ESTADO"
        '
        'btn_Estado
        '
        btn_Estado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Estado.Location = New System.Drawing.Point(332, 2)
        btn_Estado.Name = "btn_Estado"
        btn_Estado.Size = New System.Drawing.Size(25, 23)
        btn_Estado.TabIndex = 21
        btn_Estado.Text = "..."
        btn_Estado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Estado.UseVisualStyleBackColor = True
        '
        'label_Estado
        '
        label_Estado.AutoSize = True
        label_Estado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        label_Estado.Location = New System.Drawing.Point(220, 7)
        label_Estado.Name = "label_Estado"
        label_Estado.Size = New System.Drawing.Size(40, 13)
        label_Estado.TabIndex = 133
        label_Estado.Text = "Estado"
        '
        'pnl_Entidade
        '
        pnl_Entidade.Controls.Add(Me.txt_Entidade)
        pnl_Entidade.Controls.Add(Me.lab_Entidade)
        pnl_Entidade.Controls.Add(Me.btn_Entidade)
        pnl_Entidade.Controls.Add(Me.lbl_Entidade)
        pnl_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Entidade.Location = New System.Drawing.Point(0, 270)
        pnl_Entidade.Name = "pnl_Entidade"
        pnl_Entidade.Size = New System.Drawing.Size(1186, 24)
        pnl_Entidade.TabIndex = 6
        '
        'txt_Entidade
        '
        txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txt_Entidade.Location = New System.Drawing.Point(272, 3)
        txt_Entidade.Name = "txt_Entidade"
        txt_Entidade.Size = New System.Drawing.Size(60, 21)
        txt_Entidade.TabIndex = 4
        txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Entidade
        '
        lab_Entidade.AutoSize = True
        lab_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lab_Entidade.Location = New System.Drawing.Point(211, 7)
        lab_Entidade.Name = "lab_Entidade"
        lab_Entidade.Size = New System.Drawing.Size(49, 13)
        lab_Entidade.TabIndex = 101
        lab_Entidade.Text = "Entidade"
        '
        'btn_Entidade
        '
        btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btn_Entidade.Location = New System.Drawing.Point(332, 2)
        btn_Entidade.Name = "btn_Entidade"
        btn_Entidade.Size = New System.Drawing.Size(25, 23)
        btn_Entidade.TabIndex = 5
        btn_Entidade.Text = "..."
        btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Entidade.UseVisualStyleBackColor = True
        '
        'lbl_Entidade
        '
        lbl_Entidade.AutoSize = True
        lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_Entidade.Location = New System.Drawing.Point(359, 7)
        lbl_Entidade.Name = "lbl_Entidade"
        lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        lbl_Entidade.TabIndex = 102
        lbl_Entidade.Text = "ENTIDADE"
        '
        'frm_Rel_Faturamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(1203, 862)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_Faturamento"
        Me.Tag = "1"
        Me.Text = "Relatórios Faturamento"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.pnl_Pedido.ResumeLayout(False)
        Me.pnl_Pedido.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Carteira.ResumeLayout(False)
        Me.pnl_Carteira.PerformLayout()
        Me.pnl_FrPagto.ResumeLayout(False)
        Me.pnl_FrPagto.PerformLayout()
        Me.pnl_Transportador.ResumeLayout(False)
        Me.pnl_Transportador.PerformLayout()
        Me.pnl_Vendedor.ResumeLayout(False)
        Me.pnl_Vendedor.PerformLayout()
        Me.pnl_Regiao.ResumeLayout(False)
        Me.pnl_Regiao.PerformLayout()
        Me.pnl_Produto.ResumeLayout(False)
        Me.pnl_Produto.PerformLayout()
        Me.pnl_Servico.ResumeLayout(False)
        Me.pnl_Servico.PerformLayout()
        Me.pnl_SubGrupo.ResumeLayout(False)
        Me.pnl_SubGrupo.PerformLayout()
        Me.pnl_Cidade.ResumeLayout(False)
        Me.pnl_Cidade.PerformLayout()
        Me.pnl_Cidade_Prestacao_Servico.ResumeLayout(False)
        Me.pnl_Cidade_Prestacao_Servico.PerformLayout()
        Me.pnl_Grupo.ResumeLayout(False)
        Me.pnl_Grupo.PerformLayout()
        Me.pnl_Marca.ResumeLayout(False)
        Me.pnl_Marca.PerformLayout()
        Me.pnl_Marca_Equipamento.ResumeLayout(False)
        Me.pnl_Marca_Equipamento.PerformLayout()
        Me.pnl_Grupo_Entidade.ResumeLayout(False)
        Me.pnl_Grupo_Entidade.PerformLayout()
        Me.pnl_Veiculo.ResumeLayout(False)
        Me.pnl_Veiculo.PerformLayout()
        Me.pnl_Status.ResumeLayout(False)
        Me.pnl_Status.PerformLayout()
        Me.pnl_Localizacao_Estoque_Cadastro.ResumeLayout(False)
        Me.pnl_Localizacao_Estoque_Cadastro.PerformLayout()
        Me.pnl_Impressora.ResumeLayout(False)
        Me.pnl_Impressora.PerformLayout()
        Me.pnl_Tecnico.ResumeLayout(False)
        Me.pnl_Tecnico.PerformLayout()
        Me.pnl_Fornecedor_Principal.ResumeLayout(False)
        Me.pnl_Fornecedor_Principal.PerformLayout()
        Me.pnl_Tipo_Item.ResumeLayout(False)
        Me.pnl_Tipo_Item.PerformLayout()
        Me.pnl_Tipo.ResumeLayout(False)
        Me.pnl_Tipo.PerformLayout()
        Me.pnl_Tipo_Entidade.ResumeLayout(False)
        Me.pnl_Tipo_Entidade.PerformLayout()
        Me.pnl_Status_Situacao.ResumeLayout(False)
        Me.pnl_Status_Situacao.PerformLayout()
        Me.pnl_Tipo_Embalagem.ResumeLayout(False)
        Me.pnl_Tipo_Embalagem.PerformLayout()
        Me.pnl_Frete.ResumeLayout(False)
        Me.pnl_Frete.PerformLayout()
        Me.pnl_Classificacao.ResumeLayout(False)
        Me.pnl_Classificacao.PerformLayout()
        Me.pnl_Vendedor_Indicador_Venda.ResumeLayout(False)
        Me.pnl_Vendedor_Indicador_Venda.PerformLayout()
        Me.pnl_NrOrdemCarregamento.ResumeLayout(False)
        Me.pnl_NrOrdemCarregamento.PerformLayout()
        Me.pnl_CFOP.ResumeLayout(False)
        Me.pnl_CFOP.PerformLayout()
        Me.pnl_NrDocumento.ResumeLayout(False)
        Me.pnl_NrDocumento.PerformLayout()
        Me.pnl_NrMelhor_Dia.ResumeLayout(False)
        Me.pnl_NrMelhor_Dia.PerformLayout()
        Me.pnl_Exibir_Cupom_Fiscal.ResumeLayout(False)
        Me.pnl_Exibir_Cupom_Fiscal.PerformLayout()
        Me.pnl_Somente_Conferidos.ResumeLayout(False)
        Me.pnl_Somente_Conferidos.PerformLayout()
        Me.pnl_Detalhar_Itens_Servicos.ResumeLayout(False)
        Me.pnl_Detalhar_Itens_Servicos.PerformLayout()
        Me.pnl_OS_Agrupada.ResumeLayout(False)
        Me.pnl_OS_Agrupada.PerformLayout()
        Me.pnl_UF.ResumeLayout(False)
        Me.pnl_UF.PerformLayout()
        Me.pnl_UF_Prestacao_Servico.ResumeLayout(False)
        Me.pnl_UF_Prestacao_Servico.PerformLayout()
        Me.pnl_Exibir_Todos_Produtos.ResumeLayout(False)
        Me.pnl_Exibir_Todos_Produtos.PerformLayout()
        Me.pnl_Entidades_Ativas.ResumeLayout(False)
        Me.pnl_Entidades_Ativas.PerformLayout()
        Me.pnl_tomador_Frete.ResumeLayout(False)
        Me.pnl_tomador_Frete.PerformLayout()
        Me.pnl_Rota.ResumeLayout(False)
        Me.pnl_Rota.PerformLayout()
        Me.pnl_Funcionario.ResumeLayout(False)
        Me.pnl_Funcionario.PerformLayout()
        Me.pnl_NCM.ResumeLayout(False)
        Me.pnl_NCM.PerformLayout()
        Me.pnl_Obra.ResumeLayout(False)
        Me.pnl_Obra.PerformLayout()
        Me.pnl_Tipo_Atendimento.ResumeLayout(False)
        Me.pnl_Tipo_Atendimento.PerformLayout()
        Me.pnl_SubDepartamento.ResumeLayout(False)
        Me.pnl_SubDepartamento.PerformLayout()
        Me.pnl_Departamento.ResumeLayout(False)
        Me.pnl_Departamento.PerformLayout()
        Me.pnl_Convenio_Empresa.ResumeLayout(False)
        Me.pnl_Convenio_Empresa.PerformLayout()
        Me.pnl_Contrato_Fixo_Periodo.ResumeLayout(False)
        Me.pnl_Contrato_Fixo_Periodo.PerformLayout()
        Me.pnl_Exibir_Todas_Filiais.ResumeLayout(False)
        Me.pnl_Exibir_Todas_Filiais.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Gerar_Dados_Gerenciais_Compra.ResumeLayout(False)
        Me.pnl_Gerar_Dados_Gerenciais_Compra.PerformLayout()
        Me.pnl_Serie_NF.ResumeLayout(False)
        Me.pnl_Serie_NF.PerformLayout()
        Me.pnl_Exibir_Outras_Notas.ResumeLayout(False)
        Me.pnl_Exibir_Outras_Notas.PerformLayout()
        Me.pnl_Exibir_Detalhamento_Contratos.ResumeLayout(False)
        Me.pnl_Exibir_Detalhamento_Contratos.PerformLayout()
        Me.pnl_Agrupar_Estoque_Filiais.ResumeLayout(False)
        Me.pnl_Agrupar_Estoque_Filiais.PerformLayout()
        Me.pnl_Contrato_Ano_Reajuste.ResumeLayout(False)
        Me.pnl_Contrato_Ano_Reajuste.PerformLayout()
        Me.pnl_Contrato_Mes_Reajuste.ResumeLayout(False)
        Me.pnl_Contrato_Mes_Reajuste.PerformLayout()
        Me.pnl_Contrato_Numero.ResumeLayout(False)
        Me.pnl_Contrato_Numero.PerformLayout()
        Me.pnl_Contrato_Alteracao.ResumeLayout(False)
        Me.pnl_Contrato_Alteracao.PerformLayout()
        Me.pnl_Exibir_Todos_Contratos.ResumeLayout(False)
        Me.pnl_Exibir_Todos_Contratos.PerformLayout()
        Me.pnl_Classificacao_Produtos.ResumeLayout(False)
        Me.pnl_Classificacao_Produtos.PerformLayout()
        Me.pnl_Validar_Data_Rec_Cheque.ResumeLayout(False)
        Me.pnl_Validar_Data_Rec_Cheque.PerformLayout()
        Me.pnl_Data_Garantia.ResumeLayout(False)
        Me.pnl_Data_Garantia.PerformLayout()
        Me.pnlTabelaPromocao.ResumeLayout(False)
        Me.pnlTabelaPromocao.PerformLayout()
        Me.pnl_Promocao.ResumeLayout(False)
        Me.pnl_Promocao.PerformLayout()
        Me.pnl_Contato.ResumeLayout(False)
        Me.pnl_Contato.PerformLayout()
        Me.pnl_Contrato.ResumeLayout(False)
        Me.pnl_Contrato.PerformLayout()
        Me.pnl_Tipo_Pedido.ResumeLayout(False)
        Me.pnl_Tipo_Pedido.PerformLayout()
        Me.pnl_Equipamento.ResumeLayout(False)
        Me.pnl_Equipamento.PerformLayout()
        Me.pnl_Status_Produto.ResumeLayout(False)
        Me.pnl_Status_Produto.PerformLayout()
        Me.pnl_Estado.ResumeLayout(False)
        Me.pnl_Estado.PerformLayout()
        Me.pnl_Entidade.ResumeLayout(False)
        Me.pnl_Entidade.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
