Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart10()
        Me.mnu_Compras_Relatorios_Outras_Entradas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Compras_Relatorios_Outras_Entradas_Produto, Me.mnu_Compras_Relatorios_Outras_Entradas_Entidade, Me.mnu_Compras_Relatorios_Outras_Entradas_Documento, Me.mnu_Compras_Relatorios_Outras_Entradas_CFOP, Me.mnu_Compras_Relatorios_Outras_Entradas_EstadoUF, Me.mnu_Compras_Relatorios_Outras_Entradas_Filial, Me.mnu_Compras_Relatorios_Outras_Entradas_Grupo, Me.mnu_Compras_Relatorios_Outras_Entradas_SubGrupo, Me.mnu_Compras_Relatorios_Outras_Entradas_Funrural, Me.mnu_Compras_Relatorios_Outras_Entradas_FunruralProdutos, Me.mnu_Compras_Relatorios_Outras_Entradas_FunruralNatureza})
        Me.mnu_Compras_Relatorios_Outras_Entradas.Name = "mnu_Compras_Relatorios_Outras_Entradas"
        Me.mnu_Compras_Relatorios_Outras_Entradas.Size = New System.Drawing.Size(204, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas.Text = "Outras Entradas"
        '
        'mnu_Compras_Relatorios_Outras_Entradas_Produto
        '
        Me.mnu_Compras_Relatorios_Outras_Entradas_Produto.Name = "mnu_Compras_Relatorios_Outras_Entradas_Produto"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Produto.Size = New System.Drawing.Size(209, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas_Produto.Tag = "frm_Rel_Compras_Outras_Entradas_Produto"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Produto.Text = "Produto"
        '
        'mnu_Compras_Relatorios_Outras_Entradas_Entidade
        '
        Me.mnu_Compras_Relatorios_Outras_Entradas_Entidade.Name = "mnu_Compras_Relatorios_Outras_Entradas_Entidade"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Entidade.Size = New System.Drawing.Size(209, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas_Entidade.Tag = "frm_Rel_Compras_Outras_Entradas_Entidade"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Entidade.Text = "Entidade"
        '
        'mnu_Compras_Relatorios_Outras_Entradas_Documento
        '
        Me.mnu_Compras_Relatorios_Outras_Entradas_Documento.Name = "mnu_Compras_Relatorios_Outras_Entradas_Documento"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Documento.Size = New System.Drawing.Size(209, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas_Documento.Tag = "frm_Rel_Compras_Outras_Entradas_Documento"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Documento.Text = "Documento"
        '
        'mnu_Compras_Relatorios_Outras_Entradas_CFOP
        '
        Me.mnu_Compras_Relatorios_Outras_Entradas_CFOP.Name = "mnu_Compras_Relatorios_Outras_Entradas_CFOP"
        Me.mnu_Compras_Relatorios_Outras_Entradas_CFOP.Size = New System.Drawing.Size(209, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas_CFOP.Tag = "frm_Rel_Compras_Outras_Entradas_CFOP"
        Me.mnu_Compras_Relatorios_Outras_Entradas_CFOP.Text = "CFOP"
        '
        'mnu_Compras_Relatorios_Outras_Entradas_EstadoUF
        '
        Me.mnu_Compras_Relatorios_Outras_Entradas_EstadoUF.Name = "mnu_Compras_Relatorios_Outras_Entradas_EstadoUF"
        Me.mnu_Compras_Relatorios_Outras_Entradas_EstadoUF.Size = New System.Drawing.Size(209, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas_EstadoUF.Tag = "frm_Rel_Compras_Outras_Entradas_EstadoUF"
        Me.mnu_Compras_Relatorios_Outras_Entradas_EstadoUF.Text = "Estado/UF"
        '
        'mnu_Compras_Relatorios_Outras_Entradas_Filial
        '
        Me.mnu_Compras_Relatorios_Outras_Entradas_Filial.Name = "mnu_Compras_Relatorios_Outras_Entradas_Filial"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Filial.Size = New System.Drawing.Size(209, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas_Filial.Tag = "frm_Rel_Compras_Outras_Entradas_Filial"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Filial.Text = "Filial"
        '
        'mnu_Compras_Relatorios_Outras_Entradas_Grupo
        '
        Me.mnu_Compras_Relatorios_Outras_Entradas_Grupo.Name = "mnu_Compras_Relatorios_Outras_Entradas_Grupo"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Grupo.Size = New System.Drawing.Size(209, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas_Grupo.Tag = "frm_Rel_Compras_Outras_Entradas_Grupo"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Grupo.Text = "Grupo"
        '
        'mnu_Compras_Relatorios_Outras_Entradas_SubGrupo
        '
        Me.mnu_Compras_Relatorios_Outras_Entradas_SubGrupo.Name = "mnu_Compras_Relatorios_Outras_Entradas_SubGrupo"
        Me.mnu_Compras_Relatorios_Outras_Entradas_SubGrupo.Size = New System.Drawing.Size(209, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas_SubGrupo.Tag = "frm_Rel_Compras_Outras_Entradas_SubGrupo"
        Me.mnu_Compras_Relatorios_Outras_Entradas_SubGrupo.Text = "SubGrupo"
        '
        'mnu_Compras_Relatorios_Outras_Entradas_Funrural
        '
        Me.mnu_Compras_Relatorios_Outras_Entradas_Funrural.Name = "mnu_Compras_Relatorios_Outras_Entradas_Funrural"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Funrural.Size = New System.Drawing.Size(209, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas_Funrural.Tag = "frm_Rel_Compras_Outras_Entradas_Funrural"
        Me.mnu_Compras_Relatorios_Outras_Entradas_Funrural.Text = "Funrural"
        '
        'mnu_Compras_Relatorios_Outras_Entradas_FunruralProdutos
        '
        Me.mnu_Compras_Relatorios_Outras_Entradas_FunruralProdutos.Name = "mnu_Compras_Relatorios_Outras_Entradas_FunruralProdutos"
        Me.mnu_Compras_Relatorios_Outras_Entradas_FunruralProdutos.Size = New System.Drawing.Size(209, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas_FunruralProdutos.Tag = "frm_Rel_Compras_Outras_Entradas_Funrural_Produtos"
        Me.mnu_Compras_Relatorios_Outras_Entradas_FunruralProdutos.Text = "Funrural - Produtos"
        '
        'mnu_Compras_Relatorios_Outras_Entradas_FunruralNatureza
        '
        Me.mnu_Compras_Relatorios_Outras_Entradas_FunruralNatureza.Name = "mnu_Compras_Relatorios_Outras_Entradas_FunruralNatureza"
        Me.mnu_Compras_Relatorios_Outras_Entradas_FunruralNatureza.Size = New System.Drawing.Size(209, 26)
        Me.mnu_Compras_Relatorios_Outras_Entradas_FunruralNatureza.Tag = "frm_Rel_Compras_Outras_Entradas_Funrural_Natureza"
        Me.mnu_Compras_Relatorios_Outras_Entradas_FunruralNatureza.Text = "Funrural - Natureza"
        '
        'mnu_Compras_Relatorios_Solicitacao
        '
        Me.mnu_Compras_Relatorios_Solicitacao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Compras_Relatorios_Solicitacao_Produto, Me.mnu_Compras_Relatorios_Solicitacao_DataEmissao, Me.mnu_Compras_Relatorios_Solicitacao_Filial, Me.mnu_Compras_Relatorios_Solicitacao_Grupo, Me.mnu_Compras_Relatorios_Solicitacao_SubGrupo, Me.mnu_Compras_Relatorios_Solicitacao_Status, Me.ToolStripMenuItem22, Me.mnu_Compras_Relatorios_Solicitacao_TRF_Filiais})
        Me.mnu_Compras_Relatorios_Solicitacao.Name = "mnu_Compras_Relatorios_Solicitacao"
        Me.mnu_Compras_Relatorios_Solicitacao.Size = New System.Drawing.Size(204, 26)
        Me.mnu_Compras_Relatorios_Solicitacao.Text = "Solicitação"
        '
        'mnu_Compras_Relatorios_Solicitacao_Produto
        '
        Me.mnu_Compras_Relatorios_Solicitacao_Produto.Name = "mnu_Compras_Relatorios_Solicitacao_Produto"
        Me.mnu_Compras_Relatorios_Solicitacao_Produto.Size = New System.Drawing.Size(239, 26)
        Me.mnu_Compras_Relatorios_Solicitacao_Produto.Tag = "frm_Rel_Compras_Solicitacao_Produto"
        Me.mnu_Compras_Relatorios_Solicitacao_Produto.Text = "Produto"
        '
        'mnu_Compras_Relatorios_Solicitacao_DataEmissao
        '
        Me.mnu_Compras_Relatorios_Solicitacao_DataEmissao.Name = "mnu_Compras_Relatorios_Solicitacao_DataEmissao"
        Me.mnu_Compras_Relatorios_Solicitacao_DataEmissao.Size = New System.Drawing.Size(239, 26)
        Me.mnu_Compras_Relatorios_Solicitacao_DataEmissao.Tag = "frm_Rel_Compras_Solicitacao_Data_Emissao"
        Me.mnu_Compras_Relatorios_Solicitacao_DataEmissao.Text = "Data Emissão"
        '
        'mnu_Compras_Relatorios_Solicitacao_Filial
        '
        Me.mnu_Compras_Relatorios_Solicitacao_Filial.Name = "mnu_Compras_Relatorios_Solicitacao_Filial"
        Me.mnu_Compras_Relatorios_Solicitacao_Filial.Size = New System.Drawing.Size(239, 26)
        Me.mnu_Compras_Relatorios_Solicitacao_Filial.Tag = "frm_Rel_Compras_Solicitacao_Filial"
        Me.mnu_Compras_Relatorios_Solicitacao_Filial.Text = "Filial"
        '
        'mnu_Compras_Relatorios_Solicitacao_Grupo
        '
        Me.mnu_Compras_Relatorios_Solicitacao_Grupo.Name = "mnu_Compras_Relatorios_Solicitacao_Grupo"
        Me.mnu_Compras_Relatorios_Solicitacao_Grupo.Size = New System.Drawing.Size(239, 26)
        Me.mnu_Compras_Relatorios_Solicitacao_Grupo.Tag = "frm_Rel_Compras_Solicitacao_Grupo"
        Me.mnu_Compras_Relatorios_Solicitacao_Grupo.Text = "Grupo"
        '
        'mnu_Compras_Relatorios_Solicitacao_SubGrupo
        '
        Me.mnu_Compras_Relatorios_Solicitacao_SubGrupo.Name = "mnu_Compras_Relatorios_Solicitacao_SubGrupo"
        Me.mnu_Compras_Relatorios_Solicitacao_SubGrupo.Size = New System.Drawing.Size(239, 26)
        Me.mnu_Compras_Relatorios_Solicitacao_SubGrupo.Tag = "frm_Rel_Compras_Solicitacao_SubGrupo"
        Me.mnu_Compras_Relatorios_Solicitacao_SubGrupo.Text = "SubGrupo"
        '
        'mnu_Compras_Relatorios_Solicitacao_Status
        '
        Me.mnu_Compras_Relatorios_Solicitacao_Status.Name = "mnu_Compras_Relatorios_Solicitacao_Status"
        Me.mnu_Compras_Relatorios_Solicitacao_Status.Size = New System.Drawing.Size(239, 26)
        Me.mnu_Compras_Relatorios_Solicitacao_Status.Tag = "frm_Rel_Compras_Solicitacao_Status"
        Me.mnu_Compras_Relatorios_Solicitacao_Status.Text = "Status"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(236, 6)
        '
        'mnu_Compras_Relatorios_Solicitacao_TRF_Filiais
        '
        Me.mnu_Compras_Relatorios_Solicitacao_TRF_Filiais.Name = "mnu_Compras_Relatorios_Solicitacao_TRF_Filiais"
        Me.mnu_Compras_Relatorios_Solicitacao_TRF_Filiais.Size = New System.Drawing.Size(239, 26)
        Me.mnu_Compras_Relatorios_Solicitacao_TRF_Filiais.Tag = "frm_Rel_Compras_Solicitacao_TRF"
        Me.mnu_Compras_Relatorios_Solicitacao_TRF_Filiais.Text = "Transferência entre Filiais"
        '
        'ToolStripMenuItem40
        '
        Me.ToolStripMenuItem40.Name = "ToolStripMenuItem40"
        Me.ToolStripMenuItem40.Size = New System.Drawing.Size(490, 6)
        '
        'DeclaraçãoDeImportaçãoToolStripMenuItem
        '
        Me.DeclaraçãoDeImportaçãoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDeclaracaoImportacao})
        Me.DeclaraçãoDeImportaçãoToolStripMenuItem.Name = "DeclaraçãoDeImportaçãoToolStripMenuItem"
        Me.DeclaraçãoDeImportaçãoToolStripMenuItem.Size = New System.Drawing.Size(493, 26)
        Me.DeclaraçãoDeImportaçãoToolStripMenuItem.Text = "Declaração de Importação"
        '
        'mnuDeclaracaoImportacao
        '
        Me.mnuDeclaracaoImportacao.Name = "mnuDeclaracaoImportacao"
        Me.mnuDeclaracaoImportacao.Size = New System.Drawing.Size(278, 26)
        Me.mnuDeclaracaoImportacao.Tag = "DeclaracaoImportacaoView"
        Me.mnuDeclaracaoImportacao.Text = "Declaração de Importação - DI"
        '
        'mnu_GerenciadorEmpresa
        '
        Me.mnu_GerenciadorEmpresa.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_GerenciadorEmpresa_CadEmpresa, Me.mnu_GerenciadorEmpresa_CadFilial, Me.mnu_GerenciadorEmpresa_CadUsuario, Me.mnu_Gerenciador_Empresa_CadCFOP, Me.mnu_Gerenciador_Empresa_Conf_Impostos, Me.mnu_Gerenciador_Empresa_Configuracao_SPED, Me.mnu_Gerenciador_Empresa_Configuracao_Sintegra, Me.mnu_Gerenciador_Empresa_Configuracao_Markup, Me.mnu_GerenciadorEmpresa_ReceitaCREA, Me.mnu_GerenciadorEmpresa_ConfiguracaoExportaçãoContabil, Me.mnu_GerenciadorEmpresa_Configuracao_Serasa, Me.mnu_GerenciadorEmpresa_CadSerieDeNotasFiscais, Me.mnu_GerenciadorEmpresa_PeriodoContabil, Me.ConfiguraçõesZenToolStripMenuItem, Me.mnu_Painel_Gerencial, Me.PainelDeVolumetriaToolStripMenuItem})
        Me.mnu_GerenciadorEmpresa.Name = "mnu_GerenciadorEmpresa"
        Me.mnu_GerenciadorEmpresa.Size = New System.Drawing.Size(152, 21)
        Me.mnu_GerenciadorEmpresa.Text = "&Gerenciador Empresa"
        '
        'mnu_GerenciadorEmpresa_CadEmpresa
        '
        Me.mnu_GerenciadorEmpresa_CadEmpresa.Name = "mnu_GerenciadorEmpresa_CadEmpresa"
        Me.mnu_GerenciadorEmpresa_CadEmpresa.Size = New System.Drawing.Size(329, 26)
        Me.mnu_GerenciadorEmpresa_CadEmpresa.Tag = "frm_Empresa"
        Me.mnu_GerenciadorEmpresa_CadEmpresa.Text = "Cadastro de Empresas"
        '
        'mnu_GerenciadorEmpresa_CadFilial
        '
        Me.mnu_GerenciadorEmpresa_CadFilial.Name = "mnu_GerenciadorEmpresa_CadFilial"
        Me.mnu_GerenciadorEmpresa_CadFilial.Size = New System.Drawing.Size(329, 26)
        Me.mnu_GerenciadorEmpresa_CadFilial.Tag = "frm_Filial"
        Me.mnu_GerenciadorEmpresa_CadFilial.Text = "Cadastro de Filiais"
        '
        'mnu_GerenciadorEmpresa_CadUsuario
        '
        Me.mnu_GerenciadorEmpresa_CadUsuario.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEmpresas_CadastroUsuarios, Me.mnuEmpresas_SincronizarUsuarioLANTENO, Me.mnuEmpresas_CadastroUsuarios_Grupo})
        Me.mnu_GerenciadorEmpresa_CadUsuario.Name = "mnu_GerenciadorEmpresa_CadUsuario"
        Me.mnu_GerenciadorEmpresa_CadUsuario.Size = New System.Drawing.Size(329, 26)
        Me.mnu_GerenciadorEmpresa_CadUsuario.Tag = ""
        Me.mnu_GerenciadorEmpresa_CadUsuario.Text = "Cadastro de Usuários"
        '
        'mnuEmpresas_CadastroUsuarios
        '
        Me.mnuEmpresas_CadastroUsuarios.Name = "mnuEmpresas_CadastroUsuarios"
        Me.mnuEmpresas_CadastroUsuarios.Size = New System.Drawing.Size(243, 26)
        Me.mnuEmpresas_CadastroUsuarios.Tag = "frm_Usuarios"
        Me.mnuEmpresas_CadastroUsuarios.Text = "Usuários"
        '
        'mnuEmpresas_SincronizarUsuarioLANTENO
        '
        Me.mnuEmpresas_SincronizarUsuarioLANTENO.Name = "mnuEmpresas_SincronizarUsuarioLANTENO"
        Me.mnuEmpresas_SincronizarUsuarioLANTENO.Size = New System.Drawing.Size(243, 26)
        Me.mnuEmpresas_SincronizarUsuarioLANTENO.Tag = "frm_Usuarios_Sincronizar_LANTENO"
        Me.mnuEmpresas_SincronizarUsuarioLANTENO.Text = "Sincronizar Usuários LANTENO"
        '
        'mnuEmpresas_CadastroUsuarios_Grupo
        '
        Me.mnuEmpresas_CadastroUsuarios_Grupo.Name = "mnuEmpresas_CadastroUsuarios_Grupo"
        Me.mnuEmpresas_CadastroUsuarios_Grupo.Size = New System.Drawing.Size(243, 26)
        Me.mnuEmpresas_CadastroUsuarios_Grupo.Tag = "frm_Usuarios_Grupo"
        Me.mnuEmpresas_CadastroUsuarios_Grupo.Text = "Grupos de Usuários"
        '
        'mnu_Gerenciador_Empresa_CadCFOP
        '
        Me.mnu_Gerenciador_Empresa_CadCFOP.Name = "mnu_Gerenciador_Empresa_CadCFOP"
        Me.mnu_Gerenciador_Empresa_CadCFOP.Size = New System.Drawing.Size(329, 26)
        Me.mnu_Gerenciador_Empresa_CadCFOP.Tag = "frm_CFOP"
        Me.mnu_Gerenciador_Empresa_CadCFOP.Text = "Cadastro de CFOP"
        '
        'mnu_Gerenciador_Empresa_Conf_Impostos
        '
        Me.mnu_Gerenciador_Empresa_Conf_Impostos.Name = "mnu_Gerenciador_Empresa_Conf_Impostos"
        Me.mnu_Gerenciador_Empresa_Conf_Impostos.Size = New System.Drawing.Size(329, 26)
        Me.mnu_Gerenciador_Empresa_Conf_Impostos.Tag = "frm_Impostos"
        Me.mnu_Gerenciador_Empresa_Conf_Impostos.Text = "Configuração Impostos"
        '
        'mnu_Gerenciador_Empresa_Configuracao_SPED
        '
        Me.mnu_Gerenciador_Empresa_Configuracao_SPED.Name = "mnu_Gerenciador_Empresa_Configuracao_SPED"
        Me.mnu_Gerenciador_Empresa_Configuracao_SPED.Size = New System.Drawing.Size(329, 26)
        Me.mnu_Gerenciador_Empresa_Configuracao_SPED.Tag = "frm_Filial_Configuracoes_SPED"
        Me.mnu_Gerenciador_Empresa_Configuracao_SPED.Text = "Configuração SPED"
        '
        'mnu_Gerenciador_Empresa_Configuracao_Sintegra
        '
        Me.mnu_Gerenciador_Empresa_Configuracao_Sintegra.Name = "mnu_Gerenciador_Empresa_Configuracao_Sintegra"
        Me.mnu_Gerenciador_Empresa_Configuracao_Sintegra.Size = New System.Drawing.Size(329, 26)
        Me.mnu_Gerenciador_Empresa_Configuracao_Sintegra.Tag = "frm_Filial_Configuracoes_Sintegra"
        Me.mnu_Gerenciador_Empresa_Configuracao_Sintegra.Text = "Configuração SINTEGRA"
        '
        'mnu_Gerenciador_Empresa_Configuracao_Markup
        '
        Me.mnu_Gerenciador_Empresa_Configuracao_Markup.Name = "mnu_Gerenciador_Empresa_Configuracao_Markup"
        Me.mnu_Gerenciador_Empresa_Configuracao_Markup.Size = New System.Drawing.Size(329, 26)
        Me.mnu_Gerenciador_Empresa_Configuracao_Markup.Tag = "frm_Filial_Configuracoes_Markup"
        Me.mnu_Gerenciador_Empresa_Configuracao_Markup.Text = "Configuração Markup"
        '
        'mnu_GerenciadorEmpresa_ReceitaCREA
        '
        Me.mnu_GerenciadorEmpresa_ReceitaCREA.Name = "mnu_GerenciadorEmpresa_ReceitaCREA"
        Me.mnu_GerenciadorEmpresa_ReceitaCREA.Size = New System.Drawing.Size(329, 26)
        Me.mnu_GerenciadorEmpresa_ReceitaCREA.Tag = "frm_Filial_Receita_Crea"
        Me.mnu_GerenciadorEmpresa_ReceitaCREA.Text = "Configuração Receitas CREA"
        '
        'mnu_GerenciadorEmpresa_ConfiguracaoExportaçãoContabil
        '
        Me.mnu_GerenciadorEmpresa_ConfiguracaoExportaçãoContabil.Name = "mnu_GerenciadorEmpresa_ConfiguracaoExportaçãoContabil"
        Me.mnu_GerenciadorEmpresa_ConfiguracaoExportaçãoContabil.Size = New System.Drawing.Size(329, 26)
        Me.mnu_GerenciadorEmpresa_ConfiguracaoExportaçãoContabil.Tag = "frm_Empresa_Configuracao_Exportacao_CTB"
        Me.mnu_GerenciadorEmpresa_ConfiguracaoExportaçãoContabil.Text = "Configuração Exportação Contábil"
        '
        'mnu_GerenciadorEmpresa_Configuracao_Serasa
        '
        Me.mnu_GerenciadorEmpresa_Configuracao_Serasa.Name = "mnu_GerenciadorEmpresa_Configuracao_Serasa"
        Me.mnu_GerenciadorEmpresa_Configuracao_Serasa.Size = New System.Drawing.Size(329, 26)
        Me.mnu_GerenciadorEmpresa_Configuracao_Serasa.Tag = "frm_Filial_Configuracoes_Serasa"
        Me.mnu_GerenciadorEmpresa_Configuracao_Serasa.Text = "Configuração Serasa"
        '
        'mnu_GerenciadorEmpresa_CadSerieDeNotasFiscais
        '
        Me.mnu_GerenciadorEmpresa_CadSerieDeNotasFiscais.Name = "mnu_GerenciadorEmpresa_CadSerieDeNotasFiscais"
        Me.mnu_GerenciadorEmpresa_CadSerieDeNotasFiscais.Size = New System.Drawing.Size(329, 26)
        Me.mnu_GerenciadorEmpresa_CadSerieDeNotasFiscais.Tag = "frm_Filial_Serie_NF"
        Me.mnu_GerenciadorEmpresa_CadSerieDeNotasFiscais.Text = "Cadastro de Série de Notas Fiscais"
        '
        'mnu_GerenciadorEmpresa_PeriodoContabil
        '
        Me.mnu_GerenciadorEmpresa_PeriodoContabil.Name = "mnu_GerenciadorEmpresa_PeriodoContabil"
        Me.mnu_GerenciadorEmpresa_PeriodoContabil.Size = New System.Drawing.Size(329, 26)
        Me.mnu_GerenciadorEmpresa_PeriodoContabil.Tag = "frm_Configuracoes_Periodo_Contabil"
        Me.mnu_GerenciadorEmpresa_PeriodoContabil.Text = "Configuração de Período Contábil/Fiscal"
        '
        'ConfiguraçõesZenToolStripMenuItem
        '
        Me.ConfiguraçõesZenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuQDrive, Me.mnuEDoc, Me.mnuEdocClientes})
        Me.ConfiguraçõesZenToolStripMenuItem.Name = "ConfiguraçõesZenToolStripMenuItem"
        Me.ConfiguraçõesZenToolStripMenuItem.Size = New System.Drawing.Size(329, 26)
        Me.ConfiguraçõesZenToolStripMenuItem.Text = "Configurações Zen"
        '
        'mnuQDrive
        '
        Me.mnuQDrive.Name = "mnuQDrive"
        Me.mnuQDrive.Size = New System.Drawing.Size(297, 26)
        Me.mnuQDrive.Tag = "frm_Configuracoes_Mivorio_EDoc"
        Me.mnuQDrive.Text = "Configuração Q-Drive"
        '
        'mnuEDoc
        '
        Me.mnuEDoc.Name = "mnuEDoc"
        Me.mnuEDoc.Size = New System.Drawing.Size(297, 26)
        Me.mnuEDoc.Tag = "frm_Configuracoes_Mivorio_EDoc_Relatorios"
        Me.mnuEDoc.Text = "Configuração e-Doc Contabilidade"
        '
        'mnuEdocClientes
        '
        Me.mnuEdocClientes.Name = "mnuEdocClientes"
        Me.mnuEdocClientes.Size = New System.Drawing.Size(297, 26)
        Me.mnuEdocClientes.Tag = "frmConfiguracoesEdocClientes"
        Me.mnuEdocClientes.Text = "Configuração e-Doc Clientes"
        '
        'mnu_Painel_Gerencial
        '
        Me.mnu_Painel_Gerencial.Name = "mnu_Painel_Gerencial"
        Me.mnu_Painel_Gerencial.Size = New System.Drawing.Size(329, 26)
        Me.mnu_Painel_Gerencial.Tag = "frm_Painel_Gerencial"
        Me.mnu_Painel_Gerencial.Text = "Painel Gerencial"
        '
        'PainelDeVolumetriaToolStripMenuItem
        '
        Me.PainelDeVolumetriaToolStripMenuItem.Name = "PainelDeVolumetriaToolStripMenuItem"
        Me.PainelDeVolumetriaToolStripMenuItem.Size = New System.Drawing.Size(329, 26)
        Me.PainelDeVolumetriaToolStripMenuItem.Text = "Painel de Volumetria"
        '
        'mnu_Contabilidade
        '
        Me.mnu_Contabilidade.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Contabilidade_Centro_Custo, Me.mnu_Contabilidade_Consulta_Documentos_Fiscais, Me.mnu_Contabilidade_Cadastro_de_Complementares, Me.ImpostosRetidosToolStripMenuItem, Me.mnu_Contabilidade_Historicos, Me.mnu_Contabilidade_LançamentosContabeis, Me.mnu_Contabilidade_MensagemPadrao, Me.mnu_Contabilidade_ModelosRateio_Custos, Me.mnu_Contabilidade_CME, Me.mnu_Contabilidade_CME_Duplicar, Me.OrçadoXRealizadoToolStripMenuItem, Me.mnu_Contabilidade_PlanoDeContas, Me.mnu_Contabilidade_PlanoDeContas_Configuracao, Me.mnu_Contabilidade_PlanoDeContas_Gerencial, Me.mnu_Contabilidade_TabelaContabil, Me.mnu_Contabilidade_BancoDeDados, Me.mnu_Contabilidade_Relatorios_Contabeis, Me.mnu_Contabilidade_Relatorios_Fiscais, Me.mnu_Contabilidade_Plano_Contas_SKC})
        Me.mnu_Contabilidade.Name = "mnu_Contabilidade"
        Me.mnu_Contabilidade.Size = New System.Drawing.Size(103, 21)
        Me.mnu_Contabilidade.Text = "Contabilidade"
        '
        'mnu_Contabilidade_Centro_Custo
        '
        Me.mnu_Contabilidade_Centro_Custo.Name = "mnu_Contabilidade_Centro_Custo"
        Me.mnu_Contabilidade_Centro_Custo.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_Centro_Custo.Tag = "frm_Centro_Custos"
        Me.mnu_Contabilidade_Centro_Custo.Text = "Centros de Custos"
        '
        'mnu_Contabilidade_Consulta_Documentos_Fiscais
        '
        Me.mnu_Contabilidade_Consulta_Documentos_Fiscais.Name = "mnu_Contabilidade_Consulta_Documentos_Fiscais"
        Me.mnu_Contabilidade_Consulta_Documentos_Fiscais.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_Consulta_Documentos_Fiscais.Tag = "frm_Consulta_Documentos_Fiscais"
        Me.mnu_Contabilidade_Consulta_Documentos_Fiscais.Text = "Consulta Documentos Fiscais"
        '
        'mnu_Contabilidade_Cadastro_de_Complementares
        '
        Me.mnu_Contabilidade_Cadastro_de_Complementares.Name = "mnu_Contabilidade_Cadastro_de_Complementares"
        Me.mnu_Contabilidade_Cadastro_de_Complementares.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_Cadastro_de_Complementares.Tag = "frm_Contabilidade_Cadastro_de_Complementares"
        Me.mnu_Contabilidade_Cadastro_de_Complementares.Text = "Cadastro de Complementares"
        '
        'ImpostosRetidosToolStripMenuItem
        '
        Me.ImpostosRetidosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Contabilidade_Cadastro_de_Imposto_Variacao})
        Me.ImpostosRetidosToolStripMenuItem.Name = "ImpostosRetidosToolStripMenuItem"
        Me.ImpostosRetidosToolStripMenuItem.Size = New System.Drawing.Size(341, 26)
        Me.ImpostosRetidosToolStripMenuItem.Text = "Complementares"
        '
        'mnu_Contabilidade_Cadastro_de_Imposto_Variacao
        '
        Me.mnu_Contabilidade_Cadastro_de_Imposto_Variacao.Name = "mnu_Contabilidade_Cadastro_de_Imposto_Variacao"
        Me.mnu_Contabilidade_Cadastro_de_Imposto_Variacao.Size = New System.Drawing.Size(205, 26)
        Me.mnu_Contabilidade_Cadastro_de_Imposto_Variacao.Tag = "frm_Contabil_Imposto_Variacao"
        Me.mnu_Contabilidade_Cadastro_de_Imposto_Variacao.Text = "Imposto / Variação"
        '
        'mnu_Contabilidade_Historicos
        '
        Me.mnu_Contabilidade_Historicos.Name = "mnu_Contabilidade_Historicos"
        Me.mnu_Contabilidade_Historicos.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_Historicos.Tag = "frm_Contabil_Historicos"
        Me.mnu_Contabilidade_Historicos.Text = "Históricos Contábeis"
        '
        'mnu_Contabilidade_LançamentosContabeis
        '
        Me.mnu_Contabilidade_LançamentosContabeis.Name = "mnu_Contabilidade_LançamentosContabeis"
        Me.mnu_Contabilidade_LançamentosContabeis.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_LançamentosContabeis.Tag = "frm_Contabil_Lancamentos_CTB"
        Me.mnu_Contabilidade_LançamentosContabeis.Text = "Lançamentos Contábeis"
        '
        'mnu_Contabilidade_MensagemPadrao
        '
        Me.mnu_Contabilidade_MensagemPadrao.Name = "mnu_Contabilidade_MensagemPadrao"
        Me.mnu_Contabilidade_MensagemPadrao.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_MensagemPadrao.Tag = "frm_Mensagem"
        Me.mnu_Contabilidade_MensagemPadrao.Text = "Mensagens Padronizadas"
        '
        'mnu_Contabilidade_ModelosRateio_Custos
        '
        Me.mnu_Contabilidade_ModelosRateio_Custos.Name = "mnu_Contabilidade_ModelosRateio_Custos"
        Me.mnu_Contabilidade_ModelosRateio_Custos.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_ModelosRateio_Custos.Tag = "frm_Contabil_Modelo_Rateio"
        Me.mnu_Contabilidade_ModelosRateio_Custos.Text = "Modelos de Rateio de Custos"
        '
        'mnu_Contabilidade_CME
        '
        Me.mnu_Contabilidade_CME.Name = "mnu_Contabilidade_CME"
        Me.mnu_Contabilidade_CME.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_CME.Tag = "frm_CME"
        Me.mnu_Contabilidade_CME.Text = "Naturezas do Estoque"
        '
        'mnu_Contabilidade_CME_Duplicar
        '
        Me.mnu_Contabilidade_CME_Duplicar.Name = "mnu_Contabilidade_CME_Duplicar"
        Me.mnu_Contabilidade_CME_Duplicar.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_CME_Duplicar.Tag = "frm_CME_Duplicar"
        Me.mnu_Contabilidade_CME_Duplicar.Text = "Naturezas do Estoque - Duplicar"
        '
        'OrçadoXRealizadoToolStripMenuItem
        '
        Me.OrçadoXRealizadoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Cadastro_Custro_Orcado, Me.mnu_Cadastro_Receita_Realizar, Me.RelatóriosToolStripMenuItem})
        Me.OrçadoXRealizadoToolStripMenuItem.Name = "OrçadoXRealizadoToolStripMenuItem"
        Me.OrçadoXRealizadoToolStripMenuItem.Size = New System.Drawing.Size(341, 26)
        Me.OrçadoXRealizadoToolStripMenuItem.Text = "Orçado x Realizado"
        '
        'mnu_Cadastro_Custro_Orcado
        '
        Me.mnu_Cadastro_Custro_Orcado.Name = "mnu_Cadastro_Custro_Orcado"
        Me.mnu_Cadastro_Custro_Orcado.Size = New System.Drawing.Size(194, 26)
        Me.mnu_Cadastro_Custro_Orcado.Tag = "frm_Custos_Orcados"
        Me.mnu_Cadastro_Custro_Orcado.Text = "Custo Orçado"
        '
        'mnu_Cadastro_Receita_Realizar
        '
        Me.mnu_Cadastro_Receita_Realizar.Name = "mnu_Cadastro_Receita_Realizar"
        Me.mnu_Cadastro_Receita_Realizar.Size = New System.Drawing.Size(194, 26)
        Me.mnu_Cadastro_Receita_Realizar.Tag = "frm_Receita_Realizar"
        Me.mnu_Cadastro_Receita_Realizar.Text = "Receita a Realizar"
        '
        'RelatóriosToolStripMenuItem
        '
        Me.RelatóriosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Rel_Custos_Orcados_Custos_Realizados, Me.btn_Rel_ReceitaRealizar_Custos_Realizados})
        Me.RelatóriosToolStripMenuItem.Name = "RelatóriosToolStripMenuItem"
        Me.RelatóriosToolStripMenuItem.Size = New System.Drawing.Size(194, 26)
        Me.RelatóriosToolStripMenuItem.Text = "Relatórios"
        '
        'btn_Rel_Custos_Orcados_Custos_Realizados
        '
        Me.btn_Rel_Custos_Orcados_Custos_Realizados.Name = "btn_Rel_Custos_Orcados_Custos_Realizados"
        Me.btn_Rel_Custos_Orcados_Custos_Realizados.Size = New System.Drawing.Size(302, 26)
        Me.btn_Rel_Custos_Orcados_Custos_Realizados.Tag = "frm_Rel_Contabil_Custos_Custos_Orcados"
        Me.btn_Rel_Custos_Orcados_Custos_Realizados.Text = "Custo Orçado x Custo Realizado"
        '
        'btn_Rel_ReceitaRealizar_Custos_Realizados
        '
        Me.btn_Rel_ReceitaRealizar_Custos_Realizados.Name = "btn_Rel_ReceitaRealizar_Custos_Realizados"
        Me.btn_Rel_ReceitaRealizar_Custos_Realizados.Size = New System.Drawing.Size(302, 26)
        Me.btn_Rel_ReceitaRealizar_Custos_Realizados.Tag = "frm_Rel_Contabil_ReceitaRealizar"
        Me.btn_Rel_ReceitaRealizar_Custos_Realizados.Text = "Receita Realizar x Receita Realizada"
        '
        'mnu_Contabilidade_PlanoDeContas
        '
        Me.mnu_Contabilidade_PlanoDeContas.Name = "mnu_Contabilidade_PlanoDeContas"
        Me.mnu_Contabilidade_PlanoDeContas.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_PlanoDeContas.Tag = "frm_Plano_Contas"
        Me.mnu_Contabilidade_PlanoDeContas.Text = "Plano de Contas"
        '
        'mnu_Contabilidade_PlanoDeContas_Configuracao
        '
        Me.mnu_Contabilidade_PlanoDeContas_Configuracao.Name = "mnu_Contabilidade_PlanoDeContas_Configuracao"
        Me.mnu_Contabilidade_PlanoDeContas_Configuracao.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_PlanoDeContas_Configuracao.Tag = "frm_Plano_Contas_Configuracao"
        Me.mnu_Contabilidade_PlanoDeContas_Configuracao.Text = "Plano de Contas - Configuração"
        '
        'mnu_Contabilidade_PlanoDeContas_Gerencial
        '
        Me.mnu_Contabilidade_PlanoDeContas_Gerencial.Name = "mnu_Contabilidade_PlanoDeContas_Gerencial"
        Me.mnu_Contabilidade_PlanoDeContas_Gerencial.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_PlanoDeContas_Gerencial.Tag = "frm_Plano_Contas_Gerencial"
        Me.mnu_Contabilidade_PlanoDeContas_Gerencial.Text = "Plano de Contas - Gerencial"
        '
        'mnu_Contabilidade_TabelaContabil
        '
        Me.mnu_Contabilidade_TabelaContabil.Name = "mnu_Contabilidade_TabelaContabil"
        Me.mnu_Contabilidade_TabelaContabil.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_TabelaContabil.Tag = "frm_Tabela_Contabil"
        Me.mnu_Contabilidade_TabelaContabil.Text = "Tabela Contábil"
        '
        'mnu_Contabilidade_BancoDeDados
        '
        Me.mnu_Contabilidade_BancoDeDados.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Contabilidade_ReprocessarLancamentosContabeis, Me.mnu_Contabilidade_RecalcularRessarcimentoICMSST, Me.ReprocessarFinanceiroNotasFiscaisToolStripMenuItem, Me.btnManutencaoTabelasContabeis})
        Me.mnu_Contabilidade_BancoDeDados.Name = "mnu_Contabilidade_BancoDeDados"
        Me.mnu_Contabilidade_BancoDeDados.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_BancoDeDados.Text = "Banco de Dados"
        '
        'mnu_Contabilidade_ReprocessarLancamentosContabeis
        '
        Me.mnu_Contabilidade_ReprocessarLancamentosContabeis.Name = "mnu_Contabilidade_ReprocessarLancamentosContabeis"
        Me.mnu_Contabilidade_ReprocessarLancamentosContabeis.Size = New System.Drawing.Size(315, 26)
        Me.mnu_Contabilidade_ReprocessarLancamentosContabeis.Tag = "frm_Recalcula_Lancamentos_Contabeis"
        Me.mnu_Contabilidade_ReprocessarLancamentosContabeis.Text = "Reprocessar Lançamentos Contábeis"
        '
        'mnu_Contabilidade_RecalcularRessarcimentoICMSST
        '
        Me.mnu_Contabilidade_RecalcularRessarcimentoICMSST.Name = "mnu_Contabilidade_RecalcularRessarcimentoICMSST"
        Me.mnu_Contabilidade_RecalcularRessarcimentoICMSST.Size = New System.Drawing.Size(315, 26)
        Me.mnu_Contabilidade_RecalcularRessarcimentoICMSST.Tag = "frm_Recalcula_Ressarcimento_ICMS_ST"
        Me.mnu_Contabilidade_RecalcularRessarcimentoICMSST.Text = "Recalcular Ressarcimento ICMS ST"
        '
        'ReprocessarFinanceiroNotasFiscaisToolStripMenuItem
        '
        Me.ReprocessarFinanceiroNotasFiscaisToolStripMenuItem.Name = "ReprocessarFinanceiroNotasFiscaisToolStripMenuItem"
        Me.ReprocessarFinanceiroNotasFiscaisToolStripMenuItem.Size = New System.Drawing.Size(315, 26)
        Me.ReprocessarFinanceiroNotasFiscaisToolStripMenuItem.Tag = "frmReprocessamentoFinanceiroNotasFaturamento"
        Me.ReprocessarFinanceiroNotasFiscaisToolStripMenuItem.Text = "Reprocessar Financeiro Notas Fiscais"
        '
        'btnManutencaoTabelasContabeis
        '
        Me.btnManutencaoTabelasContabeis.Name = "btnManutencaoTabelasContabeis"
        Me.btnManutencaoTabelasContabeis.Size = New System.Drawing.Size(315, 26)
        Me.btnManutencaoTabelasContabeis.Text = "Manutenção Tabelas Contábeis"
        '
        'mnu_Contabilidade_Relatorios_Contabeis
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete, Me.mnu_Contabilidade_Relatorios_Contabeis_Custos, Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil, Me.mnu_Contabilidade_Relatorios_Contabeis_Razao, Me.mnu_Contabilidade_Relatorios_Contabeis_DRE})
        Me.mnu_Contabilidade_Relatorios_Contabeis.Name = "mnu_Contabilidade_Relatorios_Contabeis"
        Me.mnu_Contabilidade_Relatorios_Contabeis.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis.Text = "Relatórios Contábeis"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Balancete
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete_Conta, Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete_Mensal})
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete.Name = "mnu_Contabilidade_Relatorios_Contabeis_Balancete"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete.Text = "Balancete"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Balancete_Conta
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete_Conta.Name = "mnu_Contabilidade_Relatorios_Contabeis_Balancete_Conta"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete_Conta.Size = New System.Drawing.Size(130, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete_Conta.Tag = "frm_Rel_Contabil_Balancete_Conta"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete_Conta.Text = "Conta"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Balancete_Mensal
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete_Mensal.Name = "mnu_Contabilidade_Relatorios_Contabeis_Balancete_Mensal"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete_Mensal.Size = New System.Drawing.Size(130, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete_Mensal.Tag = "frm_Rel_Contabil_Balancete_Mensal"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Balancete_Mensal.Text = "Mensal"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Custos
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_CentroDeCustos, Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Centro_Custos_MOD2, Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Veiculo, Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao, Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao_MOD2, Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial, Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD2, Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3, Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial, Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial_MOD2, Me.MapaOrçadoXRealizadoToolStripMenuItem, Me.MapaOrçadoXRealizadoAcumuladoToolStripMenuItem})
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos.Name = "mnu_Contabilidade_Relatorios_Contabeis_Custos"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos.Text = "Custos"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Custos_CentroDeCustos
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_CentroDeCustos.Name = "mnu_Contabilidade_Relatorios_Contabeis_Custos_CentroDeCustos"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_CentroDeCustos.Size = New System.Drawing.Size(324, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_CentroDeCustos.Tag = "frm_Rel_Contabil_Custos_Centro_Custos"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_CentroDeCustos.Text = "Centro de Custos"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Custos_Centro_Custos_MOD2
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Centro_Custos_MOD2.Name = "mnu_Contabilidade_Relatorios_Contabeis_Custos_Centro_Custos_MOD2"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Centro_Custos_MOD2.Size = New System.Drawing.Size(324, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Centro_Custos_MOD2.Tag = "frm_Rel_Contabil_Custos_Centro_Custos_MOD2"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Centro_Custos_MOD2.Text = "Centro de Custos - Modelo 2"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Custos_Veiculo
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Veiculo.Name = "mnu_Contabilidade_Relatorios_Contabeis_Custos_Veiculo"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Veiculo.Size = New System.Drawing.Size(324, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Veiculo.Tag = "frm_Rel_Contabil_Custos_Centro_Custos_Veiculo"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Veiculo.Text = "Centro de Custos - Veículo"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao.Name = "mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao.Size = New System.Drawing.Size(324, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao.Tag = "frm_Rel_Contabil_Custos_Centro_Classificacao"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao.Text = "Classificação"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao_MOD2
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao_MOD2.Name = "mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao_MOD2"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao_MOD2.Size = New System.Drawing.Size(324, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao_MOD2.Tag = "frm_Rel_Contabil_Custos_Centro_Classificacao_MOD2"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao_MOD2.Text = "Classificação - Modelo 2"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial.Name = "mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial.Size = New System.Drawing.Size(324, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial.Tag = "frm_Rel_Contabil_Custos_Conta_Gerencial"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial.Text = "Conta Gerencial"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD2
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD2.Name = "mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD2"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD2.Size = New System.Drawing.Size(324, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD2.Tag = "frm_Rel_Contabil_Custos_Conta_Gerencial_MOD2"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD2.Text = "Conta Gerencial - Modelo 2"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3.Name = "mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3.Size = New System.Drawing.Size(324, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3.Tag = "frm_Rel_Contabil_Custos_Conta_Gerencial_MOD3"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3.Text = "Conta Gerencial - Modelo 3"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial.Name = "mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial.Size = New System.Drawing.Size(324, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial.Tag = "frm_Rel_Contabil_Custos_Mapa_Gerencial"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial.Text = "Mapa Gerencial"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial_MOD2
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial_MOD2.Name = "mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial_MOD2"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial_MOD2.Size = New System.Drawing.Size(324, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial_MOD2.Tag = "frm_Rel_Contabil_Custos_Mapa_Gerencial_MOD2"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial_MOD2.Text = "Mapa Gerencial - Modelo 2"
        '
        'MapaOrçadoXRealizadoToolStripMenuItem
        '
        Me.MapaOrçadoXRealizadoToolStripMenuItem.Name = "MapaOrçadoXRealizadoToolStripMenuItem"
        Me.MapaOrçadoXRealizadoToolStripMenuItem.Size = New System.Drawing.Size(324, 26)
        Me.MapaOrçadoXRealizadoToolStripMenuItem.Text = "Mapa Orçado x Realizado"
        '
        'MapaOrçadoXRealizadoAcumuladoToolStripMenuItem
        '
        Me.MapaOrçadoXRealizadoAcumuladoToolStripMenuItem.Name = "MapaOrçadoXRealizadoAcumuladoToolStripMenuItem"
        Me.MapaOrçadoXRealizadoAcumuladoToolStripMenuItem.Size = New System.Drawing.Size(324, 26)
        Me.MapaOrçadoXRealizadoAcumuladoToolStripMenuItem.Text = "Mapa Orçado x Realizado - Acumulado"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Data, Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Entidade})
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil.Name = "mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil.Text = "Lançamentos Contábeis"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Data
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Data.Name = "mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Data"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Data.Size = New System.Drawing.Size(143, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Data.Tag = "frm_Rel_Contabil_Lcto_Contabil_Data"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Data.Text = "Data"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Entidade
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Entidade.Name = "mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Entidade"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Entidade.Size = New System.Drawing.Size(143, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Entidade.Tag = "frm_Rel_Contabil_Lcto_Contabil_Entidade"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Entidade.Text = "Entidade"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_Razao
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_Razao.Name = "mnu_Contabilidade_Relatorios_Contabeis_Razao"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Razao.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_Razao.Tag = "frm_Rel_Contabil_Razao"
        Me.mnu_Contabilidade_Relatorios_Contabeis_Razao.Text = "Razão"
        '
        'mnu_Contabilidade_Relatorios_Contabeis_DRE
        '
        Me.mnu_Contabilidade_Relatorios_Contabeis_DRE.Name = "mnu_Contabilidade_Relatorios_Contabeis_DRE"
        Me.mnu_Contabilidade_Relatorios_Contabeis_DRE.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Contabilidade_Relatorios_Contabeis_DRE.Tag = "frm_Rel_Contabil_DRE"
        Me.mnu_Contabilidade_Relatorios_Contabeis_DRE.Text = "DRE Gerencial"
        '
        'mnu_Contabilidade_Relatorios_Fiscais
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas, Me.mnu_Contabilidade_Relatorios_Fiscais_ExtratoIR, Me.mnu_Contabilidade_Relatorios_Fiscais_RessarcimentoICMSST})
        Me.mnu_Contabilidade_Relatorios_Fiscais.Name = "mnu_Contabilidade_Relatorios_Fiscais"
        Me.mnu_Contabilidade_Relatorios_Fiscais.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais.Text = "Relatórios Fiscais"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Documento, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoDetalhado, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoNatureza, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DataProduto, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Data, Me.btnRelatorioFiscalDataSuspensaoTributos, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Entidade, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOP, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOPProduto, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Cidade, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJEntidade, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJProduto, Me.TributosSuspensosToolStripMenuItem})
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas.Size = New System.Drawing.Size(234, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas.Text = "Entradas"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Documento
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Documento.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Documento"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Documento.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Documento.Tag = "frm_Rel_Fiscal_Entradas_Documento"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Documento.Text = "Documento"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoDetalhado
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoDetalhado.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoDetalhado"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoDetalhado.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoDetalhado.Tag = "frm_Rel_Fiscal_Entradas_Documento_Detalhado"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoDetalhado.Text = "Documento Detalhado"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoNatureza
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoNatureza.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoNatureza"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoNatureza.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoNatureza.Tag = "frm_Rel_Fiscal_Entradas_Documento_Natureza"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoNatureza.Text = "Documento Natureza"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_DataProduto
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DataProduto.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_DataProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DataProduto.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DataProduto.Tag = "frm_Rel_Fiscal_Entradas_DtProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DataProduto.Text = "Data Produto"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Data
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Data.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Data"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Data.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Data.Tag = "frm_Rel_Fiscal_Entradas_Data"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Data.Text = "Data"
        '
        'btnRelatorioFiscalDataSuspensaoTributos
        '
        Me.btnRelatorioFiscalDataSuspensaoTributos.Enabled = False
        Me.btnRelatorioFiscalDataSuspensaoTributos.Name = "btnRelatorioFiscalDataSuspensaoTributos"
        Me.btnRelatorioFiscalDataSuspensaoTributos.Size = New System.Drawing.Size(243, 26)
        Me.btnRelatorioFiscalDataSuspensaoTributos.Tag = "frmRelatorioFiscalLotesSuspensaoTributos"
        Me.btnRelatorioFiscalDataSuspensaoTributos.Text = "Data Suspensão Tributos"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Entidade
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Entidade.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Entidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Entidade.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Entidade.Tag = "frm_Rel_Fiscal_Entradas_Entidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Entidade.Text = "Entidade"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOP
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOP.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOP"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOP.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOP.Tag = "frm_Rel_Fiscal_Entradas_CFOP"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOP.Text = "CFOP"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOPProduto
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOPProduto.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOPProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOPProduto.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOPProduto.Tag = "frm_Rel_Fiscal_Entradas_CFOPProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOPProduto.Text = "CFOP - Produto"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Cidade
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Cidade.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Cidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Cidade.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Cidade.Tag = "frm_Rel_Fiscal_Entradas_Cidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Cidade.Text = "Cidade"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJEntidade
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJEntidade.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJEntidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJEntidade.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJEntidade.Tag = "frm_Rel_Fiscal_Entradas_DIPJ_Entidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJEntidade.Text = "DIPJ - Entidade"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJProduto
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJProduto.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJProduto.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJProduto.Tag = "frm_Rel_Fiscal_Entradas_DIPJProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJProduto.Text = "DIPJ - Produto"
        '
        'TributosSuspensosToolStripMenuItem
        '
        Me.TributosSuspensosToolStripMenuItem.Name = "TributosSuspensosToolStripMenuItem"
        Me.TributosSuspensosToolStripMenuItem.Size = New System.Drawing.Size(243, 26)
        Me.TributosSuspensosToolStripMenuItem.Tag = "frmRelatorioTributosSuspensos"
        Me.TributosSuspensosToolStripMenuItem.Text = "Tributos Suspensos"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Documento, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoDetalhado, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoNatureza, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DataProduto, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Data, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Entidade, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOP, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOPProduto, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Cidade, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJEntidade, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJProduto, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Policia_Civil, Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Retencoes, Me.VendaViajanteDARFToolStripMenuItem})
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas.Size = New System.Drawing.Size(234, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas.Text = "Saídas"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_Documento
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Documento.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_Documento"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Documento.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Documento.Tag = "frm_Rel_Fiscal_Saidas_Documento"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Documento.Text = "Documento"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoDetalhado
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoDetalhado.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoDetalhado"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoDetalhado.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoDetalhado.Tag = "frm_Rel_Fiscal_Saidas_Documento_Detalhado"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoDetalhado.Text = "Documento Detalhado"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoNatureza
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoNatureza.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoNatureza"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoNatureza.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoNatureza.Tag = "frm_Rel_Fiscal_Saidas_Documento_Natureza"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoNatureza.Text = "Documento Natureza"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_DataProduto
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DataProduto.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_DataProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DataProduto.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DataProduto.Tag = "frm_Rel_Fiscal_Saidas_DtProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DataProduto.Text = "Data Produto"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_Data
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Data.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_Data"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Data.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Data.Tag = "frm_Rel_Fiscal_Saidas_Data"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Data.Text = "Data"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_Entidade
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Entidade.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_Entidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Entidade.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Entidade.Tag = "frm_Rel_Fiscal_Saidas_Entidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Entidade.Text = "Entidade"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOP
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOP.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOP"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOP.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOP.Tag = "frm_Rel_Fiscal_Saidas_CFOP"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOP.Text = "CFOP"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOPProduto
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOPProduto.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOPProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOPProduto.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOPProduto.Tag = "frm_Rel_Fiscal_Saidas_CFOPProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOPProduto.Text = "CFOP - Produto"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_Cidade
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Cidade.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_Cidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Cidade.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Cidade.Tag = "frm_Rel_Fiscal_Saidas_Cidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Cidade.Text = "Cidade"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJEntidade
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJEntidade.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJEntidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJEntidade.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJEntidade.Tag = "frm_Rel_Fiscal_Saidas_DIPJEntidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJEntidade.Text = "DIPJ - Entidade"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJProduto
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJProduto.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJProduto.Size = New System.Drawing.Size(229, 26)
    End Sub

End Class
