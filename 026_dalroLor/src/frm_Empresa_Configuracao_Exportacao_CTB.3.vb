' Loads and displays the accounting export settings of the current company from a single
' form-level ADO recordset, turning each stored column into a combo box selected index, plus one
' text box. Load attaches the recordset to CnBanco with a client-side cursor and then calls
' Localizar, which reopens the recordset filtered by Codigo_Empresa and fills the controls. The
' toolbar buttons do not act directly: each one sends its configured shortcut key, so both mouse
' and keyboard go through the KeyDown handler, which dispatches to Novo, Gravar, Alterar,
' Cancelar, table information or Close. Closing the form closes and drops the recordset before
' Libera_Form.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Resources
Imports System.Reflection
Imports MRG.Controls.UI
Imports SummaryDataGrid
Imports ADODB

Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Empresa_Configuracao_Exportacao_CTB
    Inherits System.Windows.Forms.Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum TaskBotao As Byte
        Novo = 1
        Pesquisar = 4
    End Enum

    '*************************************************************************************************************************
    '**** Rotinas Referentes A Pesquisa/Exibe Dados
    '*************************************************************************************************************************
    'FUNCAO DE PESQUISA 
    'UTILIZADA PARA PESQUISAR E EXIBIR DADOS.
    Private Sub Localizar()
        ' Any exception anywhere below, including a failed Open or a bad field conversion, jumps
        ' to the single Catch; controls filled before the failure keep their new values.
        Try
            ' Called before any field is read, so when the query returns no row the controls are
            ' left as Type_Cast sets them, the same call Novo makes before a new record.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status bar repaint the waiting message before the blocking query runs on
            ' the UI thread.
            Application.DoEvents()

            ' Paired with Loading_Fim(False) on both normal exits below: the empty-result return
            ' and the end of a successful fill.
            Call Loading_Inicia(False)

            'VERIFICANDO STATUS DO PESQUISA DE CLIENTES
            If TbConfiguracaoExportacao.State = 1 Then TbConfiguracaoExportacao.Close()

            'INICIANDO CONSULTA DE PESQUISA
            Dim Query As String

            ' Codigo_Empresa is concatenated as a number, so for company 5 the text ends in "
            ' WHERE (CD_EMPRESA = 5)". At most the rows of that one company come back, and only
            ' the first is read below.
            Query = "SELECT" & _
                  " *" & _
                  " FROM DBO.TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB" & _
                  " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")"

            'ABRINDO TABELA PARA PESQUISA.
            TbConfiguracaoExportacao.Open(Query, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

            'NOVA INSTRUCAO,ESTAVA GERANDO ERRO QUANDO PESQUISA NENHUM RESULTADO
            Codigo_Pesquisado = 0
            ' The recordset already holds its own source once opened, so clearing the local string
            ' does not affect it.
            Query = String.Empty

            ' Codigo_Pesquisado was zeroed just above, before the emptiness check, so it is 0
            ' after this method whether or not a row is found; the Shown handler calls Localizar
            ' only while it is above 0.
            With TbConfiguracaoExportacao
                'VERIFICANDO CONTEUDO DA PESQUISA
                If .RecordCount <= 0 Then
                    ' With no row for the company, the method returns before Controla_Botoes, so
                    ' the buttons keep whatever state they had and the controls stay as Type_Cast
                    ' left them.
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                'ALIMENTANDO COMPONENTES DO FORMULARIO
                'EXIBENDO DADOS DA EMPRESA INFORMADA
                cmb_Registro_A.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_A").Value)
                ' Each stored flag is used as a list position, so a value of 0 selects the first
                ' item and 1 the second. A DBNull column makes Convert.ToInt32 throw
                ' InvalidCastException, which ends the fill at that control and goes to
                ' Trata_Erros. A number outside the item range makes SelectedIndex throw the same
                ' way.
                cmb_Registro_B.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_B").Value)
                cmb_Registro_C.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_C").Value)
                cmb_Registro_D.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_D").Value)
                cmb_Registro_E.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_E").Value)
                cmb_Registro_F.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_F").Value)
                cmb_Registro_G.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_G").Value)
                cmb_Registro_H.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_H").Value)
                cmb_Registro_J.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_J").Value)
                cmb_Registro_K.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_K").Value)
                cmb_Registro_M.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_M").Value)
                cmb_Registro_O.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_O").Value)
                cmb_Registro_R.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_R").Value)

                ' The outgoing web service group. Some column and control names differ:
                ' X_WEBSERVICE_SAIDA_RETIDO feeds the Retencoes combo,
                ' X_WEBSERVICE_ATUALIZA_CLIENTE feeds cmb_Atualizar_Cliente and
                ' X_WEBSERVICE_DOCUMENTO_NFSE feeds the NFS-e combo. Keep these pairs together
                ' when renaming either side.
                cmb_WebService_Saida_Centro_Custo.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_CENTRO_CUSTO").Value)
                cmb_WebService_Saida_Cobranca.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_COBRANCA").Value)
                cmb_WebService_Saida_Itens.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_ITENS").Value)
                cmb_WebService_Saida_Pessoa.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_PESSOA").Value)
                cmb_WebService_Saida_PisCofins.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_PIS_COFINS").Value)
                cmb_WebService_Saida_Produto.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_PRODUTO").Value)
                cmb_WebService_Saida_ST.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_ST").Value)
                cmb_WebService_Saida_Combustivel.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_COMBUSTIVEL").Value)
                cmb_WebService_Saida_Emitente.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_EMITENTE").Value)
                cmb_WebService_Saida_Extensao_CFOP.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_EXTENSAO_CFOP").Value)
                cmb_WebService_Saida_Retencoes.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_RETIDO").Value)
                cmb_WebService_Saida_Produto_Referencia.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_SAIDA_PRODUTO_REFERENCIA").Value)
                cmb_Atualizar_Cliente.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ATUALIZA_CLIENTE").Value)
                cmb_WebService_Saida_Atualiza_Produto.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ATUALIZA_PRODUTO_SAIDA").Value)
                cmb_WebService_Saida_IntegrarNFSe.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_DOCUMENTO_NFSE").Value)

                ' These two NR_ columns are assigned without Convert.ToInt32 and rely on Visual
                ' Basic's implicit conversion of the field value to the Integer index. The X_
                ' column between them is converted explicitly.
                cmb_IntegrarServicosdetICMS.SelectedIndex = .Fields("NR_EXPORTACAO_SERVICOS_DETALHAMENTO_ICMS").Value
                cmb_ReceitaPISCOFINS_ECF.SelectedIndex = Convert.ToInt32(.Fields("X_EXPORTAR_VALOR_BRUTO_RECEITA_PIS_COFINS_ECF").Value)
                cmb_TotalNFSE.SelectedIndex = .Fields("NR_EXPORTAR_NFSE_VALOR_TOTAL").Value

                ' The incoming counterpart of the outgoing block, mapped the same way. It has no
                ' fuel, issuer, retention or NFS-e combo, and it adds cmb_Atualizar_Fornecedor and
                ' the FUNRURAL discount combo.
                cmb_WebService_Entrada_Centro_Custo.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ENTRADA_CENTRO_CUSTO").Value)
                cmb_WebService_Entrada_Cobranca.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ENTRADA_COBRANCA").Value)
                cmb_WebService_Entrada_Itens.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ENTRADA_ITENS").Value)
                cmb_WebService_Entrada_Pessoa.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ENTRADA_PESSOA").Value)
                cmb_WebService_Entrada_PisCofins.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ENTRADA_PIS_COFINS").Value)
                cmb_WebService_Entrada_Produto.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ENTRADA_PRODUTO").Value)
                cmb_WebService_Entrada_ST.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ENTRADA_ST").Value)
                cmb_WebService_Entrada_Extensao_CFOP.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ENTRADA_EXTENSAO_CFOP").Value)
                cmb_WebService_Entrada_Produto_Referencia.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ENTRADA_PRODUTO_REFERENCIA").Value)
                cmb_Atualizar_Fornecedor.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ATUALIZA_FORNECEDOR").Value)
                cmb_WebService_Entrada_Atualizar_Produto.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ATUALIZA_PRODUTO_ENTRADA").Value)
                cmb_WebService_Entrada_Descontar_FUNRURAL.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_ENTRADA_DESCONTA_FUNRURAL").Value)

                cmb_WebService_ContaContabil_Detalhamento.SelectedIndex = Convert.ToInt32(.Fields("X_WEBSERVICE_CONTA_CONTABIL_DETALHAMENTO").Value)

                cmb_Integrar_Desconto_Financeiro_Faturamento.SelectedIndex = Convert.ToInt32(.Fields("X_CONTABILIZAR_DESCONTO_FINANCEIRO_NF_FATURAMENTO").Value)

                cmb_CentroCustoPlanoContasGerencial.SelectedIndex = Convert.ToInt32(.Fields("X_DISTRIBUIR_CENTRO_CUSTO_PLANO_CONTAS_GERENCIAL").Value)

                ' The DBNull test comes first and OrElse short-circuits, so IsNullOrWhiteSpace
                ' never receives DBNull. A NULL or blank value leaves the text box as Type_Cast
                ' left it instead of writing an empty string.
                If Not (IsDBNull(.Fields("DS_SUBGRUPO_NAO_MOSTRAR_INVENTARIO").Value) OrElse String.IsNullOrWhiteSpace(.Fields("DS_SUBGRUPO_NAO_MOSTRAR_INVENTARIO").Value)) Then
                    txt_SubGrupo_Nao_Mostra_Inventario.Text = .Fields("DS_SUBGRUPO_NAO_MOSTRAR_INVENTARIO").Value
                End If

                ' The stored code itself is the list position, so code 2 selects the third item in
                ' cmb_MotivoApresentacaoInventario. The combo items must stay in code order.
                cmb_MotivoApresentacaoInventario.SelectedIndex = Convert.ToInt32(.Fields("CD_MOVIMENTO_APRESENTACAO_INVENTARIO").Value)
                cmbValidarPeriodoTributario.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_PERIODO_TRIBUTARIO").Value)
                cmbIntegrarDesdobramentoConformeVLContabil.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRAR_DESDOBRAMENTO_CUSTO_CONFORME_VL_LANCAMENTO_CONTABIL").Value)
                cmbIntegrarProdutoPorReferencia.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRAR_PRODUTO_REFERENCIA").Value)
                ' Reached only after every control was filled without error. It switches the
                ' buttons to the state for a displayed record.
                Call Controla_Botoes(TaskBotao.Pesquisar)
            End With

            Call Loading_Fim(False)
            ' Reset only on the successful path. The empty-result return and the Catch leave the
            ' waiting message in the status bar.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The method name is appended so the report reads, for example, "...Natureza do
            ' Evento: Localizar", with the form name passed separately.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '*************************************************************************************************************************
    '**** Rotinas Referentes ao Banco de Dados
    '*************************************************************************************************************************
    'ROTINA DE NOVO REGISTRO.
    'UTILIZADA PARA LIMPAR TEXTOS PARA NOVA INFORMACAO.
    Private Sub Novo(ByVal Comando As Byte)
        ' Comando 0 is the user's new-record request from KeyDown and may first offer to save.
        ' Comando 2 closes the recordset before clearing. Other values skip both branches and just
        ' reset controls and buttons.
        Try
            ' Reads the status field of frm_Compras_Solicitacao, not of this form. The text is
            ' compared with 2 through Visual Basic's string-to-number comparison, and when it
            ' equals 2 nothing at all is done.
            If frm_Compras_Solicitacao.ed_Status.Text = 2 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            'ADICIONANDO UM NOVO REGISTRO.
            If Comando = 0 Then
                ' With btn_Editar disabled the user is asked whether to save first. If Gravar
                ' leaves btn_Salvar still enabled, the save is treated as not completed and Novo
                ' stops so the typed values are kept.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            'ADICIONANDO CORRECAO DE ERRO AO SE SALVAR.
            If Comando = 2 Then
                ' Closing here means the next Localizar or save opens the recordset from scratch
                ' rather than reusing the cursor left by the failed save.
                If TbConfiguracaoExportacao.State = 1 Then TbConfiguracaoExportacao.Close()
            End If

            ' Controls are reset before the buttons switch to new-record mode, so the form shows
            ' empty input when editing becomes possible.
            Call Type_Cast(Me)

            Call Controla_Botoes(TaskBotao.Novo)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Empresa_Configuracao_Exportacao_CTB_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is adStateOpen; closing only an open recordset avoids the error ADO raises
            ' when Close is called on a closed one.
            If TbConfiguracaoExportacao.State = 1 Then TbConfiguracaoExportacao.Close()

            ' Drops the form's reference after closing, before Libera_Form runs.
            TbConfiguracaoExportacao = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    '*************************************************************************************************************************
    '***** ROTINAS DE CONTROLES
    '*************************************************************************************************************************
    'Teclas de Atalhos de Botoes
    Private Sub frm_Empresa_Configuracao_Exportacao_CTB_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut acts only when Shift is not held, since e.Shift is Boolean and
            ' compared with 0 (False); the same key with Shift falls through every branch. The
            ' toolbar buttons send these same keys, so this is the single dispatch point for both.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' The table name is passed twice, once for each of the two table parameters
                ' Informacao_Tabelas takes.
                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB", "TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Empresa_Configuracao_Exportacao_CTB_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is handed to Enter_Tab, which receives the event
            ' arguments and so may alter or consume the key.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Empresa_Configuracao_Exportacao_CTB_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown fires after Load, which has already run Localizar once. This call depends on the
        ' caller having set frm_Nome to "CHAMOU_CADASTRO" and on Codigo_Pesquisado being above 0
        ' at this moment.
        Try
            'TRATANDO COMUNICACAO COM OUTROS FORMULARIOS
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Localizar()
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    '*************************************************************************************************************************
    '**** Recordsets Globais
    '*************************************************************************************************************************
    Private Sub frm_Empresa_Configuracao_Exportacao_CTB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'DECLARANDO VARIAVEL
        'PARA TABORDER PERSONALIZADO //
        Dim _Tab_Order As nMivorio.TabOrder.TabOrderManager = _
        New nMivorio.TabOrder.TabOrderManager(Me)
        ' The scheme is picked at run time and applied once, before the other controls are
        ' configured.
        Dim T As nMivorio.TabOrder.TabOrderManager.TabScheme

        Try
            'CONFIGURACAO TABORDER PERSONALIZADO
            'MUDAR DE ACORDO COM O FORMULARIO!!! 
            'AO MUDAR O FORMULARIO MUDAR APENAS O NOME DO TABELA_TABORDER.
            T = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            ' AcrossFirst makes the TabOrderManager reassign the tab order of the form's controls
            ' according to that scheme.
            _Tab_Order.SetTabOrder(T)

            'ALTERANDO O DICA/AJUDA BARRA DE MENUS
            Call Dicas_BarraMenu(Me, bar_Menu)

            'CARREGANDO IMAGENS
            Call Carrega_Imagens()

            'CARREGANDO CONFIGURACOES GERAIS
            Call Carrega_Configuracoes_Formulario(Me)

            'CORRECAO DO BUG, NAO EXIBE TODO O CONTEUDO DOS TEXTBOX
            Call Cria_TxtFoco(Me)

            'VINCULANDO CONEXAO
            'TbConfiguracaoExportacao
            TbConfiguracaoExportacao.ActiveConnection = CnBanco
            ' A client-side cursor makes ADO fetch the whole result, so RecordCount in Localizar
            ' gives the real row count; server cursors can report -1. Both the connection and the
            ' cursor location must be set before the Localizar call below opens the recordset.
            TbConfiguracaoExportacao.CursorLocation = CursorLocationEnum.adUseClient


            'EXIBINDO DADOS DA EMPRESA SELECIONADA
            Call Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' The button sends the key configured as Cd_Editar, wrapped in braces as SendKeys
            ' expects; a description such as F3 becomes "{F3}". The actual work then happens in
            ' the KeyDown handler.
            SendKeys.Send(("{" + Busca_Descricao_Tecla(Cd_Editar) + "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            ' Routes through KeyDown to Gravar(0), the same path as pressing the save key.
            SendKeys.Send(("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            ' Routes through KeyDown to Cancelar.
            SendKeys.Send(("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Sends the key configured as Cd_Ajuda to the form in the same way as the other
            ' buttons.
            SendKeys.Send(("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Routes through KeyDown to Informacao_Tabelas for this table.
            SendKeys.Send(("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Routes through KeyDown to Close, which triggers the FormClosed cleanup.
            SendKeys.Send(("{" + Busca_Descricao_Tecla(Cd_Sair) + "}"))
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        'Representa Historico de Alteracoes
        Dim _Qtd_Registros As Long = Busca_Count("TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB", "CD_EMPRESA = " & Codigo_Empresa)
        ' The change log opens only when this company has at least one configuration row. frm_Nome
        ' is set to this form's name first so the opened form can tell which form called it.
        If _Qtd_Registros > 0 Then
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, String.Empty, False, False)
        End If
    End Sub

    Private Sub txt_SubGrupo_Nao_Mostra_Inventario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo_Nao_Mostra_Inventario.GotFocus
        ' Shows the given hint text while the subgroup field has focus.
        Call ComFocus(Me, txt_SubGrupo_Nao_Mostra_Inventario, "SubGrupo que não Participa do Inventário.", 0)
    End Sub

    Private Sub txt_SubGrupo_Nao_Mostra_Inventario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo_Nao_Mostra_Inventario.KeyPress
        ' Semicolons pass through unchanged. Any other key is replaced by the character whose code
        ' Numeros returns for the typed code, so all other filtering for this field is decided by
        ' Numeros.
        If e.KeyChar <> ";" Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_SubGrupo_Nao_Mostra_Inventario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo_Nao_Mostra_Inventario.LostFocus
        ' Counterpart of the GotFocus handler, called when the field loses focus.
        Call SemFocus(Me, txt_SubGrupo_Nao_Mostra_Inventario, 1)
    End Sub

    Private Sub btnDetalhamentoServicos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDetalhamentoServicos.Click
        ' A new instance of frmEmpresaConfiguracaoExportacaoConexaoBanco is created on every click
        ' and handed to Centra_Detalhamento with 0.
        Call Centra_Detalhamento(New frmEmpresaConfiguracaoExportacaoConexaoBanco, 0)
    End Sub

End Class
