' Runs the editing cycle of the counter order form. It switches the form between new, edit and
' read-only modes, and runs the edit, cancel, delete and print actions on the current order.
' Alterar and Cancelar reach Controla_Botoes directly, and the mode number passed there decides
' which buttons and fields the user can use next. The methods share form-level state: the
' permission recordset TbPermissoes, the order code in lbl_Cod, the two screen-snapshot arrays
' used to log changes, and the promotion, discount and payment variables that a new order resets.
' Every method except ConfiguraCamposLote wraps its work in Try and passes any exception text,
' with its own method name, to Trata_Erros.
Imports nMivorio.Feed
Imports System.ComponentModel
Imports System.Data.SqlClient

Partial Public Class frm_Pedidos_Balcao
    Inherits Form

    ''' <summary>
    ''' Comando picks the mode: 1 prepares a blank new order, 3 unlocks the loaded order for
    ''' editing, and 4 returns to read-only viewing. Any other value leaves the Select untouched, so
    ''' only the final status text and the FCP-ST field are set.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the slower lookups that follow.
            Application.DoEvents()
            Me.Tag = ""
            ' When the user has none of the include, delete or alter permissions, the form is
            ' forced read-only and Comando is ignored.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = TbPermissoes.Fields("X_EXCLUIR").Value
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Call Configura_Campos(Me)
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                            btn_Excluir_Item.Enabled = True
                            btn_Excluir_Multiplos.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                            btn_Excluir_Item.Enabled = False
                            btn_Excluir_Multiplos.Enabled = False
                        End If
                        ' Same helper that Case 3 calls with mode 1 and Case 4 calls with mode 2;
                        ' here the mode is Nothing and the result is not checked.
                        Call Set_Registro_Bloqueado(True, Nothing, TbOrcamentos, Me)
                        'Limpa Variaveis de manipulação...
                        ReDim Vetor_Dados_Atual(0)
                        ' Both arrays shrink to one element. The next Case 4 therefore sees
                        ' Vetor_Dados_Anterior.Length = 1 and writes no change log for an order
                        ' that has no earlier snapshot.
                        ReDim Vetor_Dados_Anterior(0)
                        X_Produto_Promocao = False
                        Promocao = Nothing
                        Ds_Mensagem_Promocao = ""
                        Vl_Desconto_Itens = ""
                        Pr_Indice_Forma_Pagamento = 0
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        btn_Reprocessar_Impostos_Grade_Tributaria.Visible = False
                        ed_VlTotalNF.Text = 0
                        ed_VlProdutos.Text = 0
                        ed_VlServicos.Text = 0
                        ed_NrItens.Text = 0
                        ed_VlIPI.Text = 0
                        ed_VlBase_ICMS_Subst.Text = 0
                        ed_VlICMS_Subst.Text = 0
                        'CLIENTE 43289 - 15/02/2018
                        txt_Motivo_VlUnitario.Text = ""
                        'IBEX - 17554 - 13/04/2018
                        lbl_Nota_Fiscal.Text = ""
                        ed_VlFcpSt.Text = 0
                        'CARGA - 09/05/2018
                        ed_Vl_Desconto_Produtos.Text = 0
                        ed_Vl_Desconto_Servico.Text = 0
                        txt_NroItemOrdemCompra.Text = ""
                        txt_NroPedidoCompra.Text = ""
                        ' Issue and delivery dates come from the server clock through
                        ' Busca_DataHora_Servidor(1), not from the workstation.
                        txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                        txt_DtEntrega.Text = Busca_DataHora_Servidor(1)
                        ' The currency quote is loaded first. ControlarValoresUnitarios then sets
                        ' up the unit-price boxes for the currency code held in txt_Moeda.
                        Call Get_Cotacao_Moeda()
                        Call ControlarValoresUnitarios(txt_VlUnitario, txt_VlUnitario_Moeda, txt_ValorUnitarioSt, txt_Moeda.Text)
                        ' One CancelEventArgs serves both status branches. Its Cancel value is
                        ' never read here, so the validating handler is run only for what it does
                        ' to the form.
                        Dim e As New CancelEventArgs
                        'CLIENTE 42785 - 07/05/2018 - REMOVIDO NÚMERO LÓGICO 17 DA CODIFICAÇÃO 4182 PARA UTILIZAÇÃO DO FLUXOGRAMA COM LOOP POLÍTICO
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Fluxograma para Faturamento do Pedido."
                        Application.DoEvents()
                        ' If the company has any rows in the billing flowchart table, the starting
                        ' status is its CD_ITEM = 1 entry. Otherwise the status comes from
                        ' TBL_STATUS_GLOBAL, filtered on CD_STATUS > 0.
                        If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa) > 0 Then
                            'CLIENTE 43785 - 13/11/2018
                            frm_Principal.st_Status.Text = "Buscando Status Padrão Fluxograma do Pedido."
                            Application.DoEvents()
                            txt_Status.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = 1")
                            ' Calling the Validating handler directly fills in the status as if
                            ' the user had typed the code; the shared Variaveis.txt_DescCampo is
                            ' emptied afterwards.
                            txt_Status_Validating(Me, e)
                            Variaveis.txt_DescCampo = ""
                        Else
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Status."
                            Application.DoEvents()
                            'TAREFA 16137 - 06/02/2018 - ALTERADO ID DA TABELA STATUS PARA O MESMO DO MÓDULO LOGÍSTICA
                            txt_Status.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "CD_STATUS > 0")
                            txt_Status_Validating(Me, e)
                            Variaveis.txt_DescCampo = ""
                        End If
                        Call Carrega_Grid_Ultima_Venda(0)
                        Call Get_Configuracoes_Pedidos_Local()
                        Call Formata_Campos()
                        ' Lot fields depend on the product currently in txt_Produto; see
                        ' ConfiguraCamposLote.
                        ConfiguraCamposLote()
                        ' Warehouse and packaging-type controls follow module settings. Any value
                        ' other than 1 disables them, and the packaging box is painted ButtonFace
                        ' so it looks read-only.
                        If Usa_Controle_por_Almoxarifado = 1 Then
                            txt_Almoxarifado.Enabled = True
                            lbl_Almoxarifado.Enabled = True
                            btn_Almoxarifado.Enabled = True
                            lkb_Almoxarifado.Enabled = True
                        Else
                            txt_Almoxarifado.Enabled = False
                            lbl_Almoxarifado.Enabled = False
                            btn_Almoxarifado.Enabled = False
                            lkb_Almoxarifado.Enabled = False
                        End If
                        If Usa_Tipo_Embalagem = 1 Then
                            txt_Tipo_Embalagem.Enabled = True
                            lbl_Tipo_Embalagem.Enabled = True
                            btn_Tipo_Embalagem.Enabled = True
                            lkb_Tipo_Embalagem.Enabled = True
                            txt_Tipo_Embalagem.BackColor = SystemColors.Window
                        Else
                            txt_Tipo_Embalagem.Enabled = False
                            lbl_Tipo_Embalagem.Enabled = False
                            btn_Tipo_Embalagem.Enabled = False
                            lkb_Tipo_Embalagem.Enabled = False
                            txt_Tipo_Embalagem.BackColor = SystemColors.ButtonFace
                        End If
                        tab_Principal.Visible = True
                        ' Default freight and order type are applied only when the configured
                        ' codes are numeric. Each is validated at once so the form reacts as if
                        ' the user had typed it.
                        If IsNumeric(Cod_Frete_Padrao) Then
                            txt_Frete.Text = Cod_Frete_Padrao
                            Dim p As New CancelEventArgs
                            txt_Frete_Validating(Me, p)
                        End If
                        If IsNumeric(Cod_Tipo_Pedido_Padrao) Then
                            txt_Tipo_Pedido.Text = Cod_Tipo_Pedido_Padrao
                            Dim p As New CancelEventArgs
                            txt_Tipo_Pedido_Validating(Me, p)
                        End If
                        ' Clears any user recorded as having authorized a financial pendency, so
                        ' the new order starts without one.
                        Cd_Usuario_Autorizou_Pendencia_Financeira = String.Empty

                        frm_Principal.ErrorProvider.Clear()
                        ' Refreshes the seller balance label and its tooltip for the seller
                        ' currently in txt_Vendedor.
                        ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)
                    Case 3
                        ' Without X_ALTERAR this case does nothing, and the buttons keep their
                        ' previous state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            'IBEX - 16883 - INSERIDO CHAMADA DA MENSAGEM PARA ALTERAÇÃO DE REGISTRO - 04/06/2018
                            If Set_Registro_Bloqueado(True, 1, TbOrcamentos, Me) = True Then
                                Exit Sub
                            End If
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                                btn_Excluir_Item.Enabled = True
                                btn_Excluir_Multiplos.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                                btn_Excluir_Item.Enabled = False
                                btn_Excluir_Multiplos.Enabled = False
                            End If
                            Call ControlarValoresUnitarios(txt_VlUnitario, txt_VlUnitario_Moeda, txt_ValorUnitarioSt, txt_Moeda.Text)
                            ConfiguraCamposLote()
                            If Usa_Controle_por_Almoxarifado = 1 Then
                                txt_Almoxarifado.Enabled = True
                                lbl_Almoxarifado.Enabled = True
                                btn_Almoxarifado.Enabled = True
                                lkb_Almoxarifado.Enabled = True
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                lkb_Almoxarifado.Enabled = False
                            End If
                            If Usa_Tipo_Embalagem = 1 Then
                                txt_Tipo_Embalagem.Enabled = True
                                lbl_Tipo_Embalagem.Enabled = True
                                btn_Tipo_Embalagem.Enabled = True
                                lkb_Tipo_Embalagem.Enabled = True
                                txt_Tipo_Embalagem.BackColor = SystemColors.Window
                            Else
                                txt_Tipo_Embalagem.Enabled = False
                                lbl_Tipo_Embalagem.Enabled = False
                                btn_Tipo_Embalagem.Enabled = False
                                lkb_Tipo_Embalagem.Enabled = False
                                txt_Tipo_Embalagem.BackColor = SystemColors.ButtonFace
                            End If
                            btn_Cancelar.Enabled = True
                            ' Resets the changed-values flag at the start of this edit session.
                            X_Alterou_Valores = False
                            ' When lbl_ID holds a number, the default warehouse is not applied.
                            ' Only when it is blank or non-numeric are Cod_Almoxarifado_Padrao and
                            ' its description copied in.
                            If IsNumeric(lbl_ID.Text) = True Then Exit Select
                            'Ao Incluir Novo Registro, Preenche o Campo "Almoxarifado" com o valor da TBL_PARAMETROS_MODULOS
                            If IsNumeric(Cod_Almoxarifado_Padrao) Then
                                txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                                lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                            End If
                        End If
                    ' Read-only view: New and Edit follow the include and alter permissions, while
                    ' Save and Cancel are switched off.
                    Case 4
                        Call Habilita_Campo(2, Me)
                        Call Set_Registro_Bloqueado(True, 2, TbOrcamentos, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                            btn_Excluir_Item.Enabled = True
                            btn_Excluir_Multiplos.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                            btn_Excluir_Item.Enabled = False
                            btn_Excluir_Multiplos.Enabled = False
                        End If
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        'Set Vetor Dados Tela 
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
            ' Runs on every path that doesn't exit early, so the FCP-ST value is left non-editable
            ' after any mode change.
            ed_VlFcpSt.Enabled = False
        Catch Ex As Exception
            ' The error text carries this method's name so Trata_Erros can report where it
            ' happened.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Lot controls are enabled only when the product uses lot control. A blank or non-numeric
    ''' product code makes TryParse leave produtoId at 0, and 0 is what UsaControleLote receives.
    ''' </summary>
    Private Sub ConfiguraCamposLote()
        Dim produtoId As Integer
        Int32.TryParse(txt_Produto.Text, produtoId)

        If _loteServico.UsaControleLote(produtoId) Then
            txt_Lote.Enabled = True
            lbl_Lote.Enabled = True
            btn_Lote.Enabled = True
            lkb_Lote.Enabled = True
        Else
            txt_Lote.Enabled = False
            lbl_Lote.Enabled = False
            btn_Lote.Enabled = False
            lkb_Lote.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Cod_Relatorio selects layout 1, 2 or 3; any other value shows the print-settings dialog but
    ''' opens no report. Before printing, the order must pass the minimum check and be saved. A
    ''' read-only order viewed by a user who may alter it must also pass the pendency and credit
    ''' checks, and each check can be overridden by an authorization.
    ''' </summary>
    Private Sub Relatorio(Cod_Relatorio As Long)
        Try
            If Verifica_Minimo_Pedido() = False Then Exit Sub
            ' An unsaved order is saved first. If lbl_Cod is still not numeric afterwards, the
            ' save produced no code and printing stops.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                ' Users without X_ALTERAR go straight to GERA_RELAT with no save prompt or credit
                ' checks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Edit button means the form is in new or edit mode, so a save is
                    ' offered. Answering No still continues to the report without saving.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    Else
                        'SOLICITAÇÃO - 07/11/2017
                        If X_Exibir_Pendecia_Financeira = True Then
                            ' True means the client has receivables with VL_SALDO > 0, so printing
                            ' needs an authorization.
                            If Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & CLng(txt_Cliente.Text) & " AND VL_SALDO > 0", True, True) = True Then
                                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    frm_Chamou = Me.Name
                                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    'AUTORIZOU
                                    'SE ESTIVER DENTRO DESTE IF, É POIS AUTORIZOU CRÉDITO E DEU R0 NA TELA DE AUTORIZAÇÃO DE CRÉDITO
                                    If X_Autorizou_Credito = True Then
                                        GoTo VLR_CRED
                                    End If
                                End If
                                ' Declining or not being authorized ends here without printing.
                                Exit Sub
                                'EXIBIO O BLOCO ACIMA
                            End If
                        End If
' Also reached directly when the pendency check is off or the client has no open balances.
VLR_CRED:
                        '3  - PEDIDO DE ORCAMENTO
                        If Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_PEDIDOS", Global.Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.PedidosBalcao, lbl_Cod.Text) = False Then
                            If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                frm_Chamou = Me.Name
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                'AUTORIZOU
                                'SE ESTIVER DENTRO DESTE IF, É POIS AUTORIZOU CRÉDITO E DEU R0 NA TELA DE AUTORIZAÇÃO DE CRÉDITO
                                If X_Autorizou_Credito = True Then
                                    GoTo GERA_RELAT
                                End If
                            End If
                            Exit Sub
                            'EXIBIO O BLOCO ACIMA
                        End If
                    End If
                End If
            End If
GERA_RELAT:
            'INFORMAÇÕES VÁLIDAS E PARAMETRIZADAS, BORA GERAR.
            If X_Gerar_Parcelas_Impressao = True AndAlso
                Busca_Count("TBL_PEDIDOS_PARCELAS", "CD_PEDIDO = " & CLng(Me.txt_Codigo.Text)) = 0 Then
                Me.GerarPagamentoAutomaticamente()
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' frm_Chamou tells the opened form which screen called it. Models 2 and 3 append a
            ' suffix, so each layout gets its own caller key.
            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The selection formula restricts the report to the current order code.
            Ds_Formula_Relatorio = "{SEL_PEDIDOS.CD_PEDIDO} = " & lbl_Cod.Text

            Select Case Cod_Relatorio
                Case 1
                    frm_Chamou = Me.Name
                    Call Centra_Relatorio("rel_Pedido_Balcao.lay", "DADOS DO PEDIDO.", "Pedido Balcão")
                Case 2
                    frm_Chamou = Me.Name & "_Modelo2"
                    Call Centra_Relatorio("rel_Pedido_Balcao_Mod2.lay", "DADOS DO PEDIDO.", "Relatório de Pedidos - Modelo 2")
                Case 3
                    frm_Chamou = Me.Name & "_Modelo3"
                    Call Centra_Relatorio("rel_Pedido_Balcao_Mod3.lay", "DADOS DO PEDIDO.", "Relatório de Pedidos - Modelo 3")
            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Editing starts only from view mode, when Edit is enabled. It is refused when a numeric
    ''' status is a finalization status, when the user lacks permission for that status, or when
    ''' Verifica_Dias_Alterar_Dados rejects the date in lbl_DtCadastro. A non-numeric status skips
    ''' both status checks.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            If IsNumeric(txt_Status.Text) Then
                'VERIFICO SE STATUS GERA FINANCEIRO NAO PERMITE ALTERAÇÃO
                frm_Principal.st_Status.Text = "Aguarde... Verificando Status é de Finalização."
                Application.DoEvents()
                If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_FINALIZACAO", "TBL_STATUS_GLOBAL", "CD_STATUS = " & txt_Status.Text)) = True Then
                    MsgBox("Atenção! Pedido já Finalizado! Impossível Fazer Alterações.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                If Get_Permissao_Status(txt_Status.Text) = False Then
                    MsgBox("Usuário sem Permissão para Alterar o Pedido com [ STATUS ] Atual!", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            'VERIFICO PARAMETRO 163
            If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then
                Exit Sub
            End If
            ' If Controla_Botoes(3) leaves early, the focus and lot loading below still run,
            ' because it returns normally.
            Call Controla_Botoes(3)
            If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
            frm_Principal.st_Status.Text = "Pronto."
            ' Loads the lot quantities already taken by this order's items into
            ' LotesIndisponiveis.
            Call CarregarLotesQuantidadeIndisponivel(txt_Codigo.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' An existing order is reloaded by its code through Localizar, dropping unsaved edits. An
    ''' unsaved form is reset with Type_Cast and put back into new mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Needs the Delete button enabled. A saved order is deleted after confirmation and the invoice
    ''' check; an unsaved one is only abandoned after confirmation. Both cases end in Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            ' The status text shows before the user has confirmed.
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Pedido : " & lbl_Cod.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    'verifica se existe nota fiscal gerada, se sim, não pode ser cancelado
                    Dim codigoLancamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_PEDIDO = " & lbl_Cod.Text)
                    If IsNumeric(codigoLancamento) Then
                        MsgBox("Existe Nota Fiscal de Venda Vinculada ao Pedido Atual!" & vbNewLine & "Impossível Excluir." & vbNewLine & "Lançamento de Venda Vinculado: " & codigoLancamento, vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    Else
                        'LOADING INICIADO PODE TARDAR E OCORRER ERROS NO CLICK
                        Call Loading_Inicia(False)
                        'CID 11710 - DELETAR REGISTROS DAS COMISSÕES SE EXISTIR
                        Call Deleta_RegTabela("DBO.TBL_PEDIDOS_ITENS_COMISSOES", "CD_PEDIDO", lbl_Cod.Text)
                        ' Installments, items, services and agenda entries are removed by
                        ' CD_PEDIDO. Payment forms are removed by CD_LANCAMENTO equal to the order
                        ' code. Volumes, the order row and the partial-delivery control rows
                        ' follow.
                        Call Deleta_RegTabela("DBO.TBL_PEDIDOS_PARCELAS", "CD_PEDIDO", lbl_Cod.Text)
                        Call Deleta_RegTabela("DBO.TBL_PEDIDOS_ITENS", "CD_PEDIDO", lbl_Cod.Text)
                        Call Deleta_RegTabela("DBO.TBL_PEDIDOS_SERVICOS", "CD_PEDIDO", lbl_Cod.Text)
                        'CID 11710 - DELETAR REGISTROS DOS SERVIÇOS DA AGENDA SE EXISTIR
                        Call Deleta_RegTabela("TBL_AGENDA_COMPROMISSOS", "CD_PEDIDO", lbl_Cod.Text)
                        'FORMAS DE PAGAMENTO ADICIONADAS PARA SER EXCLUÍDAS
                        Call Deleta_Dados("TBL_PEDIDOS_FORMAS_PAGAMENTO", String.Format("(CD_LANCAMENTO = {0})", lbl_Cod.Text))
                        Call Deleta_Dados("TBL_PEDIDOS_ITENS_VOLUMES", "(CD_PEDIDO = " & lbl_Cod.Text & ")")
                        Call Deleta_Dados("TBL_PEDIDOS", "(CD_PEDIDO = " & lbl_Cod.Text & ")")
                        'EXCLUI TODOS OS ITENS DE CONTROLE DE ENTREGA PARCIAL DO PEDIDO
                        Call Deleta_Dados("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA", "(CD_PEDIDO = " & lbl_Cod.Text & ")")
                        'EXCLUI DA VARIAVEL O VALOR DO FCP
                        valorFcpAntesEdicao = 0
                        ' After the rows are gone, unavailable lots and the FCP of the order items
                        ' are recalculated using the deleted order's code and client.
                        Call CarregarLotesQuantidadeIndisponivel(txt_Codigo.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)
                        Call RecalcularFcpItensPedido(lbl_Cod.Text, txt_Cliente.Text)
                    End If
                End If
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Both the deleted-order and abandoned-new-order paths reach Novo(2). The delivery
            ' address is then shown for whatever client remains in txt_Cliente.
            Call Novo(2)

            ExibirEnderecoEntrega(txt_Cliente.Text)

            If txt_Cliente.Enabled = True Then txt_Cliente.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
