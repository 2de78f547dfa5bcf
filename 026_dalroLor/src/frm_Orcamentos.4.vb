' Backs the sales quote form: it looks up a currency rate, prints the quote in several layouts or
' as a DAV, and guards editing and deletion of a saved quote. The saved quote's code lives in
' lbl_Cod. A non-numeric lbl_Cod means the record is unsaved, and printing first tries Gravar(0)
' to obtain a code. Printing sets the shared globals frm_Chamou and Ds_Formula_Relatorio before
' Centra_Relatorio is called, and credit authorization is read back through X_Autorizou_Credito.
' Alterar and Excluir run a chain of checks, each able to stop with a message, before they switch
' the buttons to edit mode or delete rows.
Option Explicit On
Imports ADODB
Imports dalroLor.DataTransferObject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    ' Controla_Botoes commands: 1 new record, 3 edit.
    Private Enum Type_Botoes As Byte
        NovoProduto = 1
    End Enum
    Private Enum Type_BotoesEditar As Byte
        Altera = 3
    End Enum

#Region "DECLARAÇÃO DE INSTANCIAS"

#End Region

#Region "DECLARAÇÃO DE PROPRIEDADES"

#End Region

#Region "FUNÇÕES DE CONSULTAS AUXILIAR"

    ''' <summary>
    ''' Fills txt_VlCotacao with the newest positive rate stored for the currency code in txt_Moeda.
    ''' Formata_Campos runs both before the query and after the rate is written, so the fields are
    ''' normalized on each side of the lookup.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()

        Try

            ' The currency text is concatenated straight into the WHERE clause, so only numeric
            ' text is let through. A missing code or issue date returns silently and leaves the
            ' current rate untouched.
            If IsNumeric(Me.txt_Moeda.Text) = False Then Exit Sub

            ' The issue date must be a valid date to proceed, but the query below does not filter
            ' by it: it takes the latest rate overall, not the rate in force on that date.
            If IsDate(Me.txt_DtEmissao.Text) = False Then Exit Sub

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            ' DoEvents lets the status bar repaint before the blocking database calls.
            Application.DoEvents()

            ' The count and the lookup cover only rates above zero; the lookup takes the most recent
            ' by DT_COTACAO.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & Me.txt_Moeda.Text & " ") > 0 Then
                Me.txt_VlCotacao.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_COTACAO",
                                                               "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & Me.txt_Moeda.Text, "TOP 1 VL_COTACAO",
                                                               " ORDER BY DT_COTACAO DESC ")
            Else
                ' With no positive rate on file, the rate is written as zero in comma-decimal
                ' form, and the second Formata_Campos then formats it.
                Me.txt_VlCotacao.Text = "0,0000"
            End If

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' "Pronto." is set only on the success path, so after an error the status bar keeps
            ' the "Aguarde..." text.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Prints the current quote in the layout picked by Comando. An unsaved quote is saved first.
    ''' For a saved quote, a user with X_ALTERAR may be offered a save or be put through credit
    ''' checks. Comando values other than 0, 1, 2, 4 and 5 match no case, so the print settings are
    ''' shown but no report opens.
    ''' </summary>
    Private Sub Relatorio(ByVal Comando As Integer)

        Try

            '-VERIFICA SE O CODIGO DO DOCUMENTO É VALIDO
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                ' Gravar(0) is expected to fill lbl_Cod on success. If the code is still not
                ' numeric afterwards, the save did not happen and nothing is printed.
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            Else

                '-AUTORIZA CREDITO
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' With btn_Editar disabled, the user is only offered a save, and printing goes
                    ' on whatever the answer. Otherwise, unless ed_Status is "2", the client is
                    ' checked for open receivables first and then for credit limit.
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    ElseIf ed_Status.Text <> "2" Then

                        '-VERIFICA CLIENTE BLOQUEADO
                        If Get_Pendencias_Cliente(Me.txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA",
                                                  Me.txt_Cliente.Text, String.Format("CD_CLIENTE = {0} AND VL_SALDO > 0", CLng(Me.txt_Cliente.Text)),
                                                  True, True, Me.txt_Status_Situacao.Text) Then

                            If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                ' frm_Chamou is set before the authorization form opens so that
                                ' form knows its caller. After it closes, X_Autorizou_Credito
                                ' decides the outcome: True falls through the empty branch to
                                ' printing, and False or a "No" answer ends without printing.
                                frm_Chamou = Me.Name
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If X_Autorizou_Credito Then
                                Else
                                    Exit Sub
                                End If
                            Else
                                Exit Sub
                            End If

                        ElseIf Not Verifica_Limite_Credito(True, Me.txt_FrPagto.Text, Me.txt_Cliente.Text, Me.ed_VlTotal.Text, "TBL_ORCAMENTOS", OrigemPagamento.orcamento, Me.lbl_Cod.Text, Me.txt_Status_Situacao.Text) Then

                            If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                frm_Chamou = Me.Name
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If X_Autorizou_Credito Then
                                Else
                                    Exit Sub
                                End If
                            Else
                                Exit Sub
                            End If

                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            frm_Chamou = Me.Name

            ' The report selection formula limits the report to this quote. For example, code 57
            ' gives "{SEL_ORCAMENTOS.CD_ORCAMENTO} = 57".
            Ds_Formula_Relatorio = "{SEL_ORCAMENTOS.CD_ORCAMENTO} = " & Me.lbl_Cod.Text

            ' Comando picks the layout file: 0 is the standard quote, 1, 2 and 4 are models 2, 3
            ' and 4, and 5 is the romaneio.
            Select Case Comando

                Case Is = 0

                    Call Centra_Relatorio("rel_Orcamento.lay", "DADOS DO ORÇAMENTOS.", "Relatório de Orçamento de Vendas", Nothing, "", 0)

                Case Is = 1

                    Call Centra_Relatorio("rel_Orcamento_Mod2.lay", "DADOS DO ORÇAMENTOS.", "Relatório de Orçamento de Vendas Modelo 2", Nothing, "", 0)

                Case Is = 2

                    Call Centra_Relatorio("rel_Orcamento_Mod3.lay", "DADOS DO ORÇAMENTOS.", "Relatório de Orçamento de Vendas Modelo 3", Nothing, "", 0)

                Case Is = 4

                    Call Centra_Relatorio("rel_Orcamento_Mod4.lay", "DADOS DO ORÇAMENTOS.", "Relatório de Orçamento de Vendas Modelo 4", Nothing, "", 0)

                Case Is = 5

                    Call Centra_Relatorio("rel_Orcamento_Romaneio.lay", "ROMANEIO - ORÇAMENTOS.", "Relatório Romaneio de Orçamento", Nothing, "", 0)

            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the DAV layout for the current quote. It uses the same save-first logic as Relatorio
    ''' but never runs the client or credit checks.
    ''' </summary>
    Private Sub Relatorio_DAV()

        Try

            '-VERIFICA SE O CODIGO DO DOCUMENTO É VALIDO
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            Else

                '-AUTORIZA CREDITO
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The "_DAV" suffix, for example "frm_Orcamentos_DAV", lets code that reads frm_Chamou
            ' tell a DAV print from an ordinary quote print.
            frm_Chamou = Me.Name & "_DAV"

            Ds_Formula_Relatorio = "{SEL_ORCAMENTOS.CD_ORCAMENTO} = " & Me.lbl_Cod.Text

            Call Centra_Relatorio("rel_DAV.lay", "DAV.", "DAV - Documento Auxiliar de Venda", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "FUNÇÕES DE BOTOES"

    ''' <summary>
    ''' Switches the form to edit mode only after every guard passes. The guards are: an expired due
    ''' date, a status that forbids edits, a user not cleared for that status, an ECF print, linked
    ''' documents, a merged quote, and the allowed day window. Any failed guard exits with the
    ''' buttons unchanged.
    ''' </summary>
    Private Sub Alterar()

        Try

            If Not Me.btn_Editar.Enabled Then Exit Sub

            'BLOQUEIA ALTERAÇÕES EM LANÇAMENTOS COM DATAS DE VENCIMENTO VENCIDAS
            If Get_Lancamento_Vencido(Me.txt_DtVencimento.Text, Me, True, False) Then
                Exit Sub
            End If

            If IsNumeric(Me.txt_Status_Situacao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permite Editar Dados."
                Application.DoEvents()

                ' X_PERMITE_ALTERAR_DADOS of the quote's status is converted with CBool. Text that
                ' cannot convert raises and is handled by the Catch.
                If Not CBool(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITE_ALTERAR_DADOS",
                                            "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & Me.txt_Status_Situacao.Text, "", "")) Then
                    MsgBox("Situação do Lançamento não Permite Editar/Alterar Dados!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' A user with no rows in TBL_USUARIOS_STATUS_SITUACOES is unrestricted. A user
                ' with rows may edit only if one row matches the current status. For example, a
                ' user cleared for statuses 1 and 4 is blocked on a quote in status 2.
                If (Repositorio.BuscarPorQuery(Of Integer)(String.Format("SELECT COUNT(*) FROM TBL_USUARIOS_STATUS_SITUACOES WHERE CD_CODUSUARIO = {0}", Codigo_Usuario))) > 0 _
                    AndAlso (Repositorio.BuscarPorQuery(Of Integer)(String.Format("SELECT COUNT(*) FROM TBL_USUARIOS_STATUS_SITUACOES WHERE CD_STATUS = {0} AND CD_CODUSUARIO = {1}", Me.txt_Status_Situacao.Text, Codigo_Usuario))) = 0 Then
                    MsgBox("Usuário sem Permissão Alterar Orçamento de Acordo com a Situação Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

            End If

            '-VERIFICA SE O DOCUMENTO FISCAL DEVE SER IMPRESSO VIA ECF
            If X_PDV And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then

                '-VERIFICA SE ORCAMENTO FOI IMPRESSO ECF
                If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, Me.lbl_Cod.Text, True) Then Exit Sub

                '-VERIFICA SE PEDIDO FOI IMPRESSO VIA ECF FISCAL
                If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, Me.lbl_Cod.Text, True) Then Exit Sub

            End If

            '-REALIZA LOOKUP PARA POSSIBILITAR UTILIZAR O BOTOES DE NAVEGACAO
            Call Localizar()

            '-VERIFICA SE EXISTE PEDIDO VINCULADO AO ORCAMENTO ATUAL
            If CDbl(Me.ed_Status.Text) = 2 Then

                Dim Xcodigo As String = ""

                '-PESQUISA PEDIDO VINCULADO
                Xcodigo = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PEDIDO", "TBL_PEDIDOS", "CD_ORCAMENTO = " & Me.lbl_Cod.Text, "", "")
                If IsNumeric(Xcodigo) Then
                    MsgBox("Existe Pedido Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Pedido Nr.: " & Xcodigo, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                '-PESQUISA NOTA DE VENDAS VINCULADA
                Xcodigo = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_ORCAMENTO = " & Me.lbl_Cod.Text, "", "")
                If IsNumeric(Xcodigo) Then
                    MsgBox("Existe Nota de Venda Vinculada ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Lançamento de Venda Nr.: " & Xcodigo, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                '-PESQUISA ORDEM DE PRODUCAO VINCULADA
                Xcodigo = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTRADA", "TBL_ORDEM_PRODUCAO", "CD_ORCAMENTO = " & Me.lbl_Cod.Text, "", "")
                If IsNumeric(Xcodigo) Then
                    MsgBox("Existe Ordem de Produção Vinculada ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Ordem de Produção Nr.: " & Xcodigo, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                '-PESQUISA ORDEM DE SERVICO
                Xcodigo = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORDEM", "TBL_ORDEM_SERVICO", "CD_ORCAMENTO = " & Me.lbl_Cod.Text, "", "")
                If IsNumeric(Xcodigo) Then
                    MsgBox("Existe Ordem de Serviço Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Ordem de Serviço Nr.: " & Xcodigo, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                '-VERIFICA SE EXISTE ECF VINCULADA AO DAV
                Xcodigo = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & Me.lbl_Cod.Text, "", "")
                If IsNumeric(Xcodigo) Then
                    MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & Xcodigo, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If


            End If

            '-BLOQUEIA ALTERACOES CASO O LANCAMENTO TENHA SIDO MESCLADO
            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Alterar.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' Verifica_Dias_Alterar_Dados judges from the registration date in lbl_DtCadastro
            ' whether edits are still allowed.
            If Not Verifica_Dias_Alterar_Dados(Me, Me.lbl_DtCadastro.Text) Then Exit Sub

            Call Controla_Botoes(Type_BotoesEditar.Altera)

            If Me.txt_Codigo.Enabled Then Me.txt_Codigo.Focus()

            '-MUDA MENSAGEM BARRA STATUS
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A saved quote is reloaded from the database through Localizar, and FormaPagamento is rebuilt
    ''' from txt_FrPagto; Convert.ToInt32 raises on non-numeric text, which lands in the Catch. An
    ''' unsaved quote is cleared with Type_Cast and the buttons return to the new-record state.
    ''' </summary>
    Private Sub Cancelar()

        Try

            '-SE O CODIGO EXISTIR, REATUALIZA O LOOKUP
            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
                Call Localizar()
                FormaPagamento = New FormaDePagamento(Convert.ToInt32(Me.txt_FrPagto.Text))
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(Type_Botoes.NovoProduto)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the saved quote, or discards an unsaved one, then resets the form with Novo(2). For
    ''' a saved quote, deletion goes ahead only after a confirmation that defaults to No. Linked
    ''' production orders, sales notes, ECF prints, fiscal coupons, a merge, or an active PAF-ECF
    ''' setting for the branch's state each stop the deletion first.
    ''' </summary>
    Private Sub Excluir()

        Try

            If Me.btn_Excluir.Enabled = False Then Exit Sub

            '-MUDA MENSAGEM BARRA STATUS
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.lbl_Cod.Text) Then

                If MsgBox("Confirma Exclusão do Orçamento Número : " & Me.lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Ordem de Produção Vinculada."
                Application.DoEvents()

                ' Production orders and sales notes are checked regardless of the quote's status,
                ' unlike in Alterar.
                Dim Xcodigo As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTRADA", "TBL_ORDEM_PRODUCAO", "CD_ORCAMENTO = " & Me.lbl_Cod.Text, "", "")
                If IsNumeric(Xcodigo) Then
                    MsgBox("Existe Ordem de Produção Vinculado ao Orçamento Atual!" & vbNewLine & "Impossível Excluir." & vbNewLine & "Lançamento de Ordem de Produção Nr.: " & Xcodigo, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                Dim Xcodigoveda As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_ORCAMENTO = " & Me.lbl_Cod.Text, "", "")
                If IsNumeric(Xcodigoveda) Then
                    MsgBox("Existe Nota Fiscal de Venda Vinculada ao Orçamento Atual!" & vbNewLine & "Impossível Excluir." & vbNewLine & "Lançamento de Venda Vinculado: " & Xcodigoveda, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                '-VERIFICA SE DAV FOI IMPRESSO NO ECF
                If X_PDV And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then

                    frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                    Application.DoEvents()

                    '-VERIFICA SE ORCAMENTO FOI IMPRESSO ECF
                    If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, Me.lbl_Cod.Text, True) Then Exit Sub

                    '-VERIFICA SE PEDIDO FOI IMPRESSO VIA ECF FISCAL
                    If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, Me.lbl_Cod.Text, True) Then Exit Sub

                End If

                ' The fiscal coupon lookup runs even when the PDV flags are off.
                Dim Xcod As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & Me.lbl_Cod.Text, "", "")
                If IsNumeric(Xcod) Then
                    MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & Xcod, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                If X_PDV And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then

                    frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                    Application.DoEvents()

                    '-VERIFICA SE ORCAMENTO FOI IMPRESSO ECF
                    If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, Me.lbl_Cod.Text, True) Then Exit Sub

                    '-VERIFICA SE PEDIDO FOI IMPRESSO VIA ECF FISCAL
                    If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, Me.lbl_Cod.Text, True) Then Exit Sub

                End If

                '-BLOQUEIA ALTERACOES CASO O LANCAMENTO TENHA SIDO MESCLADO
                If IsLancamentoMesclado() Then
                    MsgBox("Orçamento Mesclado. Impossível Excluir.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                End If

                ' A result of 1 from the branch state's PAF-ECF configuration forbids deletion.
                If ObterConfiguracaoPafEcfEstado() = 1 Then
                    MsgBox("Não Foi Possível Exclusão!" & vbNewLine & "Filial Possui Configuração PAF ECF Ativa!", MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                End If

                Call Loading_Inicia(False) '-INICIALIZA METODOS DE LOAD

                Dim codigoOrcamento As Long
                Dim EventoVinculado As Integer = 0
                ' The linked event is found through txt_Codigo, not lbl_Cod. If that text does not
                ' parse as Long, EventoVinculado stays 0 and no event is touched; 0 is also the
                ' default when the query returns nothing.
                If Long.TryParse(Me.txt_Codigo.Text, codigoOrcamento) Then
                    EventoVinculado = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_EVENTO FROM TBL_ENTIDADES_EVENTOS WHERE CD_ORCAMENTO = {0}", codigoOrcamento), 0, False)
                End If

                If EventoVinculado > 0 Then
                    ' The event is kept and only its link to this quote is cleared, so deleting
                    ' the quote does not remove the event.
                    ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_ENTIDADES_EVENTOS SET CD_ORCAMENTO = NULL WHERE CD_EVENTO = {0}", EventoVinculado))
                End If

                ' Child tables are deleted before the header row, so a failure partway through
                ' never leaves children pointing at a missing quote. Payment forms are keyed by
                ' CD_LANCAMENTO rather than CD_ORCAMENTO.
                Call Deleta_RegTabela("TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO", Me.lbl_Cod.Text)
                Call Deleta_RegTabela("TBL_ORCAMENTOS_SERVICOS", "CD_ORCAMENTO", Me.lbl_Cod.Text)
                Call Deleta_RegTabela("TBL_ORCAMENTOS_PARCELAS", "CD_ORCAMENTO", Me.lbl_Cod.Text)
                Call Deleta_RegTabela("TBL_ORCAMENTOS_FORMAS_PAGAMENTO", "CD_LANCAMENTO", Me.lbl_Cod.Text)
                Call Deleta_Dados("TBL_ORCAMENTOS", "(CD_ORCAMENTO = " & Me.lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Deletion and discarding share this tail: the delivery address display is refreshed
            ' and Novo(2) starts a blank record.
            ExibirEnderecoEntrega()

            Call Novo(2)
            If Me.txt_Codigo.Enabled Then Me.txt_Codigo.Focus()

            '-MUDA MENSAGEM BARRA STATUS
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza Do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Finds the current branch entity from Codigo_Filial and Codigo_Empresa, then that branch's
    ''' city, and returns the PAF-ECF configuration code stored for the city's state (UF). A missing
    ''' branch or city raises, which the caller's Catch handles.
    ''' </summary>
    Private Function ObterConfiguracaoPafEcfEstado() As Integer
        Dim filial As Tabelas.Entidade = _entidadeServico.BuscarEntidadeFilial(Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)
        Dim cidade As Mivorio.Empresarial.Entities.Entidades.Cidade = _entidadeRepositorio.ObterCidade(filial.CodigoCidade)

        Return _entidadeRepositorio.ObterCodigoConfiguracaoPafEcPorEstado(cidade.UF)
    End Function

End Class
