Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Empresas
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.DocFiscais
Imports Mivorio.Empresarial.Entities.Faturamento.Servicos
Imports Mivorio.Empresarial.Entities.MotivoAcao
Imports Mivorio.Empresarial.Entities.Suprimentos
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.DocFiscaisProdutos
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Bibliotecas
Imports ADODB

Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

    Private Sub GerarPagamentoAutomaticamente()
        Try
            ' Gera pagamentos automaticamente para Notas de Servico
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.OrdemServico,
                                                                Enumeradores.TipoPagamento.Receber,
                                                                ed_Ordem.Text)
            ' An immediate payment is generated for the order typed in ed_Ordem.
            _lancamentoServico.GerarPagamentoAutomaticamente()
            ' Runs after the payment exists, since the instalments are generated for that payment.
            ' The minimum instalment value check that can fail here is handled by the first Catch.
            _lancamentoServico.GerarParcelasAutomaticamente()

        Catch ex As ValorMinimoPermitidoParcelaExcecao
            'Remove o lançamento de pagamento gerado 
            Dim ordemSimplificada As Mivorio.Empresarial.Entities.Faturamento.OrdemServico.OrdemServico
            ordemSimplificada = _buscaFaturamentoServico.ObterOrdemServico(ed_Ordem.Text)

            If ordemSimplificada IsNot Nothing Then
                ' The order's payments are removed here so a payment is not left behind without
                ' the instalments that failed to generate. If the order is not found, nothing is
                ' removed and the error is still reported.
                _repositorioFaturamento.RemoverPagamentos(OrigemPagamento.OrdemServico, ordemSimplificada.Codigo)
            End If

            ' The error is reported but not rethrown, so the caller carries on as if the call
            ' returned normally.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        Catch exc As System.Exception
            'Trata Erros 
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub

    Private Sub RecalcularPagamentos()
        ' Recalcula os pagamentos (decrementa ou apaga pagamentos já gerados)
        Dim _ordemServico As New PagamentoLancamentoServico(OrigemPagamento.OrdemServico,
                                                            Enumeradores.TipoPagamento.Receber,
                                                            ed_Ordem.Text)
        ' This is a new instance that is not kept in _lancamentoServico. There is no Try here, so
        ' errors reach the caller.
        _ordemServico.RecalcularPagamentos()
    End Sub

    Private Sub Localizar()
        Dim SQL As String = ""

        ' A zero code means no item was chosen, and the form is left unchanged.
        Try
            'Se não houver código pesquisado, sai fora 
            If Codigo_Pesquisado = 0 Then Exit Sub

            'Trata cast do objeto
            Type_Cast(Me)

            'Posiciona a barra de status no Formulário 
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the blocking query. It also lets other
            ' queued UI events run in the middle of the load.
            System.Windows.Forms.Application.DoEvents()

            'Inicia Loading 
            Loading_Inicia()

            ' Each field is copied only when it is numeric, a date or not null. Otherwise the
            ' control keeps whatever it showed before, so a null column does not clear a value
            ' left by an earlier item.
            With TbOrdem_ServicoItens
                'Verifica se Recordset está aberto. Caso afirmativo, fecha. 
                If .State = 1 Then .Close()

                'Monta SQL 
                SQL = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE (CD_ORDEM = " & CStr(CInt(ed_Ordem.Text)) & ") AND (CD_ITEM = " & CStr(Codigo_Pesquisado) & ")"

                'Abre Tabela de itens 
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Reset right after the query opens so the same item is not searched again. If
                ' CInt or Open throws first, the code stays set.
                Codigo_Pesquisado = 0

                'Limpa SQL 
                SQL = ""

                'Se não existir, sai. 
                If TbOrdem_ServicoItens.RecordCount <= 0 Then
                    'Controla Botões 
                    Controla_Botoes(4)

                    'Libera Loading 
                    Loading_Fim()
                    ' When the item is not found, the header and totals are not loaded. Buttons
                    ' and loading are finished here because the end of the method is skipped.
                    Exit Sub
                Else
                    'Coloca Unidade Inteira 
                    If IsNumeric(TbOrdem_ServicoItens.Fields("CD_MATERIAL").Value) = True Then X_Unidade_Inteira = Get_Unidade_Inteira(CStr(TbOrdem_ServicoItens.Fields("CD_MATERIAL").Value))

                    'Coloca ID 
                    If IsNumeric(.Fields("CD_ID").Value) = True Then lbl_ID.Text = .Fields("CD_ID").Value

                    'Coloca Item 
                    If IsNumeric(.Fields("CD_ITEM").Value) = True Then ed_Item.Text = .Fields("CD_ITEM").Value

                    'Coloca Produto 
                    If IsNumeric(.Fields("CD_MATERIAL").Value) = True Then txt_Produto.Text = .Fields("CD_MATERIAL").Value

                    'Coloca Técnico 
                    If IsNumeric(.Fields("CD_TECNICO").Value) = True Then txt_Tecnico.Text = .Fields("CD_TECNICO").Value

                    'Coloca Marca 
                    If IsNumeric(.Fields("CD_MARCA").Value) = True Then txt_Marca.Text = .Fields("CD_MARCA").Value

                    'Coloca Modelo 
                    If IsNumeric(.Fields("CD_MODELO").Value) = True Then txt_Modelo.Text = .Fields("CD_MODELO").Value

                    'Coloca Quantidade 
                    If IsNumeric(.Fields("NR_QUANTIDADE").Value) = True Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value

                    'Coloca Valor Unitário 
                    If IsNumeric(.Fields("VL_UNITARIO").Value) = True Then txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value

                    'Coloca Valor Total 
                    If IsNumeric(.Fields("VL_TOTAL").Value) = True Then ed_VlTotal.Text = .Fields("VL_TOTAL").Value

                    'Coloca Valor Desconto 
                    If IsNumeric(.Fields("VL_DESCONTO").Value) = True Then txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value

                    'Coloca Percentual de Desconto 
                    If IsNumeric(.Fields("PR_DESCONTO").Value) = True Then txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value

                    'Coloca Percentual de Comissão 
                    If IsNumeric(.Fields("PR_COMISSAO").Value) = True Then txt_PrComissao.Text = .Fields("PR_COMISSAO").Value

                    'Coloca Tabela de Preço 
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) = True Then lbl_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value

                    'Coloca Tabela de Preço da Entidade 
                    If IsNumeric(.Fields("CD_TABELA_PRECO_ENTIDADE").Value) = True Then Cod_Tabela_Preco_Validar = .Fields("CD_TABELA_PRECO_ENTIDADE").Value

                    'Coloca Valor Unitário Moeda 
                    If IsNumeric(.Fields("VL_UNITARIO_MOEDA").Value) = True Then txt_Vl_Unitario_Moeda.Text = .Fields("VL_UNITARIO_MOEDA").Value

                    'Coloca Valor Total Moeda 
                    If IsNumeric(.Fields("VL_TOTAL_MOEDA").Value) = True Then ed_Vl_Total_Item_Moeda.Text = .Fields("VL_TOTAL_MOEDA").Value

                    'Coloca Departamento e Subdepartamento somente se preenchidos   
                    If IsNumeric(.Fields("CD_DEPARTAMENTO").Value) = True Then txt_Departamento.Text = .Fields("CD_DEPARTAMENTO").Value
                    ' Left untouched when the column is null, so an empty subdepartment does not
                    ' clear the field.
                    If IsNumeric(.Fields("CD_SUBDEPARTAMENTO").Value) = True Then txt_SubDepartamento.Text = .Fields("CD_SUBDEPARTAMENTO").Value

                    'Coloca OBS 
                    If IsDBNull(.Fields("DS_OBS").Value) = False Then txt_OBS.Text = .Fields("DS_OBS").Value

                    'Coloca Data Entrega 
                    If IsDate(.Fields("DT_ENTREGA").Value) = True Then txt_DtEntrega.Text = .Fields("DT_ENTREGA").Value

                    'Coloca Cadastro e Atualização. 
                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    'Coloca Motivo de Alteração de Vlr. Unitário 
                    If IsDBNull(.Fields("DS_MOTIVO_VL_UNITARIO").Value) = False Then
                        txt_Motivo_VlUnitario.Text = .Fields("DS_MOTIVO_VL_UNITARIO").Value
                        ' Shown only when a reason exists. The Else clears and hides it so the
                        ' previous item's reason does not stay on screen.
                        txt_Motivo_VlUnitario.Visible = True
                        lab_Motivo_VlUnitario.Visible = True
                    Else
                        txt_Motivo_VlUnitario.Text = ""
                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False
                    End If

                    ' Lote 
                    If IsDBNull(.Fields("CD_LOTE").Value) = False Then
                        txtLote.Text = .Fields("CD_LOTE").Value
                        ' The Validating handler is called directly so the loaded lot gets the
                        ' same handling as when typed. The Cancel result is not read, so a
                        ' rejected lot stays in the field.
                        txtLote_Validating(New Object(), New System.ComponentModel.CancelEventArgs())
                    End If

                    If IsDBNull(.Fields("CD_ALMOXARIFADO").Value) = False Then
                        txtAlmoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                        ' Same as the lot: the Cancel result is ignored, so a rejected warehouse
                        ' stays loaded.
                        txtAlmoxarifado_Validating(New Object(), New System.ComponentModel.CancelEventArgs())
                    End If


                    'Coloca Valor Unitário Moeda 
                    If IsNumeric(.Fields("VL_UNITARIO_MOEDA").Value) = True Then txt_Vl_Unitario_Moeda.Text = .Fields("VL_UNITARIO_MOEDA").Value

                    'Coloca Valor Total Moeda 
                    If IsNumeric(.Fields("VL_TOTAL_MOEDA").Value) = True Then ed_Vl_Total_Item_Moeda.Text = .Fields("VL_TOTAL_MOEDA").Value
                End If

                'Posiciona a barra de status no Formulário 
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                ' Repaints the form's own status bar. The main form's bar still shows the search
                ' message until the end.
                System.Windows.Forms.Application.DoEvents()

                'Coloca Usuário Logado e Usuário Atualizado. 
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                ' Safe to read outside the Else, because an empty recordset already left the
                ' method.
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                'Coloca Produto
                If IsDBNull(.Fields("DS_MATERIAL").Value) = False Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value

                'Coloca Técnico 
                If IsDBNull(.Fields("DS_TECNICO").Value) = False Then lbl_Tecnico.Text = .Fields("DS_TECNICO").Value

                'Coloca Modelo 
                If IsDBNull(.Fields("DS_MODELO").Value) = False Then lbl_Modelo.Text = .Fields("DS_MODELO").Value

                'Coloca Marca 
                If IsDBNull(.Fields("DS_MARCA").Value) = False Then lbl_Marca.Text = .Fields("DS_MARCA").Value

                'Coloca Unidade 
                If IsDBNull(.Fields("DS_UNIDADE").Value) = False Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value

                'Coloca Tabela de Preço 
                If IsDBNull(.Fields("DS_TABELA_PRECO").Value) = False Then lbl_Tabela_Preco_Nome.Text = "Venda Tabela de Preço: " & .Fields("DS_TABELA_PRECO").Value

                'Coloca Departamento 
                If IsDBNull(.Fields("DS_DEPARTAMENTO").Value) = False Then lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value

                'Coloca Subdepartamento 
                If IsDBNull(.Fields("DS_SUBDEPARTAMENTO").Value) = False Then lbl_SubDepartamento.Text = .Fields("DS_SUBDEPARTAMENTO").Value

                'Coloca Obra 
                If IsNumeric(.Fields("CD_OBRA").Value) = True Then txt_obra.Text = .Fields("CD_OBRA").Value

                'Coloca descrição da obra
                If IsDBNull(.Fields("DS_OBRA").Value) = False Then lbl_obra.Text = .Fields("DS_OBRA").Value
            End With

            'Carrega Cabeçalho 
            Carrega_Dados_Cabecalho()

            'Carrega Totais. 
            Carrega_Totais_Itens()

            'Controla Botões 
            Controla_Botoes(4)

            'Posiciona a barra de status no Formulário 
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            'Trata Erros 
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub

    Public Sub Novo(Comando As Byte)
        Dim X_Departamento As String = ""
        Dim X_Departamento_Nome As String = ""
        Dim X_SubDepartamento As String = ""
        Dim X_SubDepartamento_Nome As String = ""
        Dim X_Tecnico As String = ""
        Dim X_Tecnico_Nome As String = ""

        Try
            ' Validação de edição com base na permissão por perfil
            If ValidarEdicaoPermissaoSituacao("NOVO") = False Then
                Exit Sub
            End If

            ' Se estiver incluindo direto pela ordem de serviço (modo expresso)
            ' Se a ordem de serviço estiver faturada então, não dá para editar
            If frm_Chamou_Item = "frm_Ordem_Servico" Then
                ' Status 2 or 7 on the calling order blocks a new item, and the form is left
                ' unchanged.
                If frm_Ordem_Servico.ed_Status.Text = "2" OrElse frm_Ordem_Servico.ed_Status.Text = "7" Then
                    Exit Sub
                End If
            End If

            ' Se estiver incluindo direto pela ordem de serviço (modo expresso)
            ' Se a ordem de serviço estiver faturada então, não dá para editar
            If frm_Chamou_Item = "frm_Ordem_Servico_Simplificado" Then
                If frm_Ordem_Servico_Simplificado.ed_Status.Text = "2" OrElse frm_Ordem_Servico_Simplificado.ed_Status.Text = "7" Then
                    Exit Sub
                End If
            End If

            'Posiciona a barra de status no Formulário 
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            'Verifica se tem registro aberto 
            If Comando = 0 Then

                ' The empty check keeps CDbl from throwing on a blank status. This reads the
                ' simplified order form whatever frm_Chamou_Item is, and the save prompt is
                ' skipped only when that status is 7.
                If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) OrElse
                    CDbl(frm_Ordem_Servico_Simplificado.ed_Status.Text) <> 7 Then
                    ' If New is disabled, the method leaves before anything is reset.
                    If btn_Novo.Enabled = False Then Exit Sub
                    ' Save is offered only while editing, shown by Edit being disabled. Answering
                    ' No discards the unsaved edits.
                    If btn_Editar.Enabled = False AndAlso MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Me.Gravar(0)
                End If
            End If

            'Verifica se Recordset está aberto. Caso afirmativo, fecha. 
            If Comando = 2 Then If TbOrdem_ServicoItens.State = 1 Then TbOrdem_ServicoItens.Close()


            '########################################################################
            '### Passei a tirar estes campos da pesquisa normal para considerar o ###
            '### primeiro item da ordem de serviço como referencia dos demais     ###
            '########################################################################


            ' Captura do técnico digitado na ordem
            X_Tecnico = txt_Tecnico.Text
            ' These are read before Type_Cast, Formata_Campos and Controla_Botoes(1) run, so the
            ' new item starts with the current item's technician and department whatever those
            ' calls do to the fields. Moving these lines below them would lose the values.
            X_Tecnico_Nome = lbl_Tecnico.Text

            ' Captura o departamento digitado na ordem
            X_Departamento = txt_Departamento.Text
            X_Departamento_Nome = lbl_Departamento.Text

            ' Captura do SUBdepartamento digitado na ordem
            X_SubDepartamento = txt_SubDepartamento.Text
            X_SubDepartamento_Nome = lbl_SubDepartamento.Text

            'Trata cast do objeto
            Type_Cast(Me)

            'Formata Campos 
            Formata_Campos()

            'Controla Botões 
            Controla_Botoes(1)

            '###############################################################################################################
            ' Recoloca os itens capturados , assim usando como referencia para os demais itens
            '###############################################################################################################

            ' Recoloca o Departamento
            If IsNumeric(X_Departamento) Then
                ' Restored only when the saved code is numeric, so an empty department leaves the
                ' field as Formata_Campos set it.
                txt_Departamento.Text = X_Departamento
                lbl_Departamento.Text = X_Departamento_Nome
            End If

            ' Recoloca o Subdepartamento
            If IsNumeric(X_SubDepartamento) Then
                txt_SubDepartamento.Text = X_SubDepartamento
                lbl_SubDepartamento.Text = X_SubDepartamento_Nome
            End If

            ' Recoloca o técnico digitado na ordem
            If IsNumeric(X_Tecnico) Then
                ' The name is restored with the code so the label matches the technician carried
                ' over.
                txt_Tecnico.Text = X_Tecnico
                lbl_Tecnico.Text = X_Tecnico_Nome
            End If

            'Posiciona a barra de status no Formulário 
            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            'Trata Erros 
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Carrega os dados do cabeçalho a partir da ordem de serviço que chamou
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            'Posiciona a barra de status no Formulário 
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ' If frm_Chamou_Item matches neither form name, the order and supplier fields keep
            ' their current values.
            If frm_Chamou_Item = "frm_Ordem_Servico" Then
                ' The order code comes from the caller's lbl_Cod, so payments and item searches
                ' use the order open on that form.
                ed_Ordem.Text = frm_Ordem_Servico.lbl_Cod.Text
                ed_Fornecedor.Text = frm_Ordem_Servico.txt_Cliente.Text
                lbl_Fornecedor.Text = frm_Ordem_Servico.txt_Cliente_Digitado.Text
            End If

            If frm_Chamou_Item = "frm_Ordem_Servico_Simplificado" Then
                ed_Ordem.Text = frm_Ordem_Servico_Simplificado.lbl_Cod.Text
                ed_Fornecedor.Text = frm_Ordem_Servico_Simplificado.txt_Cliente.Text
                lbl_Fornecedor.Text = frm_Ordem_Servico_Simplificado.txt_Cliente_Digitado.Text
            End If

            'Posiciona a barra de status no Formulário 
            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            'Trata Erros 
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub

End Class
