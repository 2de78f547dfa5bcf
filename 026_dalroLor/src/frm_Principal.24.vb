' Routes the main window's menu items and toolbar buttons to child screens. Most handlers pass the
' main form, a form reference and a literal module code to CentraMDIFilho. Report entries first
' create a new report form in one of the shared fields declared here, then pass it with a name
' string, two texts and a module code to CentraMDIFilho_Relatorio. Import and export entries hand
' a form name as a string to Get_Exportacao_Arquivos. A few handlers do more: one looks up its
' module code in the database, one starts a separate finance executable with the session's branch,
' user, company and period, one updates PAF-ECF configuration before launching a validator, and a
' timer reassigns the current user to ControladorNotaTecnica. Session values come from Variaveis,
' and flags such as X_EDoc and X_Permite_Ativar_Notas_Tecnicas are read from the rest of the
' partial class.
Partial Public Class frm_Principal : Inherits System.Windows.Forms.Form
#Region "FRMs"
    ''' <summary>
    ''' Shared report-form slots. Each report handler below puts a new instance into its slot just
    ''' before opening it, so a slot refers to the most recently opened report of that kind. Because
    ''' the fields are Shared, there is one slot per process, not one per main window.
    ''' </summary>
    Public Shared frm_Rel_Faturamento_Metas_Venda_Estados As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Metas_Venda_Analise_Estados As frm_Rel_Faturamento
    ''' <summary>
    ''' Filled by two handlers, Filial and Filial Modelo 2, so this field holds whichever of the two
    ''' was opened last.
    ''' </summary>
    Public Shared frm_Rel_Faturamento_Filial As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Montagem_Carga_Comissao_MOD2 As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Contratos_HistoricoReajuste As frm_Rel_Faturamento
    Public Shared frm_Rel_Contabil_Custos_Custos_Orcados As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_ReceitaRealizar As frm_Rel_Contabil
    Public Shared frm_Rel_Financeiro_Pagamentos_Recebimentos_CentroCusto As frm_Rel_Financeiro
    Public Shared frm_Rel_Cadastros_Entidades_Clientes As frm_Rel_Cadastros
#End Region

#Region "Usado no Windows Form Designer"
#End Region

    ''' <summary>
    ''' The module code is read from TBL_FORMULARIOS_MODULOS for the row whose DS_MODULO is 'AJUDA',
    ''' instead of being a fixed number as in the other handlers. If the lookup returns a value that
    ''' is empty or not numeric, module code 8 is used.
    ''' </summary>
    Private Sub mnu_Ajuda_Notas_Tecnicas_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Ajuda_Notas_Tecnicas.Click
        'Código do Módulo
        Dim Valor_Modulo As Object = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MODULO", "TBL_FORMULARIOS_MODULOS", "DS_MODULO = '" & "AJUDA" & "'", "", "")
        ' Worked case: a lookup result of "12" passes IsNumeric and becomes 12, while Nothing or
        ' DBNull fails it and yields 8. IIf evaluates both branches before choosing, which is
        ' harmless here because both are plain values.
        Dim Codigo_Modulo As Long = CLng(IIf(IsNumeric(Valor_Modulo), Valor_Modulo, 8))
        'Chamar Formulário
        Procedures.CentraMDIFilho(Me, frm_Notas_Tecnicas, Codigo_Modulo)
    End Sub
    Private Sub mnu_Exportar_Integracao_Contabil_Mivorio_Layout_Fixo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Exportar_Integracao_Contabil_Mivorio_Layout_Fixo.Click
        ' Import and export entries pass the target form by name as a string, plus True, to
        ' Get_Exportacao_Arquivos, and send no module code. Because it is a string literal,
        ' renaming the form class does not update it.
        Get_Exportacao_Arquivos("frm_Exportar_Contabilidade_Layout_Fixo", True)
    End Sub
#Region "Avaliação"
    Private Sub mnu_Avaliação_Cadastros_Concorrentes_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Avaliação_Cadastros_Concorrentes.Click
        ' Ordinary handlers pass the main form as parent, the child form and a fixed module code.
        ' Across this file those literals range from 0 to 9, and only the Notas Técnicas handler
        ' derives its code at run time.
        CentraMDIFilho(Me, frm_Concorrente, 1)
    End Sub
    Private Sub mnu_Avaliação_Cadastros_Avaliação_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Avaliação_Cadastros_Avaliação.Click
        CentraMDIFilho(Me, frm_Avaliacao_Mercado, 1)
    End Sub
#End Region
#Region "OP's"
    Private Sub mnu_Estoque_Cadastros_Tabela_Ordem_Producao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Cadastros_Tabela_Ordem_Producao.Click
        CentraMDIFilho(Me, frm_Materiais_Ordem_Producao_Tabela_Producao, 3)
    End Sub
#End Region
#Region "Financeiro"
    Private Sub mnu_Financeiro_Cadastros_Modelo_Baixa_Titulos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Cadastros_Modelo_Baixa_Titulos.Click
        CentraMDIFilho(Me, frm_Modelo_Baixa_Titulos, 2)
    End Sub
#End Region
#Region "Metas de Venda"
    Private Sub mnu_Faturamento_Metas_Venda_Estados_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Metas_Venda_Estados.Click
        CentraMDIFilho(Me, frm_Metas_Estados, 1)
    End Sub
    Private Sub mnu_Faturamento_Relatorios_Metas_Venda_Estados_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Metas_Venda_Estados.Click
        ' A new report form is created on every click, so each opening starts from a fresh
        ' instance instead of reusing the one left in the shared field.
        frm_Rel_Faturamento_Metas_Venda_Estados = New frm_Rel_Faturamento
        ' After the form come a report name string, a descriptive text, two shorter caption texts
        ' and finally the module code.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Metas_Venda_Estados, "frm_Rel_Faturamento_Metas_Venda_Estados", "Relatório de Metas de Venda - Estado", "Metas de Venda", "Estado", 1)
    End Sub
    Private Sub mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Estados_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Estados.Click
        frm_Rel_Faturamento_Metas_Venda_Analise_Estados = New frm_Rel_Faturamento
        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Metas_Venda_Analise_Estados, "frm_Rel_Faturamento_Metas_Venda_Analise_Estados", "Relatório de Metas de Análise de Venda - Estado", "Metas de Venda", "Análise - Estado", 1)
    End Sub
#End Region
#Region "Ordens de Serviço"
    Private Sub mnu_Faturamento_OS_Consulta_Ordens_Servico_Pendentes_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_OS_Consulta_Ordens_Servico_Pendentes.Click
        'Código do Módulo
        CentraMDIFilho(Me, frm_Busca_Ordem_Servico_Pendentes, 1)
    End Sub
#End Region
#Region "Ordens de Produção Sob Encomendas"
    Private Sub mnu_Estoque_Industria_Ordem_Producao_Terceiros_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Industria_Ordem_Producao_Terceiros.Click
        CentraMDIFilho(Me, frm_Ordem_Producao_Terceiros, 3)
    End Sub
    Private Sub mnu_Importacao_Financeira_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Importacao_Financeira.Click
        ' Module code 9 appears only in this handler.
        CentraMDIFilho(Me, frm_Importacao_Financeira, 9)
    End Sub
#End Region
#Region "Inventário de Terceiros"
    Private Sub mnu_Estoque_Apuracao_Inventario_Terceiros_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Apuracao_Inventario_Terceiros.Click
        CentraMDIFilho(Me, frm_Apuracao_Estoque_Terceiros, 3)
    End Sub
#End Region
#Region "Variações de Impostos"
    Private Sub mnu_Contabilidade_Cadastro_de_Imposto_Variacao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Cadastro_de_Imposto_Variacao.Click
        CentraMDIFilho(Me, frm_Contabil_Imposto_Variacao, 1)
    End Sub
#End Region
#Region "Contratos"
    Private Sub mnu_Faturamento_Relatorios_Contratos_HistoricoReajuste_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Relatorios_Contratos_HistoricoReajuste.Click
        frm_Rel_Faturamento_Contratos_HistoricoReajuste = New frm_Rel_Faturamento
        ' The name string here has an underscore between Historico and Reajuste, unlike the field
        ' name. This string, not the field name, is what CentraMDIFilho_Relatorio receives.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Contratos_HistoricoReajuste, "frm_Rel_Faturamento_Contratos_Historico_Reajuste", "Relatório de Contratos - Histórico Reajuste", "Contratos", "Histórico", 1)
    End Sub
#End Region
#Region "Notas Técnicas"
    Private Sub tim_NTecnica_Tick(sender As System.Object, e As System.EventArgs) Handles tim_NTecnica.Tick
        ' Runs only while the flag is True. Otherwise the timer keeps its current interval and
        ' ticks again later.
        If X_Permite_Ativar_Notas_Tecnicas = True Then
            ' Disabling the timer before changing its settings and enabling it afterwards restarts
            ' the countdown, so the next tick comes one full interval after this one.
            tim_NTecnica.Enabled = False
            ' CInt converts the session user code to Int32 and raises an exception if the value is
            ' out of range or not convertible.
            ControladorNotaTecnica.Codigo_Usuario = CInt(Variaveis.Codigo_Usuario)
            ' 3600000 milliseconds is one hour, so after the first tick that passes the flag test,
            ' the user is reassigned hourly whatever interval was set before.
            tim_NTecnica.Interval = 3600000
            tim_NTecnica.Enabled = True
        End If
    End Sub
#End Region
#Region "Painel Gerencial"
    ''' <summary>
    ''' This menu item and the btn_Painel_Gerencial button further down open the same form with the
    ''' same module code 5.
    ''' </summary>
    Private Sub mnu_Painel_Gerencial_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Painel_Gerencial.Click
        'Código do Módulo
        'Chamar Formulário
        CentraMDIFilho(Me, frm_Painel_Gerencial, 5)

    End Sub
#End Region
#Region "Exportar FCI"
    Private Sub mnu_Arquivos_ExportarFCI_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Arquivos_ExportarFCI.Click
        Get_Exportacao_Arquivos("frm_Exportar_FCI", True)
    End Sub
#End Region
#Region "Manutenção Comissão"
    Private Sub btn_ManutencaoComissao_Click(sender As System.Object, e As System.EventArgs) Handles btn_ManutencaoComissao.Click
        'Código do Módulo
        'Chamar Formulário
        CentraMDIFilho(Me, frm_Comissao_Manutencao, 1)
    End Sub
#End Region

    Private Sub btn_Painel_Gerencial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Painel_Gerencial.Click
        'Código do Módulo
        'Chamar Formulário
        CentraMDIFilho(Me, frm_Painel_Gerencial, 5)
    End Sub

    Private Sub AuditoriaMFDXSistemaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AuditoriaMFDXSistemaToolStripMenuItem.Click
        CentraMDIFilho(Me, frm_Auditoria_MFD, 1)
    End Sub

    Private Sub mnuEmpresas_CadastroUsuarios_Click(sender As Object, e As EventArgs) Handles mnuEmpresas_CadastroUsuarios.Click
        'Código do Módulo
        'Chamar Formulário
        CentraMDIFilho(Me, frm_Usuarios, 5)
    End Sub
    Private Sub mnuEmpresas_SincronizarUsuarioLANTENO_Click(sender As Object, e As EventArgs) Handles mnuEmpresas_SincronizarUsuarioLANTENO.Click
        'Código do Módulo
        'Chamar Formulário
        CentraMDIFilho(Me, frm_Usuarios_Sincronizar_LANTENO, 5)
    End Sub
    Private Sub mnu_Faturamento_Cadastros_Origem_Evento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Origem_Evento.Click
        CentraMDIFilho(Me, frm_Origem_Evento, 1)
    End Sub
    Private Sub mnu_Faturamento_Cadastros_Tipo_Evento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Tipo_Evento.Click
        CentraMDIFilho(Me, frm_Tipo_Evento, 1)
    End Sub
    Private Sub mnu_Faturamento_Cadastros_Status_Evento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Status_Evento.Click
        CentraMDIFilho(Me, frm_Status_Evento, 1)
    End Sub
    Private Sub mnu_Faturamento_Relatorios_Cadastros_Entidades_Eventos_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Cadastros_Entidades_Eventos.Click

        frm_Rel_Cadastros_Entidades_Clientes = New frm_Rel_Cadastros
        ' Opened from the Eventos menu item, but it uses the Clientes report slot and name string,
        ' with Eventos as the second caption.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Cadastros_Entidades_Clientes, "frm_Rel_Cadastros_Entidades_Clientes", "Relatório de Cadastro de Clientes", "Entidades", "Eventos", 1)
    End Sub

    Private Sub mnu_Contabilidade_Plano_Contas_SKC_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Plano_Contas_SKC.Click
        CentraMDIFilho(Me, frm_Plano_Contas_AFI_OT, 6)
    End Sub

    Private Sub mnuEmpresas_CadastroUsuarios_Grupo_Click(sender As Object, e As EventArgs) Handles mnuEmpresas_CadastroUsuarios_Grupo.Click
        'Código do Módulo
        CentraMDIFilho(Me, frm_Usuarios_Grupo, 5)
    End Sub

    Private Sub mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes_Modelo2_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes_Modelo2.Click
        frm_Rel_Faturamento_Montagem_Carga_Comissao_MOD2 = New frm_Rel_Faturamento

        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Montagem_Carga_Comissao_MOD2, "frm_Rel_Faturamento_Montagem_Carga_Comissao_MOD2", "Relatório de Faturamento Montagem de Carga -  Comissão - Modelo 2", "Mont. Carga", "Comissões Modelo 2", 1)
    End Sub

    Private Sub mnu_Convenio_Ocorrencias_Click(sender As Object, e As EventArgs) Handles mnu_Convenio_Ocorrencias.Click
        CentraMDIFilho(Me, frm_Financeiro_Convenios_Ocorrencias, 2)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_Cultura_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Cultura.Click
        CentraMDIFilho(Me, frm_Faturamento_Cultura, 1)
    End Sub

    Private Sub mnu_CentroCusto_Competencia_Click(sender As Object, e As EventArgs) Handles mnu_CentroCusto_Competencia.Click
        frm_Rel_Financeiro_Pagamentos_Recebimentos_CentroCusto = New dalroLor.frm_Rel_Financeiro

        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Pagamentos_Recebimentos_CentroCusto, "frm_Rel_Financeiro_Pagamentos_Recebimentos_CentroCusto", "Relatório de Pagamentos / Recebimentos", "Pgtos. Receb.", "Centro Custo", 2)
    End Sub

    Private Sub mnu_Importar_NFCe_CFe_Click(sender As Object, e As EventArgs) Handles mnu_Importar_NFCe_CFe.Click
        Get_Exportacao_Arquivos("frm_Importar_NFCeSAT", True)
    End Sub

    Private Sub ImportarRetornoRPSNFSeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarRetornoRPSNFSeToolStripMenuItem.Click
        Get_Exportacao_Arquivos("frmImportarRetornoRpsNFSe", True)
    End Sub

    Private Sub mnu_Estoque_Industria_Correcao_Apontamentos_Producao_BlocoK_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Industria_Correcao_Apontamentos_Producao_BlocoK.Click
        CentraMDIFilho(Me, frm_Correcao_Apontamentos_Producao, 3)
    End Sub

    Private Sub mnu_Estoque_Industria_Correcao_Apontamentos_Estoque_BlocoK_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Industria_Correcao_Apontamentos_Estoque_BlocoK.Click
        CentraMDIFilho(Me, frm_Correcao_Apontamentos_Estoque, 3)
    End Sub

    Private Sub btn_Rel_Custos_Orcados_Custos_Realizados_Click(sender As Object, e As EventArgs) Handles btn_Rel_Custos_Orcados_Custos_Realizados.Click
        frm_Rel_Contabil_Custos_Custos_Orcados = New frm_Rel_Contabil

        ' Both accounting reports here use module code 6, the same code as the cadastro screens
        ' for orçado costs and receita a realizar.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Custos_Orcados, "frm_Rel_Contabil_Custos_Custos_Orcados", "Relatório de Custos Orçados X Custos Realizados", "Custos", "Custos Orcados", 6)
    End Sub

    Private Sub mnu_Cadastro_Custro_Orcado_Click(sender As Object, e As EventArgs) Handles mnu_Cadastro_Custro_Orcado.Click
        CentraMDIFilho(Me, frm_Custos_Orcados, 6)
    End Sub

    Private Sub mnu_Cadastro_Receita_Realizar_Click(sender As Object, e As EventArgs) Handles mnu_Cadastro_Receita_Realizar.Click
        CentraMDIFilho(Me, frm_Receita_Realizar, 6)
    End Sub

    Private Sub mnu_Financeiro_Acerto_Financeiro_Cooperativa_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Acerto_Financeiro_Cooperativa.Click
        CentraMDIFilho(Me, frm_Financeiro_Acerto_Cooperados, 2)
    End Sub

    Private Sub btn_Rel_ReceitaRealizar_Custos_Realizados_Click(sender As Object, e As EventArgs) Handles btn_Rel_ReceitaRealizar_Custos_Realizados.Click
        frm_Rel_Contabil_ReceitaRealizar = New frm_Rel_Contabil

        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_ReceitaRealizar, "frm_Rel_Contabil_ReceitaRealizar", "Relatório de Receita Realizar X Custos Realizados", "Custos", "Receita Realizar", 6)
    End Sub

    ''' <summary>
    ''' The _Click_1 suffix has no effect; the Handles clause binds this method to the Bonificacao
    ''' menu item.
    ''' </summary>
    Private Sub mnu_Financeiro_Acerto_Financeiro_Bonificacao_Click_1(sender As Object, e As EventArgs) Handles mnu_Financeiro_Acerto_Financeiro_Bonificacao.Click
        CentraMDIFilho(Me, frm_Financeiro_Cooperativa_Bonificacao, 2)
    End Sub

    Private Sub mnuDeclaracaoImportacao_Click(sender As Object, e As EventArgs) Handles mnuDeclaracaoImportacao.Click
        ' Module code 4 appears only on this screen.
        CentraMDIFilho(Me, DeclaracaoImportacaoView, 4)
    End Sub

    Private Sub mnu_Administracao_Mensagens_Mobile_Click(sender As Object, e As EventArgs) Handles mnu_Administracao_Mensagens_Mobile.Click
        ' Uses the same code 8 as the Notas Técnicas fallback and the duplicate-records screen.
        CentraMDIFilho(Me, frm_Mensagem_Mobile, 8)
    End Sub

#Region " Time Sheet "
    Private Sub OnTsmHorasContratoClick(sender As Object, e As EventArgs) Handles tsmHorasContrato.Click
        ' Time sheet screens use two module codes. Contract hours, period closing and both reports
        ' use 1, while history, the sheet itself and billing use 3.
        CentraMDIFilho(Me, frmTimeSheetHorasContrato, 1)
    End Sub

    Private Sub OnTsmFechamentoPeriodoClick(sender As Object, e As EventArgs) Handles tsmFechamentoPeriodo.Click
        CentraMDIFilho(Me, frmTimeSheetFechamentoPeriodo, 1)
    End Sub
    Private Sub OnTsmHistoricoClick(sender As Object, e As EventArgs) Handles tsmHistorico.Click
        CentraMDIFilho(Me, frmTimeSheetHistorico, 3)
    End Sub

    Private Sub OnTsmTimeSheetClick(sender As Object, e As EventArgs) Handles tsmTimeSheet.Click
        CentraMDIFilho(Me, frmTimeSheet, 3)
    End Sub

    Private Sub OnTsmFaturamentoClick(sender As Object, e As EventArgs) Handles tmsFaturamento.Click
        CentraMDIFilho(Me, frmTimeSheetFaturamento, 3)
    End Sub

    ''' <summary>
    ''' The method name suggests a generic TimeSheet item, but the Handles clause wires it to
    ''' tmsRelTimeSheetConferenciaLancamentos.Click, which decides when it runs.
    ''' </summary>
    Private Sub TimeSheetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tmsRelTimeSheetConferenciaLancamentos.Click
        CentraMDIFilho(Me, frmTimeSheetRelConferenciaLancamentos, 1)
    End Sub

    Private Sub tmsTimeSheetRelacaoServicos_Click(sender As Object, e As EventArgs) Handles tmsTimeSheetRelacaoServicos.Click
        CentraMDIFilho(Me, frmTimeSheetRelFaturamentoContratos, 1)
    End Sub
#End Region
    Private Sub mnu_Estoque_Ordem_Producao_Custo_Agregado_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Ordem_Producao_Custo_Agregado.Click
        CentraMDIFilho(Me, frm_Ordem_Producao_Custos_Agregados, 6)
    End Sub
    Private Sub ManutençãoMarkupOrdemProduçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuManutencaoMarkupOrdemProducao.Click
        CentraMDIFilho(Me, frm_Ordem_Producao_Manutencao_Markup, 3)
    End Sub

    ''' <summary>
    ''' Updates the user's access-control date through the service, passing the session user code
    ''' and Nothing as the second argument. Any exception, including a failed CInt conversion, is
    ''' caught and discarded, so the method always returns normally.
    ''' </summary>
    Private Sub LogoutUsuario()
        Try
            Dim svcUsuario As New Mivorio.Empresarial.Servico.Usuario
            svcUsuario.AtualizarDataControleAcesso(CInt(Variaveis.Codigo_Usuario), Nothing)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Starts the companion finance application only when no process named Mivorio.Empresarial.App
    ''' is running. If one is already open, nothing happens: it is not brought to the front and does
    ''' not get the current branch, user, company or period.
    ''' </summary>
    Private Sub Financeiro30ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro3.Click
        Try
            ' GetProcessesByName takes the process name without the .exe extension. FirstOrDefault
            ' yields Nothing when no such process is running, and only that case launches a new
            ' one.
            Dim process_Qe3 As Process = Process.GetProcessesByName("Mivorio.Empresarial.App").FirstOrDefault
            If process_Qe3 Is Nothing Then

                ' The executable is found in a QE3 subfolder of the application base directory.
                ' Its arguments are space-separated key=value pairs. The dates use the dd/MM/yyyy
                ' pattern, in which .NET replaces the slash with the current culture's date
                ' separator. If the file is missing, Process.Start throws and the Catch below
                ' ignores it.
                Process.Start(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "QE3", "Mivorio.Empresarial.App.exe"), String.Format("filialid={0} usuarioid={1} empresaid={2} datainicial={3} datafinal={4}", Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, Variaveis.Codigo_Empresa, Variaveis.DataInicial.ToString("dd/MM/yyyy"), Variaveis.DataFinal.ToString("dd/MM/yyyy")))
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub ConciliaçãoFinanceiraExtratoBancárioAutomáticaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConciliaçãoFinanceiraExtratoBancárioAutomáticaToolStripMenuItem.Click
        'Código do Módulo
        'Chamar Formulário
        CentraMDIFilho(Me, frmConciliacaoFinanceira, 2)
    End Sub

    Private Sub mnuQDrive_Click(sender As Object, e As EventArgs) Handles mnuQDrive.Click
        ' Opening the Q-Drive configuration requires X_EDoc. Without it, only a warning box
        ' appears and no form opens.
        If Not X_EDoc Then
            MsgBox("USUÁRIO SEM PERMISSÃO AO MIVORIO Q-DRIVE!" & vbCrLf &
                   "VERIFIQUE AS CONFIGURAÇÕES DO USUÁRIO. ", vbExclamation, My.Application.Info.Title)
        Else
            ' The _Sem_Verificacao variant takes no module code, so the X_EDoc test above is this
            ' handler's only gate.
            CentraMDIFilho_Sem_Verificacao(Me, frm_Configuracoes_Mivorio_EDoc)
        End If
    End Sub

    Private Sub mnuEDoc_Click(sender As Object, e As EventArgs) Handles mnuEDoc.Click
        ' Unlike mnuQDrive, this entry opens its form without testing X_EDoc.
        CentraMDIFilho_Sem_Verificacao(Me, frm_Configuracoes_Mivorio_EDoc_Relatorios)
    End Sub

    Private Sub btnAcertoFinanceiro_Click(sender As Object, e As EventArgs) Handles btnAcertoFinanceiro.Click
        CentraMDIFilho(Me, frmAcertoFinanceiro, 0)
    End Sub

    Private Sub mnu_Contabilidade_RecalcularRessarcimentoICMSST_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_RecalcularRessarcimentoICMSST.Click
        CentraMDIFilho(Me, frm_Recalcula_Ressarcimento_ICMS_ST, 6)
    End Sub

    Private Sub mnu_Financeiro_Cadastros_Situacoes_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cadastros_Situacoes.Click
        CentraMDIFilho(Me, frmSituacaoTitulos, 2)
    End Sub

    Private Sub mnu_Administracao_Duplicar_Registros_Empresa_Click(sender As Object, e As EventArgs) Handles mnu_Administracao_Duplicar_Registros_Empresa.Click
        ' The shared frm_Nome value is cleared before the form is opened, so a name left by an
        ' earlier call does not carry into this opening.
        frm_Nome = ""
        CentraMDIFilho(Me, frmDuplicarRegistroEmpresa, 8)
    End Sub

    Private Sub btnPraticagemCadastrosArmador_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosArmador.Click
        ' Every praticagem register and maintenance entry from here on passes module code 0.
        CentraMDIFilho(Me, frmPraticagemArmador, 0)
    End Sub

    Private Sub btnPraticagemCadastrosBandeira_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosBandeira.Click
        CentraMDIFilho(Me, frmPraticagemBandeiras, 0)
    End Sub

    Private Sub btnPraticagemCadastrosTiposNavios_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosTiposNavios.Click
        CentraMDIFilho(Me, frmPraticagemTipoNavio, 0)
    End Sub

    Private Sub btnPraticagemCadastrosberco_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosberco.Click
        CentraMDIFilho(Me, frmPraticagemBerco, 0)
    End Sub

    Private Sub btnPraticagemCadastrosPortos_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosPortos.Click
        CentraMDIFilho(Me, frmPraticagemPortos, 0)
    End Sub

    Private Sub btnPraticagemCadastrosPraticante_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosPraticante.Click
        CentraMDIFilho(Me, frmPraticagemPraticante, 0)
    End Sub

    Private Sub btnPraticagemCadastrosTipoRebocador_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosTipoRebocador.Click
        CentraMDIFilho(Me, frmPraticagemTipoRebocadores, 0)
    End Sub

    Private Sub btnPraticagemCadastrosPratico_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosPratico.Click
        CentraMDIFilho(Me, frmPraticagemPratico, 0)
    End Sub

    Private Sub btnPraticagemCadastrosRebocadores_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosRebocadores.Click
        CentraMDIFilho(Me, frmPraticagemRebocadores, 0)
    End Sub

    Private Sub btn_Funcionarios_Expediente_Click(sender As Object, e As EventArgs) Handles btn_Funcionarios_Expediente.Click
        CentraMDIFilho(Me, frm_FuncionariosExpediente, 0)
    End Sub
    Private Sub btnPraticagemCadastrosLanchas_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosLanchas.Click
        CentraMDIFilho(Me, frmPraticagemLanchas, 0)
    End Sub
    Private Sub btnPraticagemCadastroNavios_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosNavios.Click
        CentraMDIFilho(Me, frmPraticagemNavio, 0)
    End Sub
    Private Sub btnPraticagemCadastroPlanoManutencao_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosPlanoManutencao.Click
        CentraMDIFilho(Me, frmPraticagemPlanoManutencao, 0)
    End Sub
    Private Sub btnPraticagemCadastroTabelaPreco_Click(sender As Object, e As EventArgs) Handles btnPraticagemCadastrosTabelaPreco.Click
        ' The praticagem price-table button opens the general frm_Tabela_Precos form, not a
        ' praticagem-specific one.
        CentraMDIFilho(Me, frm_Tabela_Precos, 0)
    End Sub

    Private Sub btnPraticagemManutencoesAbastecimento_Click(sender As Object, e As EventArgs) Handles btnPraticagemManutencoesAbastecimento.Click
        CentraMDIFilho(Me, frmPraticagemManutencaoAbastecimento, 0)
    End Sub

    Private Sub btnPraticagemManutencoesLancha_Click(sender As Object, e As EventArgs) Handles btnPraticagemManutencoesLancha.Click
        CentraMDIFilho(Me, frmPraticagemManutencaoApontamento, 0)
    End Sub
    Private Sub btnPraticagemManutencoesManutGeracao_Click(sender As Object, e As EventArgs) Handles btnPraticagemManutencoesManutGeracao.Click
        CentraMDIFilho(Me, frmPraticagemManutencaoOrdemGeracao, 0)
    End Sub

    Private Sub btnPraticagemManutencoesOrdem_Click(sender As Object, e As EventArgs) Handles btnPraticagemManutencoesOrdem.Click
        CentraMDIFilho(Me, frmPraticagemManutencaoOrdem, 0)
    End Sub

    Private Sub btnPraticagemManutencoesExecucao_Click(sender As Object, e As EventArgs) Handles btnPraticagemManutencoesManutExecução.Click
        CentraMDIFilho(Me, frmPraticagemManutencaoOrdemExecucao, 0)
    End Sub

    Private Sub btnAcertoFinanceiroOperacoes_Click(sender As Object, e As EventArgs) Handles btnAcertoFinanceiroOperacoes.Click
        CentraMDIFilho(Me, frmAcertoFinanceiroOperacoes, 0)
    End Sub

    Private Sub mnuModalidade_Aplicacao_Click(sender As Object, e As EventArgs) Handles mnuModalidade_Aplicacao.Click
        CentraMDIFilho(Me, FrmModalidadeAplicacao, 0)
    End Sub

    Private Sub FiscoReduçãoZToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FiscoReduçãoZToolStripMenuItem.Click
        ' The UPDATE has no WHERE clause, so every row of TBL_CONFIGURACOES_PAF_ECF gets
        ' DS_TIPO_VALIDACAO = 'Reducao'. It runs even when the validator executable below is
        ' missing.
        ConexaoBd.CnBanco.Execute("UPDATE TBL_CONFIGURACOES_PAF_ECF SET DS_TIPO_VALIDACAO = 'Reducao'")

        ' The validator is looked for in the application directory and started with no arguments.
        ' If the file is absent, the handler ends silently after the update.
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\" & "nMivorioPDVPAFValidacoes.exe") Then
            Process.Start(My.Application.Info.DirectoryPath & "\" & "nMivorioPDVPAFValidacoes.exe")
        End If
    End Sub
    Private Sub ClassificaçãoItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClassificaçãoItemToolStripMenuItem.Click
        CentraMDIFilho(Me, frm_Materiais_Classificacao_Item, 3)
    End Sub
    Private Sub ExportarNFModelo2122ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarNFModelo2122ToolStripMenuItem.Click
        Get_Exportacao_Arquivos("frm_Exportar_Modelo", True)
    End Sub
    Private Sub MovimentaçãoDeAgrotóxicoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuMovimentacaoDeAgrotoxico.Click
        Get_Exportacao_Arquivos("FrmTransmitirMovimentacoesAgrotoxicos", True)
    End Sub
    Private Sub btnRelatorioEstoqueLoteSuspesaoTributos_Click(sender As Object, e As EventArgs) Handles btnRelatorioEstoqueLoteSuspesaoTributos.Click
        CentraMDIFilho(Me, frmRelatorioEstoqueLotesSuspensaoTributos, 3)
    End Sub

    Private Sub ToolStripMenuTransmitirReceituarios_Click(sender As Object, e As EventArgs) Handles ToolStripMenuTransmitirReceituarios.Click
        Get_Exportacao_Arquivos("FrmTransmitirReceituarios", True)
    End Sub

    Private Sub btnRelatorioFiscalDataSuspensaoTributos_Click(sender As Object, e As EventArgs) Handles btnRelatorioFiscalDataSuspensaoTributos.Click
        CentraMDIFilho(Me, frmRelatorioFiscalLotesSuspensaoTributos, 1)
    End Sub

    Private Sub AtivarRelatorioTalroLix()

        ' When the integration check passes, both suspension-report buttons are enabled. Otherwise
        ' their Tag is set to "*" and their Enabled state is left unchanged.
        If Funcoes.VerificarIntegracaoTalroLix() Then
            btnRelatorioEstoqueLoteSuspesaoTributos.Enabled = True
            btnRelatorioFiscalDataSuspensaoTributos.Enabled = True
        Else
            btnRelatorioEstoqueLoteSuspesaoTributos.Tag = "*"
            btnRelatorioFiscalDataSuspensaoTributos.Tag = "*"
        End If
    End Sub
    Private Sub ManutençãoRequisicaoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManutençãoRequisicaoToolStripMenuItem.Click
        CentraMDIFilho(Me, FrmManutencaoRequisicao, 0)
    End Sub
    Private Sub CategoriasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CategoriasToolStripMenuItem.Click
        CentraMDIFilho(Me, FrmCategoriasMateriais, 0)
    End Sub
    Private Sub TributosSuspensosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TributosSuspensosToolStripMenuItem.Click
        CentraMDIFilho(Me, frmRelatorioTributosSuspensos, 0)
    End Sub
    Private Sub VendaViajanteDARFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VendaViajanteDARFToolStripMenuItem.Click
        CentraMDIFilho(Me, FrmRelatorioVendaViajanteDarf, 0)
    End Sub

    Private Sub mnuEdocClientes_Click(sender As Object, e As EventArgs) Handles mnuEdocClientes.Click
        CentraMDIFilho(Me, frmConfiguracoesEdocClientes, 0)
    End Sub

    Private Sub FilialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FilialToolStripMenuItem.Click
        ' Both Filial entries create a new report in the same shared field and pass the same name
        ' string.
        frm_Rel_Faturamento_Filial = New frm_Rel_Faturamento
        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Filial, "frm_Rel_Faturamento_Filial", "Relatório de Faturamento Filial", "Faturamento", "Filial", 1)
    End Sub

    Private Sub FilialMod2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FilialMod2ToolStripMenuItem.Click
        frm_Rel_Faturamento_Filial = New frm_Rel_Faturamento
        ' Only the descriptive text and the "Filial Modelo 2" caption set this report apart from
        ' the plain Filial one.
        CentraMDIFilho_Relatorio(Me, frm_Rel_Faturamento_Filial, "frm_Rel_Faturamento_Filial", "Relatório de Faturamento Filial Modelo 2", "Faturamento", "Filial Modelo 2", 1)
    End Sub

    Private Sub ReprocessarFinanceiroNotasFiscaisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReprocessarFinanceiroNotasFiscaisToolStripMenuItem.Click
        CentraMDIFilho(Me, frmReprocessamentoFinanceiroNotasFaturamento, 0)
    End Sub

#Region "Faturamento"
    ''' <summary>
    ''' The full and simplified invoicing screens both use module code 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Notas_Faturamento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Notas_Faturamento.Click
        'Código do Módulo
        'Chamar Formulário
        CentraMDIFilho(Me, frm_Notas_Faturamento, 1)
    End Sub

    Private Sub mnu_Faturamento_Notas_FaturamentoSimplificado_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Notas_FaturamentoSimplificado.Click
        'Código do Módulo
        'Chamar Formulário
        CentraMDIFilho(Me, frm_Notas_Faturamento_Simplificado, 1)
    End Sub
#End Region
    Private Sub btnCteEventoPrestacaoServicoDesacordo_Click(sender As Object, e As EventArgs) Handles btnCteEventoPrestacaoServicoDesacordo.Click
        ' Module code 7 appears only in this handler, for the CT-e disagreement event screen.
        CentraMDIFilho(Me, FrmCteEventoPrestacaoServicoDesacordo, 7)
    End Sub
End Class
