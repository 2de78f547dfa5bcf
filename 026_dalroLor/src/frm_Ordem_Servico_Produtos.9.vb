' Handles the product-item screen of a service order. Form-level keys dispatch to Novo, Gravar,
' Alterar, Excluir, Cancelar and Localizar. Save and edit are blocked while TBL_PDV links a fiscal
' coupon to the order. Load runs before Shown: it sets the tab order, hides value panels and
' builds the billing services. Shown reads the calling form's name from Variaveis.frm_Chamou,
' keeps it in frm_Chamou_Item, then clears the shared value; that copy later picks settings and
' decides whether FormClosing prompts. Localizar is always preceded by setting
' Variaveis.Codigo_Pesquisado.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

#Region " Variaveis "

#End Region

#Region "Eventos KeyDown, KeyPress e Shown"

    ''' <summary>
    ''' Acts only when Shift is not held; every branch sets e.Handled to False, so the key still
    ''' reaches other handlers after the action runs.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Dim CupomFiscal As String = ""
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)

                If txt_Produto.Enabled = True Then txt_Produto.Focus()

            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                e.Handled = False

                ' The coupon lookup runs only for a numeric order number, whose text is placed
                ' directly in the condition, e.g. "CD_DAV_OS = 15". If the returned
                ' NR_CUPOM_FISCAL is numeric, say 1234, the message shows it, the order is
                ' reloaded through Localizar and Gravar is skipped.
                If IsNumeric(ed_Ordem.Text) = True Then
                    CupomFiscal = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV_OS = " & ed_Ordem.Text, "", "")
                    If IsNumeric(CupomFiscal) = True Then
                        MsgBox("Existe Cupom Fiscal Vinculado a Ordem Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & CupomFiscal, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If IsNumeric(ed_Ordem.Text) = True Then
                            Variaveis.Codigo_Pesquisado = ed_Ordem.Text
                            Call Localizar()
                        End If
                        Exit Sub
                    End If
                End If

                Call Gravar(0)

            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                e.Handled = False

                ' Same coupon guard as the save key, so an order already on a coupon cannot reach
                ' Alterar either.
                If IsNumeric(ed_Ordem.Text) = True Then
                    CupomFiscal = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV_OS = " & ed_Ordem.Text, "", "")
                    If IsNumeric(CupomFiscal) = True Then
                        MsgBox("Existe Cupom Fiscal Vinculado a Ordem Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & CupomFiscal, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If IsNumeric(ed_Ordem.Text) = True Then
                            Variaveis.Codigo_Pesquisado = ed_Ordem.Text
                            Call Localizar()
                        End If
                        Exit Sub
                    End If
                End If

                Call Alterar()

            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                e.Handled = False

                Call Excluir()

            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the product field before Cancelar runs.
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes the item table and its selection view so the table-information display
                ' describes the right objects.
                Call Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_ITENS", "SEL_ORDEM_SERVICO_ITENS")

            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()

            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Produtos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Every key press on the form goes to Enter_Tab along with the form itself.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Produtos_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            ' Permissions are loaded into TbPermissoes first; FormClosing later reads its
            ' X_Alterar field.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' Both recordsets are bound to the shared connection with a client-side cursor before
            ' Carrega_Totais_Itens and Localizar run further down.
            TbOrdem_ServicoItens.ActiveConnection = ConexaoBd.CnBanco
            TbOrdem_ServicoItens.CursorLocation = CursorLocationEnum.adUseClient

            TbOrdem_Servico_Total.ActiveConnection = ConexaoBd.CnBanco
            TbOrdem_Servico_Total.CursorLocation = CursorLocationEnum.adUseClient

            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Usuario()
            Call HabilitarLoteAlmoxarifado()

            ' The cost-price rule comes from the client of whichever order form opened this one;
            ' any other caller leaves X_Preco_Venda_Custo_Medio and Formulario_Chamou untouched.
            If Variaveis.frm_Chamou = "frm_Ordem_Servico" Then
                X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(frm_Ordem_Servico.txt_Cliente.Text)
                Formulario_Chamou = "frm_Ordem_Servico"
            End If

            If Variaveis.frm_Chamou = "frm_Ordem_Servico_Simplificado" Then
                X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(frm_Ordem_Servico_Simplificado.txt_Cliente.Text)
                Formulario_Chamou = "frm_Ordem_Servico_Simplificado"
            End If

            ' The caller name is copied and then cleared, so a form opened later does not see a
            ' stale value; frm_Chamou_Item keeps it for the rest of Shown and for FormClosing.
            frm_Chamou_Item = Variaveis.frm_Chamou
            Variaveis.frm_Chamou = String.Empty

            Call Carrega_Dados_Cabecalho()
            Call Novo(0)

            Dim ConfiguracoesFaturamento As New DataSet
            ConfiguracoesFaturamento = Funcoes.Get_Configuracoes_Faturamento()

            ' Each settings dataset is applied only when it has a table with at least one row;
            ' otherwise the flags keep their current values.
            If ConfiguracoesFaturamento.Tables.Count > 0 AndAlso ConfiguracoesFaturamento.Tables(0).Rows.Count > 0 Then
                X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = ConfiguracoesFaturamento.Tables(0).Rows(0)("X_PERMITIR_DESCONTO_CONDICAO_ESPECIAL_SUPERIOR_USUARIO").ToString()
            End If

            Dim ConfiguracoesPrograma As New DataSet
            ConfiguracoesPrograma = Funcoes.Get_Configuracoes_Programa(Me)

            If ConfiguracoesPrograma.Tables.Count > 0 AndAlso ConfiguracoesPrograma.Tables(0).Rows.Count > 0 Then
                X_Usa_Dados_Adicionais = ConfiguracoesPrograma.Tables(0).Rows(0)("X_UTILIZA_DADOS_ADICIONAIS").ToString()
                Ds_Regra_OS = ConfiguracoesPrograma.Tables(0).Rows(0)("DS_REGRA_OBS").ToString()
            End If

            ' Without additional-data support, the detail button is disabled. Nothing here enables
            ' it again.
            If X_Usa_Dados_Adicionais = False Then
                btn_Detalhamento_Informacao_Adicional.Enabled = False
            End If

            Dim ConfiguracoesPadrao As New DataSet
            ConfiguracoesPadrao = Funcoes.Get_Configuracoes_Padrao_Sistema()

            If ConfiguracoesPadrao.Tables.Count > 0 AndAlso ConfiguracoesPadrao.Tables(0).Rows.Count > 0 Then
                X_Cod_Identificacao_OBS = ConfiguracoesPadrao.Tables(0).Rows(0)("X_IDENTIFICACAO_MATERIAL_OBS").ToString()
                X_Pesquisa_Cod_Identificacao_Vinculado = ConfiguracoesPadrao.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString()
            End If

            Dim rsConfiguracoesOS As New DataSet

            ' The source of X_Valida_Estoque depends on the caller. The simplified form uses the
            ' attendance-type settings, but only when that field is numeric. A numeric type with
            ' no settings row leaves the flag unchanged. The full form uses the general OS
            ' settings, and any other caller gets False.
            Select Case frm_Chamou_Item
                Case "frm_Ordem_Servico_Simplificado"

                    If IsNumeric(frm_Ordem_Servico_Simplificado.txt_Tipo_Atendimento.Text) = True Then
                        Dim rsConfiguracoesOS_TA As New DataSet
                        rsConfiguracoesOS_TA = Funcoes.Get_Configuracoes_OS_Tipo_Atendimento(frm_Ordem_Servico_Simplificado.txt_Tipo_Atendimento.Text)
                        If rsConfiguracoesOS_TA.Tables.Count > 0 AndAlso rsConfiguracoesOS_TA.Tables(0).Rows.Count > 0 Then
                            X_Valida_Estoque = rsConfiguracoesOS_TA.Tables(0).Rows(0)("X_VALIDAR_ESTOQUE_DETALHAMENTO_PECAS_PRODUTOS").ToString()
                        End If
                    Else
                        X_Valida_Estoque = False
                    End If

                Case "frm_Ordem_Servico"

                    rsConfiguracoesOS = Funcoes.Get_Configuracoes_OS()

                    If rsConfiguracoesOS.Tables.Count > 0 AndAlso rsConfiguracoesOS.Tables(0).Rows.Count > 0 Then
                        X_Valida_Estoque = rsConfiguracoesOS.Tables(0).Rows(0)("X_VALIDA_ESTOQUE").ToString()
                    End If

                Case Else
                    X_Valida_Estoque = False

            End Select

            ' The general OS settings are fetched again for every caller, because the
            ' delivery-date agenda flag and the previous-order stock flag come from them
            ' regardless of the stock-validation source.
            rsConfiguracoesOS = Funcoes.Get_Configuracoes_OS()

            If rsConfiguracoesOS.Tables.Count > 0 AndAlso rsConfiguracoesOS.Tables(0).Rows.Count > 0 Then
                X_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega = rsConfiguracoesOS.Tables(0).Rows(0)("X_GERAR_ANOTACAO_AGENDA_COMPROMISSO_INDIVIDUAL_PRODUTO_DATA_ENTREGA").ToString()
                X_Validar_Estoque_Ordem_Serviço_Anterior = rsConfiguracoesOS.Tables(0).Rows(0)("X_VALIDA_ESTOQUE_QUANTIDADE_ORDEM_SERVICO_ANTERIOR").ToString()
            End If

            Call Carrega_Totais_Itens()

            If frm_Chamou_Item = "frm_Ordem_Servico" Then
                ' A caller status of 2 or 7 loads existing items by setting Codigo_Pesquisado to 1
                ' before Localizar. Status 7 also makes FormClosing return without prompting.
                If frm_Ordem_Servico.ed_Status.Text = 2 OrElse frm_Ordem_Servico.ed_Status.Text = 7 Then
                    Variaveis.Codigo_Pesquisado = 1
                    Call Localizar()
                End If

                If IsNumeric(frm_Ordem_Servico.txt_Vendedor.Text) = True Then
                    ' The commission is looked up only for a numeric salesperson code, and only
                    ' for an entity flagged as X_VENDEDOR = 1.
                    Pr_Comissao_Vendedor = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Name, "PR_COMISSAO", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Ordem_Servico.txt_Vendedor.Text & " AND X_VENDEDOR = 1", "", "")
                End If

                ' txt_PrComissao is overwritten only when the fetched commission compares greater
                ' than "0,00"; otherwise the field keeps its value.
                If Pr_Comissao_Vendedor > "0,00" Then
                    txt_PrComissao.Text = Pr_Comissao_Vendedor
                End If

            End If

            If frm_Chamou_Item = "frm_Ordem_Servico_Simplificado" Then
                If frm_Ordem_Servico_Simplificado.ed_Status.Text = 2 OrElse frm_Ordem_Servico_Simplificado.ed_Status.Text = 7 Then
                    Variaveis.Codigo_Pesquisado = 1
                    Call Localizar()
                End If

                If IsNumeric(frm_Ordem_Servico_Simplificado.txt_Vendedor.Text) = True Then
                    Pr_Comissao_Vendedor = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Name, "PR_COMISSAO", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Ordem_Servico_Simplificado.txt_Vendedor.Text & " AND X_VENDEDOR = 1", "", "")
                End If

                If Pr_Comissao_Vendedor > "0,00" Then
                    txt_PrComissao.Text = Pr_Comissao_Vendedor
                End If

            End If

            ' After maximizing, a form opened from a registration screen with a positive
            ' Codigo_Pesquisado loads that record at once.
            WindowState = FormWindowState.Maximized
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the current company's almoxarifado and lot flags and disables the matching field and
    ''' button when a flag is False. It never enables them, so a True flag leaves the controls as
    ''' designed.
    ''' </summary>
    Private Sub HabilitarLoteAlmoxarifado()
        Dim dadosEmpresa = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery($"SELECT X_USA_CONTROLE_ALMOXARIFADO, X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = { Variaveis.Codigo_Empresa }")

        If dadosEmpresa.X_USA_CONTROLE_ALMOXARIFADO = False Then
            txtAlmoxarifado.Enabled = False
            btnAlmoxarifado.Enabled = False
        End If

        If dadosEmpresa.X_USA_CONTROLE_LOTES = False Then
            txtLote.Enabled = False
            btnLote.Enabled = False
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Runs before Shown. It sets across-first tab order and reads the user's permission to view
    ''' order values. It creates the billing search service with a BancoContexto from the Ninject
    ''' kernel, plus a billing repository, for later use by the form.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tabOrderScheme As nMivorio.TabOrder.TabOrderManager.TabScheme
        Dim tabOrderMgr As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            tabOrderScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            tabOrderMgr.SetTabOrder(tabOrderScheme)

            Dim rsConfiguracaoUsuario As New DataSet
            rsConfiguracaoUsuario = Funcoes.Get_Configuracoes_Usuario()

            If rsConfiguracaoUsuario.Tables.Count > 0 AndAlso rsConfiguracaoUsuario.Tables(0).Rows.Count > 0 Then
                X_Visualiza_Valor_OS = rsConfiguracaoUsuario.Tables(0).Rows(0)("X_VISUALIZA_VALOR_OS").ToString()
            End If

            ' Users without permission to view order values get the three value panels hidden.
            If X_Visualiza_Valor_OS = False Then
                GroupBox3.Visible = False
                Panel8.Visible = False
                Panel9.Visible = False
            End If

            _buscaFaturamentoServico = New BuscaFaturamentoServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())
            _repositorioFaturamento = New FaturamentoRepositorio()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Produtos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try

            ' A caller whose status is 7 closes without any prompt or validation; a blank status
            ' skips this check and falls through to the normal close logic.
            If frm_Chamou_Item = "frm_Ordem_Servico" Then
                If String.IsNullOrWhiteSpace(frm_Ordem_Servico.ed_Status.Text) = False Then
                    If frm_Ordem_Servico.ed_Status.Text = 7 Then Exit Sub
                End If
            ElseIf frm_Chamou_Item = "frm_Ordem_Servico_Simplificado" Then
                If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) = False Then
                    If frm_Ordem_Servico_Simplificado.ed_Status.Text = 7 Then Exit Sub
                End If
            End If

            ' Only users allowed to alter records are asked about unsaved work. A disabled
            ' btn_Editar is treated as an edit still pending.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and returns before the ErrorProvider
                            ' check.
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            ' Choosing No discards the pending errors. During an MDI shutdown the
                            ' form is also disposed.
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                    End Select

                End If

                ' Reached after Yes, after No, and when no edit is pending, so any error left on
                ' the main ErrorProvider, for example from a failed Gravar, can still keep the
                ' form open.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ' Shows the product-code hint while the field has focus; SemFocus on leaving uses mode 1.
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character is filtered through Letras with True before the text box accepts
        ' it.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub


    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key opens the same product lookup as the search button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

End Class
