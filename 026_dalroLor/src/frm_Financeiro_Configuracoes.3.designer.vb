Partial Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.Label83.Size = New System.Drawing.Size(132, 13)
        Me.Label83.TabIndex = 352
        Me.Label83.Tag = "tag_Solicitar_Impressao_Recibo"
        Me.Label83.Text = "Solicitar Impressão Recibo"
        '
        'cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR
        '
        Me.cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR.FormattingEnabled = True
        Me.cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR.Location = New System.Drawing.Point(361, 356)
        Me.cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR.Name = "cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR"
        Me.cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR.TabIndex = 45
        Me.cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR.Tag = "tag_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR"
        '
        'cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber
        '
        Me.cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber.FormattingEnabled = True
        Me.cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber.Location = New System.Drawing.Point(361, 805)
        Me.cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber.Name = "cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber"
        Me.cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber.TabIndex = 65
        Me.cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber.Tag = "tag_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(85, 384)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(258, 13)
        Me.Label43.TabIndex = 287
        Me.Label43.Tag = "tag_Exibir_Pendencias_Financeiras_Grupo_Entidade"
        Me.Label43.Text = "Exibir Pendências Financeiras por Grupo de Entidade"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(1, 809)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(342, 13)
        Me.Label79.TabIndex = 350
        Me.Label79.Tag = "tag_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber"
        Me.Label79.Text = "Gera Parcelas Automaticamente Lançamento Contas a Pagar/Receber"
        '
        'cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade
        '
        Me.cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade.FormattingEnabled = True
        Me.cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade.Location = New System.Drawing.Point(361, 380)
        Me.cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade.Name = "cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade"
        Me.cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade.TabIndex = 46
        Me.cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade.Tag = "tag_Exibir_Pendencias_Financeiras_Grupo_Entidade"
        '
        'cmb_Copiar_Observacoes_Titulo_Baixa_Cheque
        '
        Me.cmb_Copiar_Observacoes_Titulo_Baixa_Cheque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Copiar_Observacoes_Titulo_Baixa_Cheque.FormattingEnabled = True
        Me.cmb_Copiar_Observacoes_Titulo_Baixa_Cheque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Copiar_Observacoes_Titulo_Baixa_Cheque.Location = New System.Drawing.Point(361, 782)
        Me.cmb_Copiar_Observacoes_Titulo_Baixa_Cheque.Name = "cmb_Copiar_Observacoes_Titulo_Baixa_Cheque"
        Me.cmb_Copiar_Observacoes_Titulo_Baixa_Cheque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Copiar_Observacoes_Titulo_Baixa_Cheque.TabIndex = 64
        Me.cmb_Copiar_Observacoes_Titulo_Baixa_Cheque.Tag = "tag_Copiar_Observacoes_Titulo_Baixa_Cheque"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(498, 568)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(534, 13)
        Me.Label75.TabIndex = 53
        Me.Label75.Tag = "tag_Classificacao_Pesquisa_CTB_Baixa_CR"
        Me.Label75.Text = "Exemplo: Informar o Código da Classificação para Pesquisa Baixa CR (Código separa" &
    "do por ;). Exemplo: 1;2;3"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(104, 786)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(239, 13)
        Me.Label78.TabIndex = 348
        Me.Label78.Tag = "tag_Copiar_Observacoes_Titulo_Baixa_Cheque"
        Me.Label78.Text = "Copiar Observações Título na Baixa com Cheque"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(-7, 575)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(350, 13)
        Me.Label74.TabIndex = 309
        Me.Label74.Tag = "tag_Classificacao_Pesquisa_CTB_Baixa_CR"
        Me.Label74.Text = "Classificação para Pesquisa de Contas Contábeis Baixa Contas Receber"
        '
        'cmb_Copiar_Desdobro_Copiar_Registro
        '
        Me.cmb_Copiar_Desdobro_Copiar_Registro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Copiar_Desdobro_Copiar_Registro.FormattingEnabled = True
        Me.cmb_Copiar_Desdobro_Copiar_Registro.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Copiar_Desdobro_Copiar_Registro.Location = New System.Drawing.Point(361, 759)
        Me.cmb_Copiar_Desdobro_Copiar_Registro.Name = "cmb_Copiar_Desdobro_Copiar_Registro"
        Me.cmb_Copiar_Desdobro_Copiar_Registro.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Copiar_Desdobro_Copiar_Registro.TabIndex = 63
        Me.cmb_Copiar_Desdobro_Copiar_Registro.Tag = "tag_Copiar_Desdobro_Copiar_Registro"
        '
        'txt_Classificacao_Pesquisa_CTB_Baixa_CR
        '
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CR.Location = New System.Drawing.Point(361, 571)
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CR.Name = "txt_Classificacao_Pesquisa_CTB_Baixa_CR"
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CR.Size = New System.Drawing.Size(135, 21)
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CR.TabIndex = 55
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CR.Tag = "tag_Classificacao_Pesquisa_CTB_Baixa_CR"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(88, 763)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(255, 13)
        Me.Label77.TabIndex = 346
        Me.Label77.Tag = "tag_Copiar_Desdobro_Copiar_Registro"
        Me.Label77.Text = "Copiar Desdobramento de Custo ao Copiar Registro"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(498, 591)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(533, 13)
        Me.Label45.TabIndex = 55
        Me.Label45.Tag = "tag_Classificacao_Pesquisa_CTB_Baixa_CP"
        Me.Label45.Text = "Exemplo: Informar o Código da Classificação para Pesquisa Baixa CP (Código separa" &
    "do por ;). Exemplo: 1;2;3"
        '
        'cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla
        '
        Me.cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla.FormattingEnabled = True
        Me.cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla.Location = New System.Drawing.Point(361, 736)
        Me.cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla.Name = "cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla"
        Me.cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla.TabIndex = 62
        Me.cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla.Tag = "tag_Padrao_Baixar_Adiantamento_Baixa_Multipla"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(5, 599)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(338, 13)
        Me.Label44.TabIndex = 312
        Me.Label44.Tag = "tag_Classificacao_Pesquisa_CTB_Baixa_CP"
        Me.Label44.Text = "Classificação para Pesquisa de Contas Contábeis Baixa Contas Pagar"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(131, 740)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(212, 13)
        Me.Label73.TabIndex = 344
        Me.Label73.Tag = "tag_Padrao_Baixar_Adiantamento_Baixa_Multipla"
        Me.Label73.Text = "Padrão Baixar Adiantamento Baixa Multipla"
        '
        'txt_Classificacao_Pesquisa_CTB_Baixa_CP
        '
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CP.Location = New System.Drawing.Point(361, 595)
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CP.Name = "txt_Classificacao_Pesquisa_CTB_Baixa_CP"
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CP.Size = New System.Drawing.Size(135, 21)
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CP.TabIndex = 56
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CP.Tag = "tag_Classificacao_Pesquisa_CTB_Baixa_CP"
        '
        'cmb_Gerar_Multa_Separado_Baixas
        '
        Me.cmb_Gerar_Multa_Separado_Baixas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Multa_Separado_Baixas.FormattingEnabled = True
        Me.cmb_Gerar_Multa_Separado_Baixas.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Multa_Separado_Baixas.Location = New System.Drawing.Point(361, 689)
        Me.cmb_Gerar_Multa_Separado_Baixas.Name = "cmb_Gerar_Multa_Separado_Baixas"
        Me.cmb_Gerar_Multa_Separado_Baixas.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Multa_Separado_Baixas.TabIndex = 60
        Me.cmb_Gerar_Multa_Separado_Baixas.Tag = "tag_Gerar_Multa_Separado_Baixas"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(82, 335)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(261, 13)
        Me.Label46.TabIndex = 314
        Me.Label46.Tag = "tag_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes"
        Me.Label46.Text = "Permitir Agrupar Titulos Meses de Emissão Diferentes"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(147, 693)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(196, 13)
        Me.Label72.TabIndex = 342
        Me.Label72.Tag = "tag_Gerar_Multa_Separado_Baixas"
        Me.Label72.Text = "Gerar Multa Separadamente nas Baixas"
        '
        'cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes
        '
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes.FormattingEnabled = True
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes.Location = New System.Drawing.Point(361, 332)
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes.Name = "cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes"
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes.TabIndex = 44
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes.Tag = "tag_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(137, 717)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(206, 13)
        Me.Label71.TabIndex = 340
        Me.Label71.Tag = "tag_Validade_Analise_Consulta_Credito"
        Me.Label71.Text = "Dias Validade Análise/Consulta de Crédito"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(22, 408)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(321, 13)
        Me.Label48.TabIndex = 318
        Me.Label48.Tag = "tag_Juros_Diferenca_Titulos_Agrupados"
        Me.Label48.Text = "Lançar Diferença Títulos Agrupados como Juros - Retorno Boletos"
        '
        'txt_Validade_Analise_Consulta_Credito
        '
        Me.txt_Validade_Analise_Consulta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Validade_Analise_Consulta_Credito.Location = New System.Drawing.Point(361, 713)
        Me.txt_Validade_Analise_Consulta_Credito.MaxLength = 3
        Me.txt_Validade_Analise_Consulta_Credito.Name = "txt_Validade_Analise_Consulta_Credito"
        Me.txt_Validade_Analise_Consulta_Credito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Validade_Analise_Consulta_Credito.TabIndex = 61
        Me.txt_Validade_Analise_Consulta_Credito.Tag = "tag_Validade_Analise_Consulta_Credito"
        Me.txt_Validade_Analise_Consulta_Credito.Text = "0"
        Me.txt_Validade_Analise_Consulta_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Juros_Diferenca_Titulos_Agrupados
        '
        Me.cmb_Juros_Diferenca_Titulos_Agrupados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Juros_Diferenca_Titulos_Agrupados.FormattingEnabled = True
        Me.cmb_Juros_Diferenca_Titulos_Agrupados.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Juros_Diferenca_Titulos_Agrupados.Location = New System.Drawing.Point(361, 404)
        Me.cmb_Juros_Diferenca_Titulos_Agrupados.Name = "cmb_Juros_Diferenca_Titulos_Agrupados"
        Me.cmb_Juros_Diferenca_Titulos_Agrupados.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Juros_Diferenca_Titulos_Agrupados.TabIndex = 47
        Me.cmb_Juros_Diferenca_Titulos_Agrupados.Tag = "tag_Juros_Diferenca_Titulos_Agrupados"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(426, 669)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(636, 13)
        Me.Label70.TabIndex = 338
        Me.Label70.Tag = "tag_Exibir_CentroCusto_ContaGerencial_BaixaMultipla"
        Me.Label70.Text = "[ Exibirá Centro Custo / Conta Gerencial para Desdobramento de Custos na Baixa Mú" &
    "ltipla no REGIME DE CAIXA ]"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(88, 432)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(255, 13)
        Me.Label51.TabIndex = 324
        Me.Label51.Tag = "tag_Obrigar_Carteira_Manutencao_Dados"
        Me.Label51.Text = "Obrigar Informar Carteira na Manutenção de Dados"
        '
        'cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla
        '
        Me.cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla.FormattingEnabled = True
        Me.cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla.Location = New System.Drawing.Point(361, 665)
        Me.cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla.Name = "cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla"
        Me.cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla.TabIndex = 59
        Me.cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla.Tag = "tag_Exibir_CentroCusto_ContaGerencial_BaixaMultipla"
        '
        'cmb_Obrigar_Carteira_Manutencao_Dados
        '
        Me.cmb_Obrigar_Carteira_Manutencao_Dados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigar_Carteira_Manutencao_Dados.FormattingEnabled = True
        Me.cmb_Obrigar_Carteira_Manutencao_Dados.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigar_Carteira_Manutencao_Dados.Location = New System.Drawing.Point(361, 428)
        Me.cmb_Obrigar_Carteira_Manutencao_Dados.Name = "cmb_Obrigar_Carteira_Manutencao_Dados"
        Me.cmb_Obrigar_Carteira_Manutencao_Dados.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigar_Carteira_Manutencao_Dados.TabIndex = 50
        Me.cmb_Obrigar_Carteira_Manutencao_Dados.Tag = "tag_Obrigar_Carteira_Manutencao_Dados"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(71, 669)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(269, 13)
        Me.Label69.TabIndex = 337
        Me.Label69.Tag = "tag_Exibir_CentroCusto_ContaGerencial_BaixaMultipla"
        Me.Label69.Text = "Exibir Centro Custo / Conta Gerencial na Baixa Múltipla"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(221, 456)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(122, 13)
        Me.Label52.TabIndex = 326
        Me.Label52.Tag = "tag_Gerar_Boletos_Saldo_Zero"
        Me.Label52.Text = "Gera Boletos Saldo Zero"
        '
        'cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura
        '
        Me.cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura.FormattingEnabled = True
        Me.cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura.Location = New System.Drawing.Point(361, 642)
        Me.cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura.Name = "cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura"
        Me.cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura.TabIndex = 58
        Me.cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura.Tag = "tag_Numero_NFSE_OBS_Agrupamento_de_Fatura"
        '
        'cmb_Gerar_Boletos_Saldo_Zero
        '
        Me.cmb_Gerar_Boletos_Saldo_Zero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Boletos_Saldo_Zero.FormattingEnabled = True
        Me.cmb_Gerar_Boletos_Saldo_Zero.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Boletos_Saldo_Zero.Location = New System.Drawing.Point(361, 452)
        Me.cmb_Gerar_Boletos_Saldo_Zero.Name = "cmb_Gerar_Boletos_Saldo_Zero"
        Me.cmb_Gerar_Boletos_Saldo_Zero.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Boletos_Saldo_Zero.TabIndex = 51
        Me.cmb_Gerar_Boletos_Saldo_Zero.Tag = "tag_Gerar_Boletos_Saldo_Zero"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(37, 646)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(306, 13)
        Me.Label67.TabIndex = 335
        Me.Label67.Tag = "tag_Numero_NFSE_OBS_Agrupamento_de_Fatura"
        Me.Label67.Text = "Usar Número NFSe na Observação do Agrupamento de Fatura"
        '
        'cmb_Validar_Melhor_Dia_Forma_Pagamento
        '
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.FormattingEnabled = True
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Location = New System.Drawing.Point(361, 476)
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Name = "cmb_Validar_Melhor_Dia_Forma_Pagamento"
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.TabIndex = 52
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        '
        'cmb_Sugerir_Data_Desdobramento_Igual_Lcto
        '
        Me.cmb_Sugerir_Data_Desdobramento_Igual_Lcto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Sugerir_Data_Desdobramento_Igual_Lcto.FormattingEnabled = True
        Me.cmb_Sugerir_Data_Desdobramento_Igual_Lcto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Sugerir_Data_Desdobramento_Igual_Lcto.Location = New System.Drawing.Point(361, 619)
        Me.cmb_Sugerir_Data_Desdobramento_Igual_Lcto.Name = "cmb_Sugerir_Data_Desdobramento_Igual_Lcto"
        Me.cmb_Sugerir_Data_Desdobramento_Igual_Lcto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Sugerir_Data_Desdobramento_Igual_Lcto.TabIndex = 57
        Me.cmb_Sugerir_Data_Desdobramento_Igual_Lcto.Tag = "tag_Sugerir_Data_Desdobramento_Igual_Lcto"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(36, 480)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(307, 13)
        Me.Label64.TabIndex = 329
        Me.Label64.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        Me.Label64.Text = "Utilizar Melhor Dia Forma de Pagamento - Agrupamento Fatura"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(69, 623)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(274, 13)
        Me.Label66.TabIndex = 333
        Me.Label66.Tag = "tag_Sugerir_Data_Desdobramento_Igual_Lcto"
        Me.Label66.Text = "Sugerir Data Desdobramento igual Data do Lcto Original"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(426, 480)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(600, 13)
        Me.Label63.TabIndex = 328
        Me.Label63.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        Me.Label63.Text = "[ Calcula Vencimento das Parcela de Acordo Melhor Dia Forma de Pagamento - Agrupa" &
    "mento de Faturas ]"
        '
        'cmb_Exibe_Mensagem_Situacao_Baixa_Titulo
        '
        Me.cmb_Exibe_Mensagem_Situacao_Baixa_Titulo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibe_Mensagem_Situacao_Baixa_Titulo.FormattingEnabled = True
        Me.cmb_Exibe_Mensagem_Situacao_Baixa_Titulo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibe_Mensagem_Situacao_Baixa_Titulo.Location = New System.Drawing.Point(361, 499)
        Me.cmb_Exibe_Mensagem_Situacao_Baixa_Titulo.Name = "cmb_Exibe_Mensagem_Situacao_Baixa_Titulo"
        Me.cmb_Exibe_Mensagem_Situacao_Baixa_Titulo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibe_Mensagem_Situacao_Baixa_Titulo.TabIndex = 53
        Me.cmb_Exibe_Mensagem_Situacao_Baixa_Titulo.Tag = "tag_Exibe_Mensagem_Situacao_Baixa_Titulo"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(109, 503)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(234, 13)
        Me.Label65.TabIndex = 331
        Me.Label65.Tag = "tag_Exibe_Mensagem_Situacao_Baixa_Titulo"
        Me.Label65.Text = "Exibe Mensagem da Situação na Baixa de Título"
        '
        'pnl_DadosDesdobramentoCustos
        '
        Me.pnl_DadosDesdobramentoCustos.Controls.Add(Me.gb_Desdobramento_Custos)
        Me.pnl_DadosDesdobramentoCustos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DadosDesdobramentoCustos.Location = New System.Drawing.Point(0, 1454)
        Me.pnl_DadosDesdobramentoCustos.Name = "pnl_DadosDesdobramentoCustos"
        Me.pnl_DadosDesdobramentoCustos.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_DadosDesdobramentoCustos.Size = New System.Drawing.Size(1412, 347)
        Me.pnl_DadosDesdobramentoCustos.TabIndex = 386
        '
        'gb_Desdobramento_Custos
        '
        Me.gb_Desdobramento_Custos.Controls.Add(Me.Label109)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmbDescontarRetencoesTotalDesdobramentoCusto)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.Label110)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmbDeduzDescontoDesdobramentoCustoNotaVenda)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmbDeduzDescontoDesdobramentoCustoOutrasNotas)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.Label104)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.Label105)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmb_Detalhar_Custos_Baixas_CP)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.Label87)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmb_Detalhar_Custos_Baixas_CR)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.Label88)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.Label86)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmb_Detalhar_Custos_Transferencia_Contas_Correntes)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmb_Detalhar_Custos_Caixa_Diario)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.Label59)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.lab_Detalhar_Custos_Caixa_Diario)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmb_Nr_Casas_Decimais_PrCusto)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmb_Detalhar_Custos_Contas_APagar)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.lab_Detalhar_Custos_Contas_APagar)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmb_Detalhar_Custos_AReceber)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.lab_Detalhar_Custos_AReceber)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmb_Custos_CP_CR)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.Label13)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmb_Deduz_Desconto_Desdobramento_Custo_CR)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.cmb_Deduz_Desconto_Desdobramento_Custo_CP)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.Label49)
        Me.gb_Desdobramento_Custos.Controls.Add(Me.Label50)
        Me.gb_Desdobramento_Custos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_Desdobramento_Custos.Location = New System.Drawing.Point(5, 5)
        Me.gb_Desdobramento_Custos.Name = "gb_Desdobramento_Custos"
        Me.gb_Desdobramento_Custos.Size = New System.Drawing.Size(1402, 337)
        Me.gb_Desdobramento_Custos.TabIndex = 27
        Me.gb_Desdobramento_Custos.TabStop = False
        Me.gb_Desdobramento_Custos.Text = " Desdobramento de Custos "
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(421, 218)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(971, 13)
        Me.Label109.TabIndex = 342
        Me.Label109.Tag = ""
        Me.Label109.Text = "[Válido para quando no cadastro de entidade, estiver configurado como SIM para De" &
    "scontar Retenções no Total da NF e para o desdobramento de custos de NF de Entra" &
    "da]"
        '
        'cmbDescontarRetencoesTotalDesdobramentoCusto
        '
        Me.cmbDescontarRetencoesTotalDesdobramentoCusto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDescontarRetencoesTotalDesdobramentoCusto.FormattingEnabled = True
        Me.cmbDescontarRetencoesTotalDesdobramentoCusto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbDescontarRetencoesTotalDesdobramentoCusto.Location = New System.Drawing.Point(361, 212)
        Me.cmbDescontarRetencoesTotalDesdobramentoCusto.Name = "cmbDescontarRetencoesTotalDesdobramentoCusto"
        Me.cmbDescontarRetencoesTotalDesdobramentoCusto.Size = New System.Drawing.Size(60, 21)
        Me.cmbDescontarRetencoesTotalDesdobramentoCusto.TabIndex = 340
        Me.cmbDescontarRetencoesTotalDesdobramentoCusto.Tag = "tag_Deduz_Desconto_Desdobramento_Custo_CP"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(47, 218)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(297, 13)
        Me.Label110.TabIndex = 341
        Me.Label110.Tag = ""
        Me.Label110.Text = "Descontar Retenções no Total do Desdobramento de Custos"
        '
        'cmbDeduzDescontoDesdobramentoCustoNotaVenda
        '
        Me.cmbDeduzDescontoDesdobramentoCustoNotaVenda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDeduzDescontoDesdobramentoCustoNotaVenda.FormattingEnabled = True
        Me.cmbDeduzDescontoDesdobramentoCustoNotaVenda.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbDeduzDescontoDesdobramentoCustoNotaVenda.Location = New System.Drawing.Point(361, 164)
        Me.cmbDeduzDescontoDesdobramentoCustoNotaVenda.Name = "cmbDeduzDescontoDesdobramentoCustoNotaVenda"
        Me.cmbDeduzDescontoDesdobramentoCustoNotaVenda.Size = New System.Drawing.Size(60, 21)
        Me.cmbDeduzDescontoDesdobramentoCustoNotaVenda.TabIndex = 335
        Me.cmbDeduzDescontoDesdobramentoCustoNotaVenda.Tag = "tag_Deduz_Desconto_Desdobramento_Custo_CR"
        '
        'cmbDeduzDescontoDesdobramentoCustoOutrasNotas
        '
        Me.cmbDeduzDescontoDesdobramentoCustoOutrasNotas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDeduzDescontoDesdobramentoCustoOutrasNotas.FormattingEnabled = True
        Me.cmbDeduzDescontoDesdobramentoCustoOutrasNotas.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbDeduzDescontoDesdobramentoCustoOutrasNotas.Location = New System.Drawing.Point(361, 188)
        Me.cmbDeduzDescontoDesdobramentoCustoOutrasNotas.Name = "cmbDeduzDescontoDesdobramentoCustoOutrasNotas"
        Me.cmbDeduzDescontoDesdobramentoCustoOutrasNotas.Size = New System.Drawing.Size(60, 21)
        Me.cmbDeduzDescontoDesdobramentoCustoOutrasNotas.TabIndex = 336
        Me.cmbDeduzDescontoDesdobramentoCustoOutrasNotas.Tag = "tag_Deduz_Desconto_Desdobramento_Custo_CP"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(72, 168)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(271, 13)
        Me.Label104.TabIndex = 337
        Me.Label104.Tag = "tagDeduzDescontoDesdobramentoCustoNotaVenda"
        Me.Label104.Text = "Deduz Descontos Desdobramento de Custo - NF Venda" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(69, 192)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(274, 13)
        Me.Label105.TabIndex = 338
        Me.Label105.Tag = "tagDeduzDescontoDesdobramentoCustoOutrasNotas"
        Me.Label105.Text = "Deduz Descontos Desdobramento de Custo - Outras NF"
        '
        'cmb_Detalhar_Custos_Baixas_CP
        '
        Me.cmb_Detalhar_Custos_Baixas_CP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Custos_Baixas_CP.FormattingEnabled = True
        Me.cmb_Detalhar_Custos_Baixas_CP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Custos_Baixas_CP.Location = New System.Drawing.Point(361, 283)
        Me.cmb_Detalhar_Custos_Baixas_CP.Name = "cmb_Detalhar_Custos_Baixas_CP"
        Me.cmb_Detalhar_Custos_Baixas_CP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Custos_Baixas_CP.TabIndex = 331
        Me.cmb_Detalhar_Custos_Baixas_CP.Tag = "tag_Detalhar_Custos_APagar"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(33, 286)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(309, 13)
        Me.Label87.TabIndex = 333
        Me.Label87.Tag = "tag_Detalhar_Custos_APagar"
        Me.Label87.Text = "Detalhar/Abrir Custos Automaticamente Baixas Contas à Pagar"
        '
        'cmb_Detalhar_Custos_Baixas_CR
        '
        Me.cmb_Detalhar_Custos_Baixas_CR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Custos_Baixas_CR.FormattingEnabled = True
        Me.cmb_Detalhar_Custos_Baixas_CR.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Custos_Baixas_CR.Location = New System.Drawing.Point(361, 307)
        Me.cmb_Detalhar_Custos_Baixas_CR.Name = "cmb_Detalhar_Custos_Baixas_CR"
        Me.cmb_Detalhar_Custos_Baixas_CR.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Custos_Baixas_CR.TabIndex = 332
        Me.cmb_Detalhar_Custos_Baixas_CR.Tag = "tag_Detalhar_Custos_AReceber"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(20, 310)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(321, 13)
        Me.Label88.TabIndex = 334
        Me.Label88.Tag = "tag_Detalhar_Custos_AReceber"
        Me.Label88.Text = "Detalhar/Abrir Custos Automaticamente Baixas Contas à Receber"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(6, 262)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(338, 13)
        Me.Label86.TabIndex = 330
        Me.Label86.Text = "Detalhar/Abrir Custos Automaticamente Transferências Entre Contas"
        '
        'cmb_Detalhar_Custos_Transferencia_Contas_Correntes
        '
        Me.cmb_Detalhar_Custos_Transferencia_Contas_Correntes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Custos_Transferencia_Contas_Correntes.FormattingEnabled = True
        Me.cmb_Detalhar_Custos_Transferencia_Contas_Correntes.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Custos_Transferencia_Contas_Correntes.Location = New System.Drawing.Point(361, 259)
        Me.cmb_Detalhar_Custos_Transferencia_Contas_Correntes.Name = "cmb_Detalhar_Custos_Transferencia_Contas_Correntes"
        Me.cmb_Detalhar_Custos_Transferencia_Contas_Correntes.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Custos_Transferencia_Contas_Correntes.TabIndex = 329
        Me.cmb_Detalhar_Custos_Transferencia_Contas_Correntes.Tag = "tag_Deduz_Desconto_Desdobramento_Custo_CP"
        '
        'cmb_Detalhar_Custos_Caixa_Diario
        '
        Me.cmb_Detalhar_Custos_Caixa_Diario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Custos_Caixa_Diario.FormattingEnabled = True
        Me.cmb_Detalhar_Custos_Caixa_Diario.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Custos_Caixa_Diario.Location = New System.Drawing.Point(361, 20)
        Me.cmb_Detalhar_Custos_Caixa_Diario.Name = "cmb_Detalhar_Custos_Caixa_Diario"
        Me.cmb_Detalhar_Custos_Caixa_Diario.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Custos_Caixa_Diario.TabIndex = 0
        Me.cmb_Detalhar_Custos_Caixa_Diario.Tag = "tag_Detalhar_Custos_Caixa_Diario"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(159, 239)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(183, 13)
        Me.Label59.TabIndex = 328
        Me.Label59.Tag = "tag_Nr_Casas_Decimais_PrCusto"
        Me.Label59.Text = "Nr. Casas Decimais Percentual Custo"
        '
        'lab_Detalhar_Custos_Caixa_Diario
        '
        Me.lab_Detalhar_Custos_Caixa_Diario.AutoSize = True
        Me.lab_Detalhar_Custos_Caixa_Diario.Location = New System.Drawing.Point(44, 24)
        Me.lab_Detalhar_Custos_Caixa_Diario.Name = "lab_Detalhar_Custos_Caixa_Diario"
        Me.lab_Detalhar_Custos_Caixa_Diario.Size = New System.Drawing.Size(299, 13)
        Me.lab_Detalhar_Custos_Caixa_Diario.TabIndex = 217
        Me.lab_Detalhar_Custos_Caixa_Diario.Tag = "tag_Detalhar_Custos_Caixa_Diario"
        Me.lab_Detalhar_Custos_Caixa_Diario.Text = "Detalhar/Abrir Custos Automaticamente Lançamentos Diários"
        '
        'cmb_Nr_Casas_Decimais_PrCusto
        '
        Me.cmb_Nr_Casas_Decimais_PrCusto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nr_Casas_Decimais_PrCusto.FormattingEnabled = True
        Me.cmb_Nr_Casas_Decimais_PrCusto.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
        Me.cmb_Nr_Casas_Decimais_PrCusto.Location = New System.Drawing.Point(361, 235)
        Me.cmb_Nr_Casas_Decimais_PrCusto.Name = "cmb_Nr_Casas_Decimais_PrCusto"
        Me.cmb_Nr_Casas_Decimais_PrCusto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Nr_Casas_Decimais_PrCusto.TabIndex = 7
        Me.cmb_Nr_Casas_Decimais_PrCusto.Tag = "tag_Nr_Casas_Decimais_PrCusto"
        '
        'cmb_Detalhar_Custos_Contas_APagar
        '
        Me.cmb_Detalhar_Custos_Contas_APagar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Custos_Contas_APagar.FormattingEnabled = True
        Me.cmb_Detalhar_Custos_Contas_APagar.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Custos_Contas_APagar.Location = New System.Drawing.Point(361, 44)
        Me.cmb_Detalhar_Custos_Contas_APagar.Name = "cmb_Detalhar_Custos_Contas_APagar"
        Me.cmb_Detalhar_Custos_Contas_APagar.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Custos_Contas_APagar.TabIndex = 1
        Me.cmb_Detalhar_Custos_Contas_APagar.Tag = "tag_Detalhar_Custos_APagar"
        '
        'lab_Detalhar_Custos_Contas_APagar
        '
        Me.lab_Detalhar_Custos_Contas_APagar.AutoSize = True
        Me.lab_Detalhar_Custos_Contas_APagar.Location = New System.Drawing.Point(68, 48)
        Me.lab_Detalhar_Custos_Contas_APagar.Name = "lab_Detalhar_Custos_Contas_APagar"
        Me.lab_Detalhar_Custos_Contas_APagar.Size = New System.Drawing.Size(275, 13)
        Me.lab_Detalhar_Custos_Contas_APagar.TabIndex = 219
        Me.lab_Detalhar_Custos_Contas_APagar.Tag = "tag_Detalhar_Custos_APagar"
        Me.lab_Detalhar_Custos_Contas_APagar.Text = "Detalhar/Abrir Custos Automaticamente Contas à Pagar"
        '
        'cmb_Detalhar_Custos_AReceber
        '
        Me.cmb_Detalhar_Custos_AReceber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Custos_AReceber.FormattingEnabled = True
        Me.cmb_Detalhar_Custos_AReceber.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Custos_AReceber.Location = New System.Drawing.Point(361, 68)
        Me.cmb_Detalhar_Custos_AReceber.Name = "cmb_Detalhar_Custos_AReceber"
        Me.cmb_Detalhar_Custos_AReceber.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Custos_AReceber.TabIndex = 2
        Me.cmb_Detalhar_Custos_AReceber.Tag = "tag_Detalhar_Custos_AReceber"
        '
        'lab_Detalhar_Custos_AReceber
        '
        Me.lab_Detalhar_Custos_AReceber.AutoSize = True
        Me.lab_Detalhar_Custos_AReceber.Location = New System.Drawing.Point(56, 72)
        Me.lab_Detalhar_Custos_AReceber.Name = "lab_Detalhar_Custos_AReceber"
        Me.lab_Detalhar_Custos_AReceber.Size = New System.Drawing.Size(287, 13)
        Me.lab_Detalhar_Custos_AReceber.TabIndex = 221
        Me.lab_Detalhar_Custos_AReceber.Tag = "tag_Detalhar_Custos_AReceber"
        Me.lab_Detalhar_Custos_AReceber.Text = "Detalhar/Abrir Custos Automaticamente Contas à Receber"
        '
        'cmb_Custos_CP_CR
        '
        Me.cmb_Custos_CP_CR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Custos_CP_CR.FormattingEnabled = True
        Me.cmb_Custos_CP_CR.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Custos_CP_CR.Location = New System.Drawing.Point(361, 92)
        Me.cmb_Custos_CP_CR.Name = "cmb_Custos_CP_CR"
        Me.cmb_Custos_CP_CR.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Custos_CP_CR.TabIndex = 3
        Me.cmb_Custos_CP_CR.Tag = "tag_Custos_CP_CR"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(50, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(293, 13)
        Me.Label13.TabIndex = 223
        Me.Label13.Tag = "tag_Custos_CP_CR"
        Me.Label13.Text = "Permitir Desdobrar Custos Parcelas Contas Pagar / Receber"
        '
        'cmb_Deduz_Desconto_Desdobramento_Custo_CR
        '
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CR.FormattingEnabled = True
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CR.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CR.Location = New System.Drawing.Point(361, 116)
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CR.Name = "cmb_Deduz_Desconto_Desdobramento_Custo_CR"
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CR.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CR.TabIndex = 4
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CR.Tag = "tag_Deduz_Desconto_Desdobramento_Custo_CR"
        '
        'cmb_Deduz_Desconto_Desdobramento_Custo_CP
        '
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CP.FormattingEnabled = True
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CP.Location = New System.Drawing.Point(361, 140)
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CP.Name = "cmb_Deduz_Desconto_Desdobramento_Custo_CP"
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CP.TabIndex = 5
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CP.Tag = "tag_Deduz_Desconto_Desdobramento_Custo_CP"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(3, 120)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(340, 13)
        Me.Label49.TabIndex = 320
        Me.Label49.Tag = "tag_Deduz_Desconto_Desdobramento_Custo_CR"
        Me.Label49.Text = "Deduz Descontos Desdobramento de Custo - Baixa Contas à Receber"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(15, 144)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(328, 13)
        Me.Label50.TabIndex = 322
        Me.Label50.Tag = "tag_Deduz_Desconto_Desdobramento_Custo_CP"
        Me.Label50.Text = "Deduz Descontos Desdobramento de Custo - Baixa Contas à Pagar"
        '
        'pnl_DadosTef
        '
        Me.pnl_DadosTef.Controls.Add(Me.gb_PDV)
        Me.pnl_DadosTef.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DadosTef.Location = New System.Drawing.Point(0, 1349)
        Me.pnl_DadosTef.Name = "pnl_DadosTef"
        Me.pnl_DadosTef.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_DadosTef.Size = New System.Drawing.Size(1412, 105)
        Me.pnl_DadosTef.TabIndex = 385
        '
        'gb_PDV
        '
        Me.gb_PDV.Controls.Add(Me.cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF)
        Me.gb_PDV.Controls.Add(Me.Label61)
        Me.gb_PDV.Controls.Add(Me.cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF)
        Me.gb_PDV.Controls.Add(Me.Label57)
        Me.gb_PDV.Controls.Add(Me.cmb_Baixar_Titulos_Via_TEF)
        Me.gb_PDV.Controls.Add(Me.Label55)
        Me.gb_PDV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_PDV.Location = New System.Drawing.Point(5, 5)
        Me.gb_PDV.Name = "gb_PDV"
        Me.gb_PDV.Size = New System.Drawing.Size(1402, 95)
        Me.gb_PDV.TabIndex = 26
        Me.gb_PDV.TabStop = False
        Me.gb_PDV.Text = "Dados Padrões para TEF"
        '
        'cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF
        '
        Me.cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF.FormattingEnabled = True
        Me.cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF.Location = New System.Drawing.Point(361, 64)
        Me.cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF.Name = "cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF"
        Me.cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF.TabIndex = 2
        Me.cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF.Tag = "tag_cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(127, 67)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(218, 13)
        Me.Label61.TabIndex = 322
        Me.Label61.Tag = "tag_Agrupar_Lançamentos_Baixa_Multipla_TEF"
        Me.Label61.Text = "Agrupar Lançamentos Baixa Múltipla Via TEF"
        '
        'cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF
        '
        Me.cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF.FormattingEnabled = True
        Me.cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF.Location = New System.Drawing.Point(361, 39)
        Me.cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF.Name = "cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF"
        Me.cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF.TabIndex = 1
        Me.cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF.Tag = "tag_cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(93, 42)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(252, 13)
        Me.Label57.TabIndex = 320
        Me.Label57.Tag = "tag_Gerar_Contas_a_Receber_Operadora_Cartao_Via_TEF"
        Me.Label57.Text = "Gerar Contas à Receber Operadora Cartão Via TEF"
        '
        'cmb_Baixar_Titulos_Via_TEF
        '
        Me.cmb_Baixar_Titulos_Via_TEF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Baixar_Titulos_Via_TEF.FormattingEnabled = True
        Me.cmb_Baixar_Titulos_Via_TEF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Baixar_Titulos_Via_TEF.Location = New System.Drawing.Point(361, 14)
        Me.cmb_Baixar_Titulos_Via_TEF.Name = "cmb_Baixar_Titulos_Via_TEF"
        Me.cmb_Baixar_Titulos_Via_TEF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Baixar_Titulos_Via_TEF.TabIndex = 0
        Me.cmb_Baixar_Titulos_Via_TEF.Tag = "tag_Baixar_Titulos_Via_TEF"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(236, 17)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(109, 13)
        Me.Label55.TabIndex = 318
        Me.Label55.Tag = "tag_Baixar_Titulos_Via_TEF"
        Me.Label55.Text = "Baixar Títulos Via TEF"
        '
        'pnl_DadosCheques
        '
        Me.pnl_DadosCheques.Controls.Add(Me.gb_Cheques)
        Me.pnl_DadosCheques.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DadosCheques.Location = New System.Drawing.Point(0, 952)
        Me.pnl_DadosCheques.Name = "pnl_DadosCheques"
        Me.pnl_DadosCheques.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_DadosCheques.Size = New System.Drawing.Size(1412, 397)
        Me.pnl_DadosCheques.TabIndex = 384
        '
        'gb_Cheques
        '
        Me.gb_Cheques.Controls.Add(Me.Label91)
        Me.gb_Cheques.Controls.Add(Me.cmb_Permite_Excluir_Cheques_Vinculados_Baixa)
        Me.gb_Cheques.Controls.Add(Me.Label90)
        Me.gb_Cheques.Controls.Add(Me.lbl_Carteira_Padrao_Cheques_Recebidos)
        Me.gb_Cheques.Controls.Add(Me.btn_Carteira_Padrao_Cheques_Recebidos)
        Me.gb_Cheques.Controls.Add(Me.txt_Carteira_Padrao_Cheques_Recebidos)
        Me.gb_Cheques.Controls.Add(Me.Label82)
        Me.gb_Cheques.Controls.Add(Me.Label81)
        Me.gb_Cheques.Controls.Add(Me.cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido)
        Me.gb_Cheques.Controls.Add(Me.Label76)
        Me.gb_Cheques.Controls.Add(Me.cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente)
        Me.gb_Cheques.Controls.Add(Me.cmb_Metodo_Gerar_Transferencia_Cheque)
        Me.gb_Cheques.Controls.Add(Me.Label80)
        Me.gb_Cheques.Controls.Add(Me.Label68)
        Me.gb_Cheques.Controls.Add(Me.cmb_Padrao_Exibir_Cheques)
        Me.gb_Cheques.Controls.Add(Me.lab_Exibir_Cheque_Extrato_Conta_Corrente)
        Me.gb_Cheques.Controls.Add(Me.cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido)
        Me.gb_Cheques.Controls.Add(Me.Label62)
        Me.gb_Cheques.Controls.Add(Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido)
        Me.gb_Cheques.Controls.Add(Me.cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques)
        Me.gb_Cheques.Controls.Add(Me.Label53)
        Me.gb_Cheques.Controls.Add(Me.Label60)
        Me.gb_Cheques.Controls.Add(Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido)
        Me.gb_Cheques.Controls.Add(Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido)
        Me.gb_Cheques.Controls.Add(Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido)
        Me.gb_Cheques.Controls.Add(Me.Label58)
        Me.gb_Cheques.Controls.Add(Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido)
        Me.gb_Cheques.Controls.Add(Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido)
        Me.gb_Cheques.Controls.Add(Me.txt_Conta_Corrente_Padrao_CHQ_Emitido)
        Me.gb_Cheques.Controls.Add(Me.cmb_Exibir_Cheques_Conciliacao)
        Me.gb_Cheques.Controls.Add(Me.Label47)
        Me.gb_Cheques.Controls.Add(Me.Label54)
        Me.gb_Cheques.Controls.Add(Me.btn_Conta_Corrente_Padrao_CHQ_Emitido)
        Me.gb_Cheques.Controls.Add(Me.lbl_Conta_Corrente_Padrao_CHQ_Emitido)
        Me.gb_Cheques.Controls.Add(Me.txt_Historico_CTB_Padrao_CHQ_Emitido)
        Me.gb_Cheques.Controls.Add(Me.Label56)
        Me.gb_Cheques.Controls.Add(Me.btn_Historico_CTB_Padrao_CHQ_Emitido)
        Me.gb_Cheques.Controls.Add(Me.lbl_Historico_CTB_Padrao_CHQ_Emitido)
        Me.gb_Cheques.Controls.Add(Me.cmb_Impressora_Danfe)
        Me.gb_Cheques.Controls.Add(Me.lab_Impressora_Danfe)
        Me.gb_Cheques.Controls.Add(Me.cmb_Exibir_Cheques_Relatorios)
        Me.gb_Cheques.Controls.Add(Me.Label35)
        Me.gb_Cheques.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_Cheques.Location = New System.Drawing.Point(5, 5)
        Me.gb_Cheques.Name = "gb_Cheques"
        Me.gb_Cheques.Size = New System.Drawing.Size(1402, 387)
        Me.gb_Cheques.TabIndex = 25
        Me.gb_Cheques.TabStop = False
        Me.gb_Cheques.Text = " Cheques "
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.Location = New System.Drawing.Point(428, 360)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(341, 13)
        Me.Label91.TabIndex = 380
        Me.Label91.Tag = "tag_Permite_Baixar_Titulo_Cheque_Valor_Diferente"
        Me.Label91.Text = " [Cheques Emitidos /Recebidos Vinculados Baixa de Títulos]"
        '
        'cmb_Permite_Excluir_Cheques_Vinculados_Baixa
        '
        Me.cmb_Permite_Excluir_Cheques_Vinculados_Baixa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permite_Excluir_Cheques_Vinculados_Baixa.FormattingEnabled = True
        Me.cmb_Permite_Excluir_Cheques_Vinculados_Baixa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permite_Excluir_Cheques_Vinculados_Baixa.Location = New System.Drawing.Point(362, 356)
        Me.cmb_Permite_Excluir_Cheques_Vinculados_Baixa.Name = "cmb_Permite_Excluir_Cheques_Vinculados_Baixa"
        Me.cmb_Permite_Excluir_Cheques_Vinculados_Baixa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permite_Excluir_Cheques_Vinculados_Baixa.TabIndex = 379
        Me.cmb_Permite_Excluir_Cheques_Vinculados_Baixa.Tag = "tag_Permite_Baixar_Titulo_Cheque_Valor_Diferente"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.Location = New System.Drawing.Point(94, 359)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(249, 13)
        Me.Label90.TabIndex = 378
        Me.Label90.Tag = "tag_Carteira_Padrao_Cheques_Recebidos"
        Me.Label90.Text = "Permite Exclusão de Cheques Emitidos / Recebidos"
        '
        'lbl_Carteira_Padrao_Cheques_Recebidos
        '
        Me.lbl_Carteira_Padrao_Cheques_Recebidos.AutoSize = True
        Me.lbl_Carteira_Padrao_Cheques_Recebidos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira_Padrao_Cheques_Recebidos.Location = New System.Drawing.Point(449, 336)
        Me.lbl_Carteira_Padrao_Cheques_Recebidos.Name = "lbl_Carteira_Padrao_Cheques_Recebidos"
        Me.lbl_Carteira_Padrao_Cheques_Recebidos.Size = New System.Drawing.Size(232, 13)
        Me.lbl_Carteira_Padrao_Cheques_Recebidos.TabIndex = 377
        Me.lbl_Carteira_Padrao_Cheques_Recebidos.Tag = "tag_Carteira_Padrao_Cheques_Recebidos"
        Me.lbl_Carteira_Padrao_Cheques_Recebidos.Text = "CARTEIRA PADRAO CHEQUES RECEBIDOS"
        '
        'btn_Carteira_Padrao_Cheques_Recebidos
        '
        Me.btn_Carteira_Padrao_Cheques_Recebidos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira_Padrao_Cheques_Recebidos.Location = New System.Drawing.Point(422, 331)
        Me.btn_Carteira_Padrao_Cheques_Recebidos.Name = "btn_Carteira_Padrao_Cheques_Recebidos"
        Me.btn_Carteira_Padrao_Cheques_Recebidos.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira_Padrao_Cheques_Recebidos.TabIndex = 18
        Me.btn_Carteira_Padrao_Cheques_Recebidos.TabStop = False
    End Sub

End Class
