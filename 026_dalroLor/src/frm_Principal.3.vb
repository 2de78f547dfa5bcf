Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes.Text = "Clientes"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesVendedores
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesVendedores.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesVendedores"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesVendedores.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesVendedores.Tag = "frm_Rel_Cadastros_Entidades_Clientes_Vendedor"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesVendedores.Text = "Clientes - Vendedores"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesTipo
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesTipo.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesTipo"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesTipo.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesTipo.Tag = "frm_Rel_Cadastros_Entidades_Clientes_Tipo"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesTipo.Text = "Clientes - Tipo"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesCidade
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesCidade.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesCidade"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesCidade.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesCidade.Tag = "frm_Rel_Cadastros_Entidades_Clientes_Cidade"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesCidade.Text = "Clientes - Cidade"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesEstadoUF
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesEstadoUF.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesEstadoUF"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesEstadoUF.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesEstadoUF.Tag = "frm_Rel_Cadastros_Entidades_Clientes_Estado_UF"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesEstadoUF.Text = "Clientes - Estado/UF"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento.Tag = "frm_Rel_Cadastros_Entidades_Clientes_Melhor_Dia"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento.Text = "Clientes - Melhor Dia de Vencimento"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_Fornecedores
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Fornecedores.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_Fornecedores"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Fornecedores.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Fornecedores.Tag = "frm_Rel_Cadastros_Entidades_Fornecedores"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Fornecedores.Text = "Fornecedores"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_Transportadores
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Transportadores.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_Transportadores"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Transportadores.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Transportadores.Tag = "frm_Rel_Cadastros_Entidades_Transportadores"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Transportadores.Text = "Transportadores"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_Vendedores
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Vendedores.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_Vendedores"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Vendedores.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Vendedores.Tag = "frm_Rel_Cadastros_Entidades_Vendedores"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Vendedores.Text = "Vendedores"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_Funcionarios
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Funcionarios.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_Funcionarios"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Funcionarios.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Funcionarios.Tag = "frm_Rel_Cadastros_Entidades_Funcionarios"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Funcionarios.Text = "Funcionários"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ.Name = "mnu_Financeiro_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ"
        Me.mnu_Financeiro_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ.Tag = "frm_Rel_Cadastros_Entidades_Grafico_CPF_CNPJ"
        Me.mnu_Financeiro_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ.Text = "Gráfico - CPF/CNPJ"
        '
        'ToolStripMenuItem_Financeiro_Cadastros
        '
        Me.ToolStripMenuItem_Financeiro_Cadastros.Name = "ToolStripMenuItem_Financeiro_Cadastros"
        Me.ToolStripMenuItem_Financeiro_Cadastros.Size = New System.Drawing.Size(304, 6)
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_Mala_Direta
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Mala_Direta.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_Mala_Direta"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Mala_Direta.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Mala_Direta.Tag = "frm_Rel_Cadastros_Entidades_Mala_Direta"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Mala_Direta.Text = "Mala Direta"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_Aniversarios
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Aniversarios.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_Aniversarios"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Aniversarios.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Aniversarios.Tag = "frm_Rel_Cadastros_Entidades_Aniversario"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Aniversarios.Text = "Aniversários"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Usuarios
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios_Cadastro, Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios_Permissoes})
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios.Name = "mnu_Financeiro_Relatorios_Cadastros_Usuarios"
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios.Size = New System.Drawing.Size(149, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios.Text = "Usuários"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Usuarios_Cadastro
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios_Cadastro.Name = "mnu_Financeiro_Relatorios_Cadastros_Usuarios_Cadastro"
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios_Cadastro.Size = New System.Drawing.Size(157, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios_Cadastro.Tag = "frm_Rel_Cadastros_Usuarios_Cadastro"
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios_Cadastro.Text = "Cadastro"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Usuarios_Permissoes
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios_Permissoes.Name = "mnu_Financeiro_Relatorios_Cadastros_Usuarios_Permissoes"
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios_Permissoes.Size = New System.Drawing.Size(157, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios_Permissoes.Tag = "frm_Rel_Cadastros_Usuarios_Permissoes"
        Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios_Permissoes.Text = "Permissões"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_ContasAReceber_Cliente, Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira, Me.mnu_Financeiro_Relatorios_ContasAReceber_CarteiraModelo2, Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela, Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela_Modelo2, Me.mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod1, Me.mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod2, Me.mnu_Financeiro_Relatorios_ContasAReceber_Centro_Custo, Me.mnu_Financeiro_Relatorios_ContasAReceber_Cobranca_Convenios, Me.mnu_Financeiro_Relatorios_ContasAReceber_Conta_Gerencial, Me.mnu_Financeiro_Relatorios_ContasAReceber_DataDeVencimento, Me.mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento, Me.mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento_Modelo2, Me.mnu_Financeiro_Relatorios_ContasAReceber_Regiao, Me.mnu_Financeiro_Relatorios_ContasAReceber_TipoDeEntidade, Me.mnu_Financeiro_Relatorios_ContasAReceber_Vendedor, Me.mnu_Financeiro_Relatorios_ContasAReceber_Despesa_Cartao})
        Me.mnu_Financeiro_Relatorios_ContasAReceber.Name = "mnu_Financeiro_Relatorios_ContasAReceber"
        Me.mnu_Financeiro_Relatorios_ContasAReceber.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber.Text = "Contas a Receber"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Cliente
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Cliente.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Cliente"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Cliente.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Cliente.Tag = "frm_Rel_Financeiro_Contas_Receber_Cliente"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Cliente.Text = "Cliente"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Carteira
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Carteira"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira.Tag = "frm_Rel_Financeiro_Contas_Receber_Carteira"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira.Text = "Carteira"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_CarteiraModelo2
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_CarteiraModelo2.Name = "mnu_Financeiro_Relatorios_ContasAReceber_CarteiraModelo2"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_CarteiraModelo2.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_CarteiraModelo2.Tag = "frm_Rel_Financeiro_Contas_Receber_Carteira_Modelo2"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_CarteiraModelo2.Text = "Carteira - Modelo 2"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela.Tag = "frm_Rel_Financeiro_Contas_Receber_Carteira_Parcela"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela.Text = "Carteira - Parcela"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela_Modelo2
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela_Modelo2.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela_Modelo2"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela_Modelo2.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela_Modelo2.Tag = "frm_Rel_Financeiro_Contas_Receber_Carteira_Parcela_Modelo2"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela_Modelo2.Text = "Carteira - Parcela Modelo 2"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod1
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod1.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod1"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod1.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod1.Tag = "frm_Rel_Financeiro_Contas_Receber_Carta_Cobranca_Modelo1"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod1.Text = "Carta de Cobrança"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod2
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod2.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod2"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod2.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod2.Tag = "frm_Rel_Financeiro_Contas_Receber_Carta_Cobranca_Modelo2"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod2.Text = "Carta de Cobrança - Modelo 2"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Centro_Custo
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Centro_Custo.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Centro_Custo"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Centro_Custo.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Centro_Custo.Tag = "frm_Rel_Financeiro_Contas_Receber_Centro_Custo"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Centro_Custo.Text = "Centro de Custo - Desdobramento"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Cobranca_Convenios
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Cobranca_Convenios.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Cobranca_Convenios"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Cobranca_Convenios.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Cobranca_Convenios.Tag = "frm_Rel_Financeiro_Contas_Receber_Cobranca_Convenio"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Cobranca_Convenios.Text = "Cobrança de Convênios"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Conta_Gerencial
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Conta_Gerencial.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Conta_Gerencial"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Conta_Gerencial.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Conta_Gerencial.Tag = "frm_Rel_Financeiro_Contas_Receber_Conta_Gerencial"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Conta_Gerencial.Text = "Conta Gerencial - Desdobramento"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_DataDeVencimento
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_DataDeVencimento.Name = "mnu_Financeiro_Relatorios_ContasAReceber_DataDeVencimento"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_DataDeVencimento.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_DataDeVencimento.Tag = "frm_Rel_Financeiro_Contas_Receber_Data_Vencimento"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_DataDeVencimento.Text = "Data de Vencimento"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento.Name = "mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento.Tag = "frm_Rel_Financeiro_Contas_Receber_Forma_Pagamento"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento.Text = "Forma de Pagamento"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento_Modelo2
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento_Modelo2.Name = "mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento_Modelo2"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento_Modelo2.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento_Modelo2.Tag = "frm_Rel_Financeiro_Contas_Receber_Forma_Pagamento_Modelo2"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento_Modelo2.Text = "Forma de Pagamento - Modelo 2"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Regiao
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Regiao.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Regiao"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Regiao.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Regiao.Tag = "frm_Rel_Financeiro_Contas_Receber_Regiao"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Regiao.Text = "Região"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_TipoDeEntidade
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_TipoDeEntidade.Name = "mnu_Financeiro_Relatorios_ContasAReceber_TipoDeEntidade"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_TipoDeEntidade.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_TipoDeEntidade.Tag = "frm_Rel_Financeiro_Contas_Receber_Tipo_Entidade"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_TipoDeEntidade.Text = "Tipo de Entidade"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Vendedor
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Vendedor.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Vendedor"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Vendedor.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Vendedor.Tag = "frm_Rel_Financeiro_Contas_Receber_Vendedor"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Vendedor.Text = "Vendedor"
        '
        'mnu_Financeiro_Relatorios_ContasAReceber_Despesa_Cartao
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Despesa_Cartao.Name = "mnu_Financeiro_Relatorios_ContasAReceber_Despesa_Cartao"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Despesa_Cartao.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Despesa_Cartao.Tag = "frm_Rel_Financeiro_Contas_Receber_Despesa_Cartao"
        Me.mnu_Financeiro_Relatorios_ContasAReceber_Despesa_Cartao.Text = "Despesa Cartão"
        '
        'mnu_Financeiro_Relatorios_ContasAReceberJuros
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceberJuros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_ContasAReceberJuros_Cliente})
        Me.mnu_Financeiro_Relatorios_ContasAReceberJuros.Name = "mnu_Financeiro_Relatorios_ContasAReceberJuros"
        Me.mnu_Financeiro_Relatorios_ContasAReceberJuros.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceberJuros.Text = "Contas a Receber - Juros"
        '
        'mnu_Financeiro_Relatorios_ContasAReceberJuros_Cliente
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceberJuros_Cliente.Name = "mnu_Financeiro_Relatorios_ContasAReceberJuros_Cliente"
        Me.mnu_Financeiro_Relatorios_ContasAReceberJuros_Cliente.Size = New System.Drawing.Size(130, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceberJuros_Cliente.Tag = "frm_Rel_Financeiro_Contas_Receber_Juros_Cliente"
        Me.mnu_Financeiro_Relatorios_ContasAReceberJuros_Cliente.Text = "Cliente"
        '
        'mnu_Financeiro_Relatorios_ContasAReceberPosicao
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_Cliente, Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeVencimento, Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeEmissao, Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_TipoDeEntidade})
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao.Name = "mnu_Financeiro_Relatorios_ContasAReceberPosicao"
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao.Text = "Contas a Receber - Posição"
        '
        'mnu_Financeiro_Relatorios_ContasAReceberPosicao_Cliente
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_Cliente.Name = "mnu_Financeiro_Relatorios_ContasAReceberPosicao_Cliente"
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_Cliente.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_Cliente.Tag = "frm_Rel_Financeiro_Contas_Receber_Posicao_Cliente"
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_Cliente.Text = "Cliente"
        '
        'mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeVencimento
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeVencimento.Name = "mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeVencimento"
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeVencimento.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeVencimento.Tag = "frm_Rel_Financeiro_Contas_Receber_Posicao_Data_Vencimento"
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeVencimento.Text = "Data de Vencimento"
        '
        'mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeEmissao
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeEmissao.Name = "mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeEmissao"
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeEmissao.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeEmissao.Tag = "frm_Rel_Financeiro_Contas_Receber_Posicao_Data_Emissao"
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_DataDeEmissao.Text = "Data de Emissão"
        '
        'mnu_Financeiro_Relatorios_ContasAReceberPosicao_TipoDeEntidade
        '
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_TipoDeEntidade.Name = "mnu_Financeiro_Relatorios_ContasAReceberPosicao_TipoDeEntidade"
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_TipoDeEntidade.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_TipoDeEntidade.Tag = "frm_Rel_Financeiro_Contas_Receber_Posicao_Tipo_Entidade"
        Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao_TipoDeEntidade.Text = "Tipo de Entidade"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_ContasAPagar_Carteira, Me.mnu_Financeiro_Relatorios_ContasAPagar_Fornecedor, Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeVencimento, Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeEmissao, Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeLancamento, Me.mnu_Financeiro_Relatorios_ContasAPagar_TipoDeEntidade, Me.mnu_Financeiro_Relatorios_ContasAPagar_Moeda, Me.mnu_Financeiro_Relatorios_ContasAPagar_Conta_Gerencial, Me.mnu_Financeiro_Relatorios_ContasAPagar_Centro_Custo})
        Me.mnu_Financeiro_Relatorios_ContasAPagar.Name = "mnu_Financeiro_Relatorios_ContasAPagar"
        Me.mnu_Financeiro_Relatorios_ContasAPagar.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar.Text = "Contas a Pagar"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar_Carteira
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Carteira.Name = "mnu_Financeiro_Relatorios_ContasAPagar_Carteira"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Carteira.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Carteira.Tag = "frm_Rel_Financeiro_Contas_Pagar_Carteira"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Carteira.Text = "Carteira"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar_Fornecedor
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Fornecedor.Name = "mnu_Financeiro_Relatorios_ContasAPagar_Fornecedor"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Fornecedor.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Fornecedor.Tag = "frm_Rel_Financeiro_Contas_Pagar_Fornecedor"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Fornecedor.Text = "Fornecedor"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar_DataDeVencimento
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeVencimento.Name = "mnu_Financeiro_Relatorios_ContasAPagar_DataDeVencimento"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeVencimento.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeVencimento.Tag = "frm_Rel_Financeiro_Contas_Pagar_Data_Vencimento"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeVencimento.Text = "Data de Vencimento"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar_DataDeEmissao
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeEmissao.Name = "mnu_Financeiro_Relatorios_ContasAPagar_DataDeEmissao"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeEmissao.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeEmissao.Tag = "frm_Rel_Financeiro_Contas_Pagar_Data_Emissao"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeEmissao.Text = "Data de Emissão"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar_DataDeLancamento
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeLancamento.Name = "mnu_Financeiro_Relatorios_ContasAPagar_DataDeLancamento"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeLancamento.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeLancamento.Tag = "frm_Rel_Financeiro_Contas_Pagar_Data_Lancamento"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_DataDeLancamento.Text = "Data de Lançamento"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar_TipoDeEntidade
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar_TipoDeEntidade.Name = "mnu_Financeiro_Relatorios_ContasAPagar_TipoDeEntidade"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_TipoDeEntidade.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar_TipoDeEntidade.Tag = "frm_Rel_Financeiro_Contas_Pagar_Tipo_Entidade"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_TipoDeEntidade.Text = "Tipo de Entidade"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar_Moeda
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Moeda.Name = "mnu_Financeiro_Relatorios_ContasAPagar_Moeda"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Moeda.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Moeda.Tag = "frm_Rel_Financeiro_Contas_Pagar_Moeda"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Moeda.Text = "Moeda"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar_Conta_Gerencial
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Conta_Gerencial.Name = "mnu_Financeiro_Relatorios_ContasAPagar_Conta_Gerencial"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Conta_Gerencial.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Conta_Gerencial.Tag = "frm_Rel_Financeiro_Contas_Pagar_Conta_Gerencial"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Conta_Gerencial.Text = "Conta Gerencial - Desdobramento"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar_Centro_Custo
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Centro_Custo.Name = "mnu_Financeiro_Relatorios_ContasAPagar_Centro_Custo"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Centro_Custo.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Centro_Custo.Tag = "frm_Rel_Financeiro_Contas_Pagar_Centro_Custo"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Centro_Custo.Text = "Centro de Custo - Desdobramento"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar_Juros
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Juros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_ContasAPagar_Juros_Fornecedor})
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Juros.Name = "mnu_Financeiro_Relatorios_ContasAPagar_Juros"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Juros.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Juros.Text = "Contas a Pagar - Juros"
        '
        'mnu_Financeiro_Relatorios_ContasAPagar_Juros_Fornecedor
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Juros_Fornecedor.Name = "mnu_Financeiro_Relatorios_ContasAPagar_Juros_Fornecedor"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Juros_Fornecedor.Size = New System.Drawing.Size(160, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Juros_Fornecedor.Tag = "frm_Rel_Financeiro_Contas_Pagar_Juros_Fornecedor"
        Me.mnu_Financeiro_Relatorios_ContasAPagar_Juros_Fornecedor.Text = "Fornecedor"
        '
        'mnu_Financeiro_Relatorios_ContasAPagarPosicao
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_Fornecedor, Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeVencimento, Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeEmissao, Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_TipoDeEntidade})
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao.Name = "mnu_Financeiro_Relatorios_ContasAPagarPosicao"
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao.Text = "Contas a Pagar - Posição"
        '
        'mnu_Financeiro_Relatorios_ContasAPagarPosicao_Fornecedor
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_Fornecedor.Name = "mnu_Financeiro_Relatorios_ContasAPagarPosicao_Fornecedor"
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_Fornecedor.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_Fornecedor.Tag = "frm_Rel_Financeiro_Contas_Pagar_Posicao_Fornecedor"
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_Fornecedor.Text = "Fornecedor"
        '
        'mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeVencimento
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeVencimento.Name = "mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeVencimento"
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeVencimento.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeVencimento.Tag = "frm_Rel_Financeiro_Contas_Pagar_Posicao_DtVencimento"
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeVencimento.Text = "Data de Vencimento"
        '
        'mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeEmissao
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeEmissao.Name = "mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeEmissao"
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeEmissao.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeEmissao.Tag = "frm_Rel_Financeiro_Contas_Pagar_Posicao_DtEmissao"
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeEmissao.Text = "Data de Emissão"
        '
        'mnu_Financeiro_Relatorios_ContasAPagarPosicao_TipoDeEntidade
        '
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_TipoDeEntidade.Name = "mnu_Financeiro_Relatorios_ContasAPagarPosicao_TipoDeEntidade"
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_TipoDeEntidade.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_TipoDeEntidade.Tag = "frm_Rel_Financeiro_Contas_Pagar_Posicao_Tipo_Entidade"
        Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao_TipoDeEntidade.Text = "Tipo de Entidade"
        '
        'mnu_Financeiro_Relatorios_ChequesEmitidos
        '
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeLancamento, Me.mnu_Financeiro_Relatorios_ChequesEmitidos_Entidade, Me.mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeBomPara})
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos.Name = "mnu_Financeiro_Relatorios_ChequesEmitidos"
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos.Text = "Cheques Emitidos"
        '
        'mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeLancamento
        '
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeLancamento.Name = "mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeLancamento"
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeLancamento.Size = New System.Drawing.Size(218, 26)
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeLancamento.Tag = "frm_Rel_Financeiro_Cheques_Emitidos_Data_de_Lancamento"
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeLancamento.Text = "Data de Lançamento"
        '
        'mnu_Financeiro_Relatorios_ChequesEmitidos_Entidade
        '
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_Entidade.Name = "mnu_Financeiro_Relatorios_ChequesEmitidos_Entidade"
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_Entidade.Size = New System.Drawing.Size(218, 26)
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_Entidade.Tag = "frm_Rel_Financeiro_Cheques_Emitidos_Entidade"
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_Entidade.Text = "Entidade"
        '
        'mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeBomPara
        '
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeBomPara.Name = "mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeBomPara"
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeBomPara.Size = New System.Drawing.Size(218, 26)
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeBomPara.Tag = "frm_Rel_Financeiro_Cheques_Emitidos_Data_Bom_Para"
        Me.mnu_Financeiro_Relatorios_ChequesEmitidos_DataDeBomPara.Text = "Data de Bom Para"
        '
        'mnu_Financeiro_Relatorios_ChequesRecebidos
        '
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_ChequesRecebidos_DataDeLancamento, Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Entidade, Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Data, Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Data_Movimentacao})
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos.Name = "mnu_Financeiro_Relatorios_ChequesRecebidos"
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos.Text = "Cheques Recebidos"
        '
        'mnu_Financeiro_Relatorios_ChequesRecebidos_DataDeLancamento
        '
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_DataDeLancamento.Name = "mnu_Financeiro_Relatorios_ChequesRecebidos_DataDeLancamento"
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_DataDeLancamento.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_DataDeLancamento.Tag = "frm_Rel_Financeiro_Cheques_Recebidos_Data_de_Lancamento"
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_DataDeLancamento.Text = "Data de Lançamento"
        '
        'mnu_Financeiro_Relatorios_ChequesRecebidos_Entidade
        '
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Entidade.Name = "mnu_Financeiro_Relatorios_ChequesRecebidos_Entidade"
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Entidade.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Entidade.Tag = "frm_Rel_Financeiro_Cheques_Recebidos_Entidade"
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Entidade.Text = "Entidade"
        '
        'mnu_Financeiro_Relatorios_ChequesRecebidos_Data
        '
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Data.Name = "mnu_Financeiro_Relatorios_ChequesRecebidos_Data"
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Data.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Data.Tag = "frm_Rel_Financeiro_Cheques_Recebidos_Data_Bom_Para"
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Data.Text = "Data de Bom Para"
        '
        'mnu_Financeiro_Relatorios_ChequesRecebidos_Data_Movimentacao
        '
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Data_Movimentacao.Name = "mnu_Financeiro_Relatorios_ChequesRecebidos_Data_Movimentacao"
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Data_Movimentacao.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Data_Movimentacao.Tag = "frm_Rel_Financeiro_Cheques_Recebidos_Data_Bom_Para_Movimentacao"
        Me.mnu_Financeiro_Relatorios_ChequesRecebidos_Data_Movimentacao.Text = "Data de Bom Para - Movimentação"
        '
        'mnu_Financeiro_Relatorios_Duplicatas
        '
        Me.mnu_Financeiro_Relatorios_Duplicatas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Receber, Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber, Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Simplificado, Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Adiantamentos, Me.ToolStripMenuItem15, Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Pagar, Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar, Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Simplificado, Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Adiantamentos})
        Me.mnu_Financeiro_Relatorios_Duplicatas.Name = "mnu_Financeiro_Relatorios_Duplicatas"
        Me.mnu_Financeiro_Relatorios_Duplicatas.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_Duplicatas.Text = "Duplicatas"
        '
        'mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Receber
        '
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Receber.Name = "mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Receber"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Receber.Size = New System.Drawing.Size(415, 26)
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Receber.Tag = "frm_Rel_Financeiro_Livro_Duplicatas_AReceber"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Receber.Text = "Livro Registro Duplicatas a Receber"
        '
        'mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber
        '
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber.Name = "mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber.Size = New System.Drawing.Size(415, 26)
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber.Tag = "frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber.Text = "Livro Razão de Duplicatas a Receber"
        '
        'mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Simplificado
        '
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Simplificado.Name = "mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Simplificado"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Simplificado.Size = New System.Drawing.Size(415, 26)
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Simplificado.Tag = "frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber_Simplificado"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Simplificado.Text = "Livro Razão de Duplicatas a Receber - Simplificado"
        '
        'mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Adiantamentos
        '
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Adiantamentos.Name = "mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Adiantamentos"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Adiantamentos.Size = New System.Drawing.Size(415, 26)
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Adiantamentos.Tag = "frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber_Adiantamentos"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Adiantamentos.Text = "Livro Razão de Duplicatas a Receber - Adiantamentos"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(412, 6)
        '
        'mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Pagar
        '
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Pagar.Name = "mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Pagar"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Pagar.Size = New System.Drawing.Size(415, 26)
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Pagar.Tag = "frm_Rel_Financeiro_Livro_Duplicatas_APagar"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Pagar.Text = "Livro Registro Duplicatas a Pagar"
        '
        'mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar
        '
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar.Name = "mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar.Size = New System.Drawing.Size(415, 26)
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar.Tag = "frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar.Text = "Livro Razão de Duplicatas a Pagar"
        '
        'mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Simplificado
        '
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Simplificado.Name = "mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Simplificado"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Simplificado.Size = New System.Drawing.Size(415, 26)
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Simplificado.Tag = "frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar_Simplificado"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Simplificado.Text = "Livro Razão de Duplicatas a Pagar - Simplificado"
        '
        'mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Adiantamentos
        '
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Adiantamentos.Name = "mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Adiantamentos"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Adiantamentos.Size = New System.Drawing.Size(415, 26)
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Adiantamentos.Tag = "frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar_Adiantamentos"
        Me.mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Adiantamentos.Text = "Livro Razão de Duplicatas a Pagar - Adiantamentos"
        '
        'mnu_Financeiro_Relatorios_Extrato_Bancario
        '
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_Extrato_Bancario_Data_Lancamento, Me.mnu_Financeiro_Relatorios_Extrato_Bancario_ContaCorrente})
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario.Name = "mnu_Financeiro_Relatorios_Extrato_Bancario"
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario.Text = "Extrato Bancário"
        '
        'mnu_Financeiro_Relatorios_Extrato_Bancario_Data_Lancamento
        '
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario_Data_Lancamento.Name = "mnu_Financeiro_Relatorios_Extrato_Bancario_Data_Lancamento"
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario_Data_Lancamento.Size = New System.Drawing.Size(218, 26)
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario_Data_Lancamento.Tag = "frm_Rel_Financeiro_Extrato_Bancario_Data_Lancamento"
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario_Data_Lancamento.Text = "Data de Lançamento"
        '
        'mnu_Financeiro_Relatorios_Extrato_Bancario_ContaCorrente
        '
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario_ContaCorrente.Name = "mnu_Financeiro_Relatorios_Extrato_Bancario_ContaCorrente"
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario_ContaCorrente.Size = New System.Drawing.Size(218, 26)
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario_ContaCorrente.Tag = "frm_Rel_Financeiro_Extrato_Bancario_Conta_Corrente"
        Me.mnu_Financeiro_Relatorios_Extrato_Bancario_ContaCorrente.Text = "Conta Corrente"
        '
        'mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto
        '
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira, Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Modelo2, Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_DataDeVencimento, Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Posicoes, Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Projecoes})
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto.Name = "mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto.Text = "Fluxo de Caixa Previsto"
        '
        'mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira
        '
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira.Name = "mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira.Tag = "frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Carteira"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira.Text = "Carteira"
        '
        'mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Modelo2
        '
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Modelo2.Name = "mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Modelo2"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Modelo2.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Modelo2.Tag = "frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Carteira_Mod2"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Modelo2.Text = "Carteira - Modelo 2"
        '
        'mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_DataDeVencimento
        '
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_DataDeVencimento.Name = "mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_DataDeVencimento"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_DataDeVencimento.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_DataDeVencimento.Tag = "frm_Rel_Financeiro_Fluxo_Caixa_Previsto_DtVencimento"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_DataDeVencimento.Text = "Data de Vencimento"
        '
        'mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Posicoes
        '
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Posicoes.Name = "mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Posicoes"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Posicoes.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Posicoes.Tag = "frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Posicoes"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Posicoes.Text = "Posições"
        '
        'mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Projecoes
        '
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Projecoes.Name = "mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Projecoes"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Projecoes.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Projecoes.Tag = "frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Projecoes"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Projecoes.Text = "Projeções"
        '
        'mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado
        '
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado_DataDePagamento})
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado.Name = "mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado.Text = "Fluxo de Caixa Realizado"
        '
        'mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado_DataDePagamento
        '
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado_DataDePagamento.Name = "mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado_DataDePagamento"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado_DataDePagamento.Size = New System.Drawing.Size(212, 26)
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado_DataDePagamento.Tag = "frm_Rel_Financeiro_Fluxo_Caixa_Realizado_DtPagamento"
        Me.mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado_DataDePagamento.Text = "Data de Pagamento"
        '
        'FluxoDeCaixaPrevistoXRelalizadoToolStripMenuItem
        '
        Me.FluxoDeCaixaPrevistoXRelalizadoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CentroDeCustosToolStripMenuItem})
        Me.FluxoDeCaixaPrevistoXRelalizadoToolStripMenuItem.Name = "FluxoDeCaixaPrevistoXRelalizadoToolStripMenuItem"
        Me.FluxoDeCaixaPrevistoXRelalizadoToolStripMenuItem.Size = New System.Drawing.Size(304, 26)
        Me.FluxoDeCaixaPrevistoXRelalizadoToolStripMenuItem.Text = "Fluxo de Caixa Previsto x Realizado"
        '
        'CentroDeCustosToolStripMenuItem
        '
        Me.CentroDeCustosToolStripMenuItem.Name = "CentroDeCustosToolStripMenuItem"
        Me.CentroDeCustosToolStripMenuItem.Size = New System.Drawing.Size(197, 26)
        Me.CentroDeCustosToolStripMenuItem.Text = "Centro de Custos"
        '
        'mnu_Financeiro_Relatorios_ExtratoContaCorrente
        '
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrente, Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout2, Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout3, Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout4, Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_MovimentoContaContabil, Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_Carteira, Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_FormaPagamento, Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_Conferencia_Caixa})
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente.Name = "mnu_Financeiro_Relatorios_ExtratoContaCorrente"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente.Text = "Extrato Conta Corrente"
        '
        'mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrente
        '
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrente.Name = "mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrente"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrente.Size = New System.Drawing.Size(252, 26)
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrente.Tag = "frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrente.Text = "Conta Corrente"
        '
        'mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout2
        '
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout2.Name = "mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout2"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout2.Size = New System.Drawing.Size(252, 26)
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout2.Tag = "frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout2"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout2.Text = "Conta Corrente Layout 2"
        '
        'mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout3
        '
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout3.Name = "mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout3"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout3.Size = New System.Drawing.Size(252, 26)
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout3.Tag = "frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout3"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout3.Text = "Conta Corrente Layout 3"
        '
        'mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout4
        '
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout4.Name = "mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout4"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout4.Size = New System.Drawing.Size(252, 26)
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout4.Tag = "frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout4"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout4.Text = "Conta Corrente Layout 4"
        '
        'mnu_Financeiro_Relatorios_ExtratoContaCorrente_MovimentoContaContabil
        '
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_MovimentoContaContabil.Name = "mnu_Financeiro_Relatorios_ExtratoContaCorrente_MovimentoContaContabil"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_MovimentoContaContabil.Size = New System.Drawing.Size(252, 26)
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_MovimentoContaContabil.Tag = "frm_Rel_Financeiro_Extrato_Conta_Corrente_Mov_Conta_Contabil"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_MovimentoContaContabil.Text = "Movimento Conta Contábil"
        '
        'mnu_Financeiro_Relatorios_ExtratoContaCorrente_Carteira
        '
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_Carteira.Name = "mnu_Financeiro_Relatorios_ExtratoContaCorrente_Carteira"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_Carteira.Size = New System.Drawing.Size(252, 26)
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_Carteira.Tag = "frm_Rel_Financeiro_Extrato_Conta_Corrente_Carteira"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_Carteira.Text = "Carteira"
        '
        'mnu_Financeiro_Relatorios_ExtratoContaCorrente_FormaPagamento
        '
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_FormaPagamento.Name = "mnu_Financeiro_Relatorios_ExtratoContaCorrente_FormaPagamento"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_FormaPagamento.Size = New System.Drawing.Size(252, 26)
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_FormaPagamento.Tag = "frm_Rel_Financeiro_Extrato_Conta_Corrente_Forma_Pagamento"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_FormaPagamento.Text = "Forma Pagamento"
        '
        'mnu_Financeiro_Relatorios_ExtratoContaCorrente_Conferencia_Caixa
        '
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_Conferencia_Caixa.Name = "mnu_Financeiro_Relatorios_ExtratoContaCorrente_Conferencia_Caixa"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_Conferencia_Caixa.Size = New System.Drawing.Size(252, 26)
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_Conferencia_Caixa.Tag = "frm_Rel_Financeiro_Extrato_Conta_Corrente_Conferencia_FrPagto"
        Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente_Conferencia_Caixa.Text = "Conferência Caixa"
        '
        'mnu_Financeiro_Relatorios_Pagamentos
        '
        Me.mnu_Financeiro_Relatorios_Pagamentos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_Pagamentos_Fornecedor, Me.mnu_Financeiro_Relatorios_Pagamentos_DataDePagamento, Me.mnu_Financeiro_Relatorios_Pagamentos_ContaContabil, Me.mnu_Financeiro_Relatorios_Pagamentos_Carteira, Me.mnu_Financeiro_Relatorios_Pagamentos_Moeda, Me.mnu_Financeiro_Relatorios_Pagamentos_Descontos_Obtidos, Me.mnu_Financeiro_Relatorios_Pagamentos_Juros_Pagos})
        Me.mnu_Financeiro_Relatorios_Pagamentos.Name = "mnu_Financeiro_Relatorios_Pagamentos"
        Me.mnu_Financeiro_Relatorios_Pagamentos.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_Pagamentos.Text = "Pagamentos"
        '
        'mnu_Financeiro_Relatorios_Pagamentos_Fornecedor
        '
        Me.mnu_Financeiro_Relatorios_Pagamentos_Fornecedor.Name = "mnu_Financeiro_Relatorios_Pagamentos_Fornecedor"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Fornecedor.Size = New System.Drawing.Size(212, 26)
        Me.mnu_Financeiro_Relatorios_Pagamentos_Fornecedor.Tag = "frm_Rel_Financeiro_Pagamentos_Fornecedor"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Fornecedor.Text = "Fornecedor"
        '
        'mnu_Financeiro_Relatorios_Pagamentos_DataDePagamento
        '
        Me.mnu_Financeiro_Relatorios_Pagamentos_DataDePagamento.Name = "mnu_Financeiro_Relatorios_Pagamentos_DataDePagamento"
        Me.mnu_Financeiro_Relatorios_Pagamentos_DataDePagamento.Size = New System.Drawing.Size(212, 26)
        Me.mnu_Financeiro_Relatorios_Pagamentos_DataDePagamento.Tag = "frm_Rel_Financeiro_Pagamentos_DtPagamento"
        Me.mnu_Financeiro_Relatorios_Pagamentos_DataDePagamento.Text = "Data de Pagamento"
        '
        'mnu_Financeiro_Relatorios_Pagamentos_ContaContabil
        '
        Me.mnu_Financeiro_Relatorios_Pagamentos_ContaContabil.Name = "mnu_Financeiro_Relatorios_Pagamentos_ContaContabil"
        Me.mnu_Financeiro_Relatorios_Pagamentos_ContaContabil.Size = New System.Drawing.Size(212, 26)
        Me.mnu_Financeiro_Relatorios_Pagamentos_ContaContabil.Tag = "frm_Rel_Financeiro_Pagamentos_Conta_Contabil"
        Me.mnu_Financeiro_Relatorios_Pagamentos_ContaContabil.Text = "Conta Contábil"
        '
        'mnu_Financeiro_Relatorios_Pagamentos_Carteira
        '
        Me.mnu_Financeiro_Relatorios_Pagamentos_Carteira.Name = "mnu_Financeiro_Relatorios_Pagamentos_Carteira"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Carteira.Size = New System.Drawing.Size(212, 26)
        Me.mnu_Financeiro_Relatorios_Pagamentos_Carteira.Tag = "frm_Rel_Financeiro_Pagamentos_Carteira"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Carteira.Text = "Carteira"
        '
        'mnu_Financeiro_Relatorios_Pagamentos_Moeda
        '
        Me.mnu_Financeiro_Relatorios_Pagamentos_Moeda.Name = "mnu_Financeiro_Relatorios_Pagamentos_Moeda"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Moeda.Size = New System.Drawing.Size(212, 26)
        Me.mnu_Financeiro_Relatorios_Pagamentos_Moeda.Tag = "frm_Rel_Financeiro_Pagamentos_Moeda"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Moeda.Text = "Moeda"
        '
        'mnu_Financeiro_Relatorios_Pagamentos_Descontos_Obtidos
        '
        Me.mnu_Financeiro_Relatorios_Pagamentos_Descontos_Obtidos.Name = "mnu_Financeiro_Relatorios_Pagamentos_Descontos_Obtidos"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Descontos_Obtidos.Size = New System.Drawing.Size(212, 26)
        Me.mnu_Financeiro_Relatorios_Pagamentos_Descontos_Obtidos.Tag = "frm_Rel_Financeiro_Pagamentos_Descontos_Obtidos"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Descontos_Obtidos.Text = "Descontos Obtidos"

    End Sub

End Class
