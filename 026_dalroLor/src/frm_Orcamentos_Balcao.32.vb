' Handles a counter quote form's status reversal and its per-item discount fields. A discount can
' be typed as a value or as a percentage. Each entry is checked against promotion permission, the
' item total and payment-method limits, and the other field is then recalculated. Pressing Enter
' in the percentage field can also save the item once fiscal-document checks pass. Shared form
' state ties these steps together: X_Editou, X_Produto_Promocao, Nr_Indicador_Desconto, and
' Variaveis.X_Autorizou_Credito, which the authorization form sets.
Imports VelmeZa

Imports MRG.Controls.UI

Imports Newtonsoft.Json

Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Converter
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Orcamento
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.UI
Imports Mivorio.ViaCep

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text
Imports System.Transactions
Imports OrcamentoItem = Mivorio.Empresarial.Dominio.Entidades.OrcamentoItem

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The quote is reloaded with Localizar before any check, so the status tests use stored data
    ''' rather than unsaved screen values. Checks run in order: finalized (2), cancelled (4), the
    ''' configured finalization status, the user's status permission, then merged quotes. Only after
    ''' all of them pass is the quote saved and reverted.
    ''' </summary>
    Private Sub btn_Voltar_Status_Click(sender As Object, e As EventArgs) Handles btn_Voltar_Status.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Variaveis.Codigo_Pesquisado = lbl_Cod.Text

            Localizar()

            If IsNumeric(txt_Status_Situacao.Text) = False Then Exit Sub
            If IsNumeric(txt_Cliente.Text) = False Then Exit Sub

            ' ed_Status.Text is compared to a number by implicit conversion. Non-numeric text
            ' raises an exception that the Catch block reports.
            If ed_Status.Text = 2 Then
                MsgBox("ORÇAMENTO ATUAL ESTÁ FINALIZADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If ed_Status.Text = 4 Then
                MsgBox("ORÇAMENTO ATUAL ESTÁ CANCELADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Status de Finalização."
            System.Windows.Forms.Application.DoEvents()

            ' Finds the status code flagged X_FINALIZACAO = 1 and compares it as text with the
            ' current status.
            Dim X_CodStatusFinalizacao As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_STATUS", "TBL_STATUS_ORDEM_SERVICO", "X_FINALIZACAO = 1", "", "") 'Retorna o Status de Finalização

            If txt_Status_Situacao.Text = X_CodStatusFinalizacao Then
                MsgBox("Orçamento já Finalizado! Impossível Atualizar Situação.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' A user code of 0 skips the permission lookup. Otherwise an empty result means no
            ' TBL_USUARIOS_STATUS_SITUACOES row grants this status to the user.
            If Variaveis.Codigo_Usuario <> 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão de Situações do Usuário."
                System.Windows.Forms.Application.DoEvents()

                Dim X_CodStatus As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_STATUS", "TBL_USUARIOS_STATUS_SITUACOES", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & " AND CD_STATUS = " & txt_Status_Situacao.Text, "", "")

                If X_CodStatus = "" Then
                    MsgBox("Usuário sem Permissão para Atualizar a Situação Atual!.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Atualizar Situação.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' Pending edits are saved before the reversal procedure runs, so the reverted quote
            ' reflects what is on screen.
            Gravar(0)

            ' The customer's name is looked up from TBL_ENTIDADES and passed along. The form
            ' reloads only when the reversal reports success.
            If Procedures.Voltar_Situacao_Orcamento(lbl_Cod.Text, txt_Status_Situacao.Text, Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", ""), Name) Then
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                Localizar()
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlDesconto_Item_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_Item.GotFocus
        Procedures.ComFocus(Me, txt_VlDesconto_Item, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_Item_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_Item.LostFocus
        Procedures.SemFocus(Me, txt_VlDesconto_Item, 1)
    End Sub

    Private Sub txt_VlDesconto_Item_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto_Item.KeyPress
        ' Funcoes.NumerosD receives the typed character code and the current text, and returns the
        ' character that replaces the keystroke. X_Editou records that the user typed in a
        ' discount field.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

        X_Editou = True
    End Sub

    ''' <summary>
    ''' Refuses a header discount only when every quote item is on promotion. For example, 3 items
    ''' with 3 on promotion returns False, while 3 items with 2 on promotion returns True. Without
    ''' permission the user also gets an error icon on txt_VlDesconto. In both blocked cases the
    ''' header percentage and value are zeroed.
    ''' </summary>
    Private Function ValidarDescontoItensPromocao() As Boolean
        Dim itensPedidos As List(Of OrcamentoItem) = _buscaOrcamentoServico.ObterOrcamentoItens(CInt(txt_Codigo.Text))
        Dim itensPromocao As IEnumerable(Of String) = _orcamentoRepositorio.ObterItensEmPromocao(txt_Codigo.Text)

        If (itensPromocao.Count > 0 AndAlso itensPromocao.Count = itensPedidos.Count) Then
            If X_Permite_Desconto_Item_Promocao = False Then
                MsgBox("Usuário sem permissão para aplicar desconto em produto de promoção!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Desconto não permitido.", ErrorIconAlignment.MiddleLeft)
            Else
                MsgBox("TODOS OS PRODUTOS ESTÃO EM PROMOÇÃO. NÃO SERÁ APLICADO O DESCONTO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0

            Formata_Campos()

            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Non-numeric product text returns False before any query is built. Otherwise the query looks
    ''' for a promotion row whose DT_INICIO to DT_FIM window contains the current server date.
    ''' </summary>
    Private Function VerificaProdutoPromocao() As Boolean
        If Not IsNumeric(txt_Produto.Text) Then Return False

        Dim sql As StringBuilder = New StringBuilder()

        sql.AppendLine("SELECT 1 FROM TBL_MATERIAIS ")
        sql.AppendLine("JOIN TBL_MATERIAIS_PROMOCAO ON TBL_MATERIAIS_PROMOCAO.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL")
        sql.AppendLine($"WHERE TBL_MATERIAIS.CD_MATERIAL = {txt_Produto.Text} AND DT_FIM >= GETDATE() AND DT_INICIO <= GETDATE()")

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)(sql.ToString())
    End Function

    ''' <summary>
    ''' Leaves at once when the value matches Variaveis.txt_DescCampo, treating it as unchanged. It
    ''' also leaves when no numeric payment method is set.
    ''' </summary>
    Private Sub txt_VlDesconto_Item_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto_Item.Validating
        'Se o Usuário não Editou o Valor do Desconto (Valor Inalterado) - Sai da Rotina
        If txt_VlDesconto_Item.Text = Variaveis.txt_DescCampo Then Exit Sub

        If IsNumeric(txt_FrPagto.Text) = False Then Exit Sub

        Formata_Campos()

        ' A product counts as on promotion if either the database query or the X_Produto_Promocao
        ' flag says so.
        If X_Permite_Desconto_Item_Promocao = False Then
            Dim resultado As Boolean = VerificaProdutoPromocao()

            If resultado OrElse X_Produto_Promocao Then
                MsgBox("Usuário sem permissão para aplicar desconto em produto de promoção!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                txt_VlDesconto_Item.Text = 0

                Formata_Campos()

                Exit Sub
            End If
        End If

        ' The discount cannot exceed the item total. For example, a total of 50 with a discount of
        ' 60 clears both the value and the percentage.
        If CDbl(txt_VlDesconto_Item.Text) > CDbl(ed_VlTotal.Text) Then
            MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            txt_VlDesconto_Item.Text = 0
            txt_PrDesconto_Item.Text = 0

            txt_VlDesconto_Item.Focus()

            Formata_Campos()
            Exit Sub
        End If

        ' Reset here so that, if the validations below leave it False, the percentage check near
        ' the end still runs.
        X_Verifica_Configuracao_Item = False

        ' Valida_VlDesconto_Forma_Pagamento is skipped only when all of these hold: the user did
        ' not type, the special-condition permission is on, the special discount label is
        ' positive, and the item percentage is within it. For example, a label of 10 with 8% is
        ' skipped, while 12% is validated.
        If X_Editou = False Then
            If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario Then    'Essa rotina avalia se o usuário pode aplicar desconto abaixo das condições especiais de pagamento entidade
                If Microsoft.VisualBasic.Trim(lbl_Desconto_especial.Text) <> "" Then
                    If (lbl_Desconto_especial.Text > 0 And CDbl(txt_PrDesconto_Item.Text) <= CDbl(lbl_Desconto_especial.Text)) = False Then
                        Valida_VlDesconto_Forma_Pagamento()
                    End If
                Else
                    Valida_VlDesconto_Forma_Pagamento()
                End If
            Else
                Valida_VlDesconto_Forma_Pagamento()
            End If
        Else
            Valida_VlDesconto_Forma_Pagamento()
        End If

        ' Indicator 1 marks a discount entered as a value while the percentage is still zero or
        ' below.
        If txt_VlDesconto_Item.Text > 0 And txt_PrDesconto_Item.Text <= 0 Then Nr_Indicador_Desconto = 1

        ' The percentage is derived from the value. For example, a total of 200 and a value of 30
        ' give 15.00. A zero total gives 0 instead of dividing by zero.
        txt_PrDesconto_Item.Text = Format(If(CDbl(ed_VlTotal.Text) = 0, 0.0, (txt_VlDesconto_Item.Text / ed_VlTotal.Text) * 100), "Standard")

        ' A directly typed value replaces any cascade percentage set earlier.
        lbl_PrDesconto_Cascata_Item.Text = 0

        Formata_Campos()

        ' Clears any earlier authorization so the percentage check must authorize this discount
        ' afresh.
        Variaveis.X_Autorizou_Credito = False

        'Se a Verificação de Percentual de Desconto Estiver Fora da Rotina Anterior - Ela Será Chamada Aqui
        If X_Verifica_Configuracao_Item = False Then Get_Verifica_Percentual_Desconto_FrPagto_Item(False, True)

        ' Both discount fields passed validation, so their error icons are cleared.
        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto_Item, "", ErrorIconAlignment.MiddleLeft)
        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "", ErrorIconAlignment.MiddleLeft)

        Formata_Campos()
    End Sub

    Private Sub txt_PrDesconto_Item_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto_Item.GotFocus
        Procedures.ComFocus(Me, txt_PrDesconto_Item, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_Item_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto_Item.LostFocus
        Procedures.SemFocus(Me, txt_PrDesconto_Item, 1)
    End Sub

    ''' <summary>
    ''' On Enter, a promoted product's discount is forced to zero, and percentages over 100 are
    ''' rejected. A positive percentage is then checked against the payment method's maximum.
    ''' Finally the value is recalculated and the item is saved when no other item field still needs
    ''' input.
    ''' </summary>
    Private Sub txt_PrDesconto_Item_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrDesconto_Item.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Formata_Campos()

                If X_Produto_Promocao Then
                    txt_PrDesconto_Item.Text = 0
                    txt_VlDesconto_Item.Text = 0

                    Formata_Campos()
                End If

                If txt_PrDesconto_Item.Text > 100 Then
                    MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    txt_PrDesconto_Item.Text = 0
                    txt_VlDesconto_Item.Text = 0

                    txt_PrDesconto_Item.Focus()

                    Formata_Campos()
                    Exit Sub
                End If

                If IsNumeric(txt_PrDesconto_Item.Text) Then
                    If txt_PrDesconto_Item.Text > 0 Then
                        Variaveis.X_Autorizou_Credito = False

                        frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Máximo Desconto Forma de Pagamento."
                        System.Windows.Forms.Application.DoEvents()

                        Dim X_PrMaximoDesconto As String = ""

                        If IsNumeric(txt_FrPagto.Text) Then
                            ' The maximum comes from TBL_FINANCEIRO_FORMAS_PAGAMENTO. A missing or
                            ' non-numeric result becomes 0, which means no limit is applied.
                            X_PrMaximoDesconto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text), "", "") 'Retorna o Percentual Máximo Configurado para Forma de Pagamento
                        End If

                        If IsNumeric(X_PrMaximoDesconto) = False Then
                            X_PrMaximoDesconto = 0
                        End If

                        If X_PrMaximoDesconto > 0 Then
                            ' Going over the maximum needs authorization. For example, a maximum
                            ' of 10 with 12% entered opens frm_Autoriza_Credito. That form's
                            ' answer arrives through Variaveis.X_Autorizou_Credito, and a refusal
                            ' zeroes both fields.
                            If CDbl(txt_PrDesconto_Item.Text) > CDbl(X_PrMaximoDesconto) Then
                                MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & X_PrMaximoDesconto, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                Variaveis.frm_Chamou = Me.Name

                                Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If Variaveis.X_Autorizou_Credito = False Then
                                    txt_PrDesconto_Item.Text = 0
                                    txt_VlDesconto_Item.Text = 0

                                    txt_PrDesconto_Item.Focus()

                                    Formata_Campos()
                                    Exit Sub
                                End If

                            End If
                        End If
                    End If
                End If

                ' Indicator 0 marks a discount entered as a percentage.
                If (txt_VlDesconto_Item.Text <= 0 And txt_PrDesconto_Item.Text > 0) Then Nr_Indicador_Desconto = 0

                If txt_PrDesconto_Item.Text <> Variaveis.txt_DescCampo Then
                    ' For example, a total of 200 at 15% gives a value of 30.00. The value is
                    ' recalculated only when the percentage differs from the stored field value.
                    txt_VlDesconto_Item.Text = Format(ed_VlTotal.Text * (txt_PrDesconto_Item.Text / 100), "Standard")
                End If

                Formata_Campos()

                ' Saving is deferred while packaging, unit-price reason, cost or commission fields
                ' are still open for input. The same holds below for lot, work and the Label23
                ' prompt.
                If txt_Tipo_Embalagem.Enabled Then Exit Sub
                If txt_Motivo_VlUnitario.Visible Then Exit Sub
                If txt_VlCusto.Visible Then Exit Sub
                If txt_PrComissao.Visible And txt_PrComissao.Enabled Then Exit Sub

                If e.KeyCode = Keys.Enter Then

                    If pnlLote.Visible AndAlso txtLote.Enabled Then Exit Sub
                    If pnlObra.Visible AndAlso txt_obra_item.Enabled Then Exit Sub
                    If Label23.Visible Then Exit Sub

                    Procedures.Loading_Inicia(False)

                    Dim X_NrCupom As String
                    If IsNumeric(lbl_Cod.Text) Then

                        ' A numeric fiscal coupon number linked to this DAV in TBL_PDV blocks the
                        ' change. The quote is then reloaded to discard the edit.
                        X_NrCupom = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")

                        If IsNumeric(X_NrCupom) = True Then
                            MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & X_NrCupom, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            If IsNumeric(lbl_Cod.Text) Then
                                Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                                Localizar()
                            End If

                            Procedures.Loading_Fim(False)
                            Exit Sub
                        Else
                            ' Under PDV mode with the PAF-ECF requirements flag set, the save
                            ' stops if the DAV was already printed as a fiscal or non-fiscal
                            ' document. The loading indicator is closed on each of these exits.
                            If X_PDV = True And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                                frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                                System.Windows.Forms.Application.DoEvents()

                                If (Funcoes.Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True) Then Procedures.Loading_Fim(False) : Exit Sub
                                If (Funcoes.Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True) Then Procedures.Loading_Fim(False) : Exit Sub
                            End If
                        End If

                    End If

                    ' Saves the current item. Procedures.Loading_Fim then closes the loading
                    ' indicator opened above.
                    Gravar_Itens(0, False)

                    Procedures.Loading_Fim(False)
                End If
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrDesconto_Item_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto_Item.KeyPress
        X_Editou = True

        ' The cascade label is cleared on every keystroke. A "+" opens the cascade discount form,
        ' and the "_Itens" suffix on frm_Chamou identifies the item fields as the caller.
        lbl_PrDesconto_Cascata_Item.Text = "" 'Limpa Label Para Evitar Gravação de Desconto Cascata Anterior
        Variaveis.X_Autorizou_Credito = False

        If e.KeyChar = "+" Then
            Variaveis.frm_Chamou = Me.Name & "_Itens"

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Pedidos_Desconto_Cascata)
        End If

        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Applies the same promotion and 100% checks as the Enter handler, but without the
    ''' payment-method maximum or saving. The value is always recalculated from the percentage.
    ''' </summary>
    Private Sub txt_PrDesconto_Item_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDesconto_Item.Validating
        Try
            'Se o Usuário não Editou o Valor do Desconto (Valor Inalterado) - Sai da Rotina
            If txt_PrDesconto_Item.Text = Variaveis.txt_DescCampo Then Exit Sub

            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "", ErrorIconAlignment.MiddleLeft)

            Formata_Campos()

            If X_Permite_Desconto_Item_Promocao = False Then
                Dim resultado As Boolean = VerificaProdutoPromocao()

                If resultado OrElse X_Produto_Promocao Then
                    MsgBox("Usuário sem permissão para aplicar desconto em produto de promoção!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    txt_PrDesconto_Item.Text = 0
                    Formata_Campos()
                    Exit Sub
                End If
            End If

            If txt_PrDesconto_Item.Text > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                txt_PrDesconto_Item.Text = 0
                txt_VlDesconto_Item.Text = 0

                txt_PrDesconto_Item.Focus()

                Formata_Campos()
                Exit Sub
            End If

            If IsNumeric(lbl_Desconto_especial.Text) Then
                ' Valida_PrDesconto_Forma_Pagamento runs only when all of these hold: the user
                ' typed, lacks the special-condition permission, the special discount label is
                ' zero or negative, and the percentage is above it. For example, a label of 0 with
                ' 5% is validated.
                If (X_Editou = True AndAlso X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = False AndAlso Microsoft.VisualBasic.Trim(lbl_Desconto_especial.Text) <> "" AndAlso lbl_Desconto_especial.Text <= 0) And CDbl(txt_PrDesconto_Item.Text) > CDbl(lbl_Desconto_especial.Text) Then
                    Valida_PrDesconto_Forma_Pagamento()
                End If
            End If

            If txt_VlDesconto_Item.Text <= 0 And txt_PrDesconto_Item.Text > 0 Then Nr_Indicador_Desconto = 0

            txt_VlDesconto_Item.Text = Format(ed_VlTotal.Text * (txt_PrDesconto_Item.Text / 100), "Standard")

            Formata_Campos()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Click
        ' Both recalculation buttons do nothing when the record is locked. Under PDV with PAF-ECF
        ' requirements, they also do nothing once the DAV has been printed.
        If Procedures.Set_Registro_Bloqueado(True, 1, TbCabecalho, Me) = True Then Exit Sub

        If X_PDV = True And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
            If (Funcoes.Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True) Then Exit Sub
            If (Funcoes.Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True) Then Exit Sub
        End If

        ' Recalculates the unit price from the average cost.
        Atualizar_Valor_Unitario_Com_Base_Custo_Medio()
    End Sub

    Private Sub btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Click
        If Procedures.Set_Registro_Bloqueado(True, 1, TbCabecalho, Me) = True Then Exit Sub

        If X_PDV = True And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
            If (Funcoes.Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True) Then Exit Sub
            If (Funcoes.Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True) Then Exit Sub
        End If

        ' Recalculates the unit price from the sale price registered on the product.
        Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto(True, False)
    End Sub
End Class
