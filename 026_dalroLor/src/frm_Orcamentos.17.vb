' Recalculates the unit price of each item of the current quote from the product register or an
' active promotion, adjusted by the payment method index, and wires the form's shortcuts, toolbar
' buttons and closing cleanup. Buttons only send the key for their action, so save, edit, delete,
' cancel, search and print all run through the KeyDown handler, which refuses changes to quotes
' that have a fiscal coupon or an already printed document. The price update saves the screen
' first, rewrites each item row directly in TBL_ORCAMENTOS_ITENS, reruns SP_TOTAL_ORCAMENTOS, then
' saves, re-totals and reloads the quote. The quote code in lbl_Cod and the shared
' Variaveis.Codigo_Pesquisado carry the current record between these steps.
Imports ADODB
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.ViewModels.Componentes
Imports Mivorio.Empresarial.Design.ViewModels.Componentes.LineEditMultiline
Imports Mivorio.FrameworkBase.Utilitarios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Entidades.Enums

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region "Variáveis..."

#End Region

#Region "Funcoes..."

#Region "Funções de Integração..."

#Region "Atualizações Parametrizadas..."

    ''' <summary>
    ''' Returns True only after the whole update and reload finish; every guard exit and any caught
    ''' exception leave it False. With X_Validar False the status, merge, value and confirmation
    ''' checks and the first save are skipped, so the caller must already have the quote saved and
    ''' editable. Atualizar_Via_Detalhamento only adds the Yes/No confirmation, whose default button
    ''' is No.
    ''' </summary>
    Private Function Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto(Optional ByVal X_Validar As Boolean = True, Optional Atualizar_Via_Detalhamento As Boolean = False) As Boolean
        ' Sets the default result so that each Exit Function below reports failure without setting
        ' it again.
        Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto = False

        Try
            '### Verifica se Atua Sem Validações
            If X_Validar = True Then
                '### Verifica Doc Fechado ou Cancelado
                frm_Principal.st_Status.Text = "Aguarde... Verificando dados do documento atual."
                ' Lets the status bar text repaint before the blocking database calls that follow.
                Application.DoEvents()

                ' Without a numeric code there is no saved quote; the code is later concatenated
                ' into SQL and converted with CLng.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Function
                End If

                '### Verifica Doc Fechado ou Cancelado
                If CDbl(ed_Status.Text) = 2 Then 'ja foi faturado O pedido
                    MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Exit Function
                End If

                ' A merged quote is refused like an invoiced one; Return False gives the same
                ' result as the Exit Function default.
                If IsLancamentoMesclado() Then
                    MsgBox("Orçamento Mesclado. Impossível Alterar.", vbInformation + vbOKOnly, My.Application.Info.Title)
                    Return False
                End If

                ''### Verifica Doc Sem Valor
                If CDbl(ed_VlTotal.Text) <= 0 Then
                    MsgBox("Documento sem Valor.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Exit Function
                End If
                ''### Verifica Doc Sem Valor

                If Atualizar_Via_Detalhamento Then
                    If MsgBox("Confirma Atualizar Valor Unitário?", vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                        Exit Function
                    End If
                End If

                '### Grava os Itens Antes de Atualizar a Tabela de Preco
                Gravar(0)
                ' Gravar reports validation problems through the shared ErrorProvider, not a
                ' return value, so the provider is checked after it; any flagged field stops the
                ' update and receives focus. Saving first matters because the items below are read
                ' from the database, not from the screen.
                If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Function
                End If
            End If
            '### Verifica Se Atua Sem Validações

            '### Atualizar itens da Nota
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Itens da Nota Atual."
            Application.DoEvents()

            '### Monta o Recordset com os Itens da Nota
            Dim Tb_ItensOrcamentos As New ADODB.Recordset
            Dim Sql As String = ""

            '### Popula Recordset com dados da Tabela Solicitada
            With Tb_ItensOrcamentos
                .ActiveConnection = cnBanco
                ' A client-side cursor gives a usable RecordCount and holds the rows as they were
                ' read, so VL_UNITARIO still has the old price when it is logged after each
                ' UPDATE.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' Only the columns the loop needs are read; CD_ORCAMENTO, CD_ITEM and CD_MATERIAL
            ' together select the row in the UPDATE.
            Sql = "SELECT CD_ID, CD_ORCAMENTO, CD_ITEM, CD_MATERIAL, VL_UNITARIO, NR_QUANTIDADE FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & lbl_Cod.Text
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Tb_ItensOrcamentos, Sql)
            Sql = String.Empty


#Region "Verifico se o Orçamento está configurado para considerar a TabPreco/Promoções associadas ao Orçamento"
            ' One setting per company and branch; when True, items in promotion for the current
            ' payment method take the promotional price, otherwise every item takes VL_VENDA from
            ' TBL_MATERIAIS.
            Dim X_Atualizar_Valores_Via_Alteracao_Forma_Pagamento As Boolean = Me.Repositorio.BuscarPorQuery(Of Boolean)(
                String.Format("SELECT X_ATUALIZAR_VALORES_TABELA_PRECO_ALTERAR_FR_PAGTO FROM TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial))
#End Region

            ' An empty quote skips the loop and the header log but still goes through the save,
            ' total and reload steps below.
            If Tb_ItensOrcamentos.RecordCount > 0 Then
                ' The Decimal locals receive the CDbl results by implicit conversion and are
                ' overwritten for each item.
                Dim Nr_Quantidade, Vl_Unitario, Vl_Unitario_Com_FrPagto, Vl_Desconto, Vl_Total As Decimal

                Nr_Quantidade = 0
                Vl_Unitario = 0
                Vl_Unitario_Com_FrPagto = 0
                Vl_Desconto = 0
                Vl_Total = 0

                Do While Tb_ItensOrcamentos.EOF = False
                    Nr_Quantidade = CDbl(Tb_ItensOrcamentos!NR_QUANTIDADE.Value)
                    ' The promotion check and the promotional price both key on the material code
                    ' and txt_FrPagto.Text, the payment method currently on screen.
                    If ProdutoEstaEmPromocao(Tb_ItensOrcamentos!CD_MATERIAL.Value, txt_FrPagto.Text) AndAlso X_Atualizar_Valores_Via_Alteracao_Forma_Pagamento <> False Then
                        Vl_Unitario = ObterValorPromocionalProduto(Tb_ItensOrcamentos!CD_MATERIAL.Value, txt_FrPagto.Text)
                    Else
                        Vl_Unitario = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "VL_VENDA", "TBL_MATERIAIS", "CD_MATERIAL = " & Tb_ItensOrcamentos!CD_MATERIAL.Value, "", "")
                    End If
                    ' Vl_Desconto is added to the price, not subtracted, so a positive
                    ' Pr_Indice_Venda raises it and a negative one lowers it; e.g. price 10.00
                    ' with index 5 gives 0.50, unit price 10.50, and quantity 3 gives a total of
                    ' 31.50.
                    Vl_Desconto = CDbl(Vl_Unitario) * (CDbl(FormaPagamento.Pr_Indice_Venda) / 100)
                    Vl_Unitario_Com_FrPagto = CDbl(Vl_Unitario) + CDbl(Vl_Desconto)
                    Vl_Total = Vl_Unitario_Com_FrPagto * Nr_Quantidade


                    ' Decimal-to-string conversion follows the current culture, which may use a
                    ' comma as decimal separator; Replace turns it into the dot SQL expects, so
                    ' 10,50 becomes 10.50.
                    cnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_UNITARIO = " & Replace(Vl_Unitario_Com_FrPagto, ",", ".") & ", VL_TOTAL = " & Replace(Vl_Total, ",", ".") & " WHERE CD_ORCAMENTO = " & Tb_ItensOrcamentos!CD_ORCAMENTO.Value & " AND CD_ITEM =" & Tb_ItensOrcamentos!CD_ITEM.Value & " AND CD_MATERIAL = " & Tb_ItensOrcamentos!CD_MATERIAL.Value)

                    '### Chama a Funçao que Grava o Log em Tabela - Passando o Codigo do Cadastro Pai
                    Gravar_Log_Manual(Tb_ItensOrcamentos!CD_ID.Value, "TBL_ORCAMENTOS_ITENS", "txt_VlUnitario", CStr(Vl_Unitario_Com_FrPagto), CStr(Tb_ItensOrcamentos!VL_UNITARIO.Value), Me)

                    '### Somatoria NF
                    cnBanco.Execute("SP_TOTAL_ORCAMENTOS " & Tb_ItensOrcamentos!CD_ORCAMENTO.Value)

                    ' The log above pairs the new price with the price loaded before the UPDATE,
                    ' and SP_TOTAL_ORCAMENTOS runs after each item so the header totals follow
                    ' every change; Atualiza_Registro_D4 is then called for the same item with the
                    ' quote code from lbl_Cod.
                    Atualiza_Registro_D4(lbl_Cod.Text, Tb_ItensOrcamentos!CD_ITEM.Value, "ORCAMENTO_ITEM", True, 1)

                    Tb_ItensOrcamentos.MoveNext()
                Loop

                '### Chama a Funçao que Grava o Log em Tabela - Passando o Codigo do Cadastro Pai
                Gravar_Log_Manual(CLng(lbl_Cod.Text), "TBL_ORCAMENTOS", "txt_VlUnitario", "ATUALIZOU VALOR UNITARIO DE ACORDO COM VALOR DO CADASTRO DO PRODUTO - FUNCAO: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Me)
            End If

            Tb_ItensOrcamentos.Close()
            Tb_ItensOrcamentos = Nothing

            ' Localizar is used after setting Codigo_Pesquisado elsewhere in this form too, so the
            ' code is set to this quote before the save and reload.
            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
            ' The second save and the forced total recomputation run whether or not any item
            ' changed, so the stored totals reflect the rewritten items.
            Gravar(0)

            '### Forçar Update total da Nota antes de buscar dados da Nota, Clientes etc.
            ''### Executa SP
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            Application.DoEvents()

            cnBanco.Execute("SP_TOTAL_ORCAMENTOS " & CStr(Variaveis.Codigo_Pesquisado))

            ' GravarMD5 runs after the totals procedure, with a filter covering every item of this
            ' quote, so it sees the final item values.
            GravarMD5($"CD_ORCAMENTO = {Variaveis.Codigo_Pesquisado}", "TBL_ORCAMENTOS_ITENS", "")

            ' Localizar reloads the quote and Carrega_Totais_NF refreshes the total fields,
            ' replacing the values shown before the update.
            Localizar()
            Carrega_Totais_NF()

            Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto = True
        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the method name, and the function keeps
            ' its False result.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Function

#End Region

#End Region

#End Region

#Region "Eventos..."
    ''' <summary>
    ''' On close, the record lock for this quote is released first; each recordset is closed only if
    ''' its State is 1 (adStateOpen), since closing a closed ADODB recordset raises an error, then
    ''' the repository is disposed and the form is released.
    ''' </summary>
    Private Sub frm_Orcamentos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            '### Destrava o Registro Caso a Tela Seja Fechado
            Set_Registro_Bloqueado(True, 0, TbOrcamentos, Me)

            If TbOrcamentos.State = 1 Then TbOrcamentos.Close()
            TbOrcamentos = Nothing

            If TbOrcamentos_Total.State = 1 Then TbOrcamentos_Total.Close()
            TbOrcamentos_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' After this call Me.Repositorio must not be used by any code running once the form
            ' has closed.
            Me.Repositorio.Dispose()

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the configured shortcut keys (Cd_Novo, Cd_Salvar and the others) only when Shift is not
    ''' held; the keys are variables, so the actual keys depend on their configuration. Setting
    ''' e.Handled to False leaves each key open to further processing.
    ''' </summary>
    Private Sub frm_Orcamentos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Holds the fiscal coupon number found for the quote; it stays empty when no quote
            ' code is loaded.
            Dim Nr_Nota As String = ""
            If e.KeyCode = Cd_Novo And Not e.Shift Then
                e.Handled = False

                Novo(0)

                If txt_Codigo.Enabled Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And Not e.Shift Then
                e.Handled = False

                '### Verifica se Existe Cupom Vinculado ao Documento Atual
                If IsNumeric(lbl_Cod.Text) Then
                    ' Save, edit, delete and cancel share this guard: a numeric NR_CUPOM_FISCAL in
                    ' TBL_PDV for CD_DAV equal to the quote code means a fiscal coupon exists, so
                    ' the action is refused and the quote is reloaded to show its stored state.
                    Nr_Nota = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")

                    '### Se Retornou Algum Número é Porque Existe Cupom Vinculado
                    If IsNumeric(Nr_Nota) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & Nr_Nota, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If IsNumeric(lbl_Cod.Text) Then
                            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                            Localizar()
                        End If

                        Exit Sub
                    End If

                    '### Verifica Se CF-eSAT Já foi Impresso
                    If X_PDV And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                        ' In PDV mode with the state PAF-ECF requirements met, the action also
                        ' stops when either the non-fiscal or the fiscal printed-document check
                        ' returns True.
                        frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                        Application.DoEvents()

                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub

                        '### Verifica Impressora Fiscal
                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub
                    End If
                End If

                ' Reached when no quote code is loaded or when no guard stopped the action.
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And Not e.Shift Then
                e.Handled = False
                ' When the user may alter records, btn_Editar is disabled and Verifica_Localizar
                ' confirms the current code, the user is asked to save before searching; answering
                ' No clears the error marks instead.
                If TbPermissoes!X_ALTERAR.Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_ORCAMENTOS", "CD_ORCAMENTO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' A failed save leaves marks in the ErrorProvider, which keeps the search form
                ' from opening while fields are still flagged.
                If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' The form name is stored in Variaveis.frm_Nome before the search form opens, and
                ' Localizar runs after the search form returns.
                Variaveis.frm_Nome = Name
                Centra_Pesquisa(frm_PesqOrcamentos, "frm_Orcamentos", False, False)
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And Not e.Shift Then
                e.Handled = False

                ' Report 5 is the DAV print, which gets the same printed-document checks in PDV
                ' mode; any other default report number prints through Relatorio(0).
                Select Case Nr_Relatorio_Padrao
                    Case 5 '### DAV
                        If X_PDV And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                            '### Verifica Doc. Nao Fiscal
                            If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub

                            '### Verifica Impressora Fiscal
                            If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub
                        End If

                        Relatorio_DAV()

                    Case Else
                        Relatorio(0)
                End Select
            ElseIf e.KeyCode = Cd_Editar And Not e.Shift Then
                e.Handled = False

                '### Verifica se Existe Cupom Vinculado ao Documento Atual
                If IsNumeric(lbl_Cod.Text) Then
                    Nr_Nota = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")

                    '### Se Retornou Algum Número é Porque Existe Cupom Vinculado
                    If IsNumeric(Nr_Nota) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & Nr_Nota, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If IsNumeric(lbl_Cod.Text) Then
                            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                            Localizar()
                        End If

                        Exit Sub
                    End If

                    '### Verifica Se CF-eSAT Já foi Impresso
                    If X_PDV And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                        frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                        Application.DoEvents()

                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub

                        '### Verifica Impressora Fiscal
                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub
                    End If
                End If

                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And Not e.Shift Then
                e.Handled = False

                '### Verifica se Existe Cupom Vinculado ao Documento Atual
                If IsNumeric(lbl_Cod.Text) Then
                    Nr_Nota = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")

                    '### Se Retornou Algum Número é Porque Existe Cupom Vinculado
                    If IsNumeric(Nr_Nota) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & Nr_Nota, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If IsNumeric(lbl_Cod.Text) Then
                            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                            Localizar()
                        End If

                        Exit Sub
                    End If

                    '### Verifica Se CF-eSAT Já foi Impresso
                    If X_PDV And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                        frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                        Application.DoEvents()

                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub

                        '### Verifica Impressora Fiscal
                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub
                    End If
                End If

                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And Not e.Shift Then
                e.Handled = False

                '### Verifica se Existe Cupom Vinculado ao Documento Atual
                If IsNumeric(lbl_Cod.Text) Then
                    Nr_Nota = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")

                    '### Se Retornou Algum Número é Porque Existe Cupom Vinculado
                    If IsNumeric(Nr_Nota) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & Nr_Nota, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If IsNumeric(lbl_Cod.Text) Then
                            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                            Localizar()
                        End If

                        Exit Sub
                    End If

                    '### Verifica Se CF-eSAT Já foi Impresso
                    If X_PDV And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                        frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                        Application.DoEvents()

                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub

                        '### Verifica Impressora Fiscal
                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub
                    End If
                End If

                ' Focus moves to txt_Codigo, when enabled, before Cancelar runs.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()

                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And Not e.Shift Then
                e.Handled = False

                Informacao_Tabelas(Me, "TBL_ORCAMENTOS", "SEL_ORCAMENTOS")
            ElseIf e.KeyCode = Cd_Sair And Not e.Shift Then
                e.Handled = False

                ' Closing raises FormClosed, which unlocks the record and releases the recordsets.
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Orcamentos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press of the form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends the configured key for its action instead of calling it,
            ' so a click goes through the same checks in frm_Orcamentos_KeyDown as the shortcut;
            ' Busca_Descricao_Tecla gives the key name placed inside the SendKeys braces.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only when searching by button; the keyboard shortcut path does not
            ' set it.
            Variaveis.frm_Chamou = Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
#End Region

End Class
