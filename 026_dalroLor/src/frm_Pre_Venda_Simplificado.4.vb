' Implements the record actions of the simplified pre-sale form: print, edit, cancel, delete and
' save of the pre-sale header. lbl_Cod holds the current pre-sale code, and non-numeric text there
' marks an unsaved record, which decides between insert and update and between deleting rows or
' just discarding the form. Gravar marks validation failures on frm_Principal's shared
' ErrorProvider. It sends credit and discount exceptions through frm_Autoriza_Credito, with
' Variaveis.frm_Chamou and Variaveis.X_Autorizou_Credito as shared state. It then writes through
' the ADODB recordset TbCabecalho and reloads the record with Localizar via
' Variaveis.Codigo_Pesquisado. Status 2 and merged pre-sales block both editing and deletion.
Imports ADODB
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The report filters on lbl_Cod, so an unsaved record is saved first. If Gravar stops on
    ''' validation or a refused authorization, lbl_Cod stays non-numeric and the report is not
    ''' opened.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                ' Re-checked because Gravar exits silently on failure; only a successful insert
                ' writes the new code into lbl_Cod.
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                ' With change permission and btn_Editar disabled (edit mode), pending edits are
                ' offered for saving so the printout matches what is on screen.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            ' Lets the status text repaint before the configuration form is shown.
            Application.DoEvents()

            '   : Aciona ela.
            '-----------------------------------------------
            Variaveis.frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Builds the record-selection formula from the current code; for lbl_Cod "154" it
            ' becomes {SEL_PDV_PRE_VENDA.CD_PRE_VENDA} = 154.
            Variaveis.Ds_Formula_Relatorio = "{SEL_PDV_PRE_VENDA.CD_PRE_VENDA} = " & lbl_Cod.Text

            '    : Aciona Procedure de Visualização.
            '------------------------------------------------------------------------------------------
            Call Centra_Relatorio("rel_Pre_Venda.lay", "DADOS DA PRÉ-VENDA.", "Relatório de Pré-Venda")


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Guards run in order: edit mode, fiscal status, merge flag, then the allowed-days rule. Only
    ''' when all pass are the buttons switched to edit state.
    ''' </summary>
    Private Sub Alterar() 'OK
        Try
            ' A disabled Edit button means the form is already editing or has no record, so
            ' nothing is done.
            If btn_Editar.Enabled = False Then Exit Sub

            ' CDbl throws if ed_Status is empty or non-numeric; the exception is caught and
            ' reported through Trata_Erros. Status 2 is the state the message describes as having
            ' generated a fiscal receipt.
            If (CDbl(ed_Status.Text) = 2) Then
                MsgBox(String.Format("Atenção... Pré-Venda Nr. {0} FINALIZADA OU FATURADA.{1}IMPOSSÍVEL FAZER ALTERAÇÕES. Pois ela gerou Cupom Fiscal.", lbl_Cod.Text, vbNewLine), vbInformation, My.Application.Info.Title)
                Exit Sub
            ElseIf (IsLancamentoMesclado()) Then
                MsgBox(String.Format("Atenção... Pré-Venda Mesclada.{0}IMPOSSÍVEL FAZER ALTERAÇÕES.", vbNewLine), vbInformation, My.Application.Info.Title)
                Exit Sub
            ElseIf Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then
                '    : Consiste Dias Para Alteração.
                '-------------------------------------------------------------------------
                Exit Sub
            End If

            ' State 3 is the same editing state Gravar uses when a saved pre-sale still has no
            ' items.
            Call Controla_Botoes(3)
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database, discarding unsaved edits. An unsaved one is
    ''' cleared and the buttons return to state 1.
    ''' </summary>
    Private Sub Cancelar() 'OK
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks deletion for status 2 and merged pre-sales. Saved records lose their items and then
    ''' their header; an unsaved one is only discarded after confirmation.
    ''' </summary>
    Private Sub Excluir() 'Ok
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            ' Same status rule as Alterar; a non-numeric status throws and is reported by the
            ' Catch block.
            If CDbl(ed_Status.Text) = 2 Then
                MsgBox("Pré-Venda Faturada! Impossível Excluir.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If IsLancamentoMesclado() Then
                MsgBox("Pré-Venda Mesclada! Impossível Excluir.", vbInformation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then
                ' vbDefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Lançamento da Pré-Venda : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                ' Items are removed before the header, so no item rows remain under a deleted
                ' header.
                Call Deleta_RegTabela("DBO.TBL_PDV_PRE_VENDA_ITENS", "CD_PRE_VENDA", lbl_Cod.Text)
                ' The condition string for code 154 is "(CD_PRE_VENDA = 154)".
                Call Deleta_Dados("TBL_PDV_PRE_VENDA", "(CD_PRE_VENDA = " & lbl_Cod.Text & ")")

            Else
                ' Nothing exists in the database yet, so only confirmation to abandon the entry is
                ' asked.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Both branches end by resetting the form with Novo(2).
            Call Novo(2)
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Validation mostly accumulates errors on the ErrorProvider and checks them all together
    ''' later. Three cases exit at once: the allowed-days rule on the emission date, and a refused
    ''' or unauthorized credit exception for either of the two credit checks.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        '    : Declaração de Variaveis.
        '=============================================================================
        Dim StSql As String

        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moves focus off the current control so its leave/validation handling runs before
            ' field values are read.
            SendKeys.Send("{TAB}")

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            '----------------------------------------------------------
            '    : Definição dos Erros de Provider.
            '----------------------------------------------------------
            If IsNumeric(txt_Cliente.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_Vendedor.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_Carteira.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            '    : Definição dos Erros de Provider.
            '----------------------------------------------------------
            If IsNumeric(txt_FrPagto.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            '----------------------------------------------------------
            '    : Definição dos Erros de Provider.
            '----------------------------------------------------------
            If IsNumeric(ed_Status.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            '----------------------------------------------------------
            '    : Definição dos Erros de Provider.
            '----------------------------------------------------------
            If IsDate(txt_DtEmissao.Text) = False Then
                ' A non-date is marked as an error; a valid date outside the allowed days for
                ' changes stops the save immediately.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) = False Then
                Exit Sub
            End If
            '----------------------------------------------------------
            '    : Definição dos Erros de Provider.
            '----------------------------------------------------------
            If CDbl(ed_VlProdutos.Text) > 0 Then
                If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlProdutos.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            '----------------------------------------------------------
            '    : Verifica Permissão.
            '----------------------------------------------------------
            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
                ' A False result marks the client as blocked for this payment form. True clears
                ' any message left on txt_Cliente from an earlier attempt.
                If Get_Cliente_Bloqueado(Me, CLng(txt_FrPagto.Text), CLng(txt_Cliente.Text)) = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Pré-Venda Bloqueada para esse Cliente nas Vendas a Prazo.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            '----------------------------------------------------------
            '    : Verifica Pendência do Cliente.
            '----------------------------------------------------------
            If IsNumeric(txt_Cliente.Text) And X_Exibir_Pendecia_Financeira = True Then
                ' Runs only when the pending-finance display is enabled. Open balances require
                ' explicit authorization, and declining or failing it abandons the save.
                If Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True) = True Then
                    If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Variaveis.frm_Chamou = Me.Name
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Variaveis.X_Autorizou_Credito = False Then Exit Sub
                    Else
                        Exit Sub
                    End If
                End If
            End If
            '----------------------------------------------------------
            '    : Verifica Permissão.
            '----------------------------------------------------------
            If Not Funcoes.Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_PDV_PRE_VENDA", Faturamento.OrigemPagamento.PreVenda, lbl_Cod.Text) Then
                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Variaveis.frm_Chamou = Me.Name
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Variaveis.X_Autorizou_Credito = False Then Exit Sub
                Else
                    Exit Sub
                End If
            End If
            '----------------------------------------------------------
            '    : Verifica Permissão.
            '----------------------------------------------------------
            If IsNumeric(lbl_Cod.Text) Then
                Call Verifica_Entidade_Lancamento(TbCabecalho, "CD_CLIENTE", txt_Cliente, Me)
            End If
            '----------------------------------------------------------
            '    : Validação Permissão Usuário
            '----------------------------------------------------------
            If CDbl(Pr_Maximo_Desconto_Usuario) > 0 Then
                If CDbl(Pr_Desconto) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                    If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine & "DESEJA AUTORIZAR DESCONTO?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Variaveis.frm_Chamou = Me.Name & "_Desconto_Maximo"
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Variaveis.X_Autorizou_Credito = False Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        Else
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
            '----------------------------------------------------------
            '    : Valida Erro de Provider.
            '----------------------------------------------------------
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Call Loading_Inicia(False)

            StSql = ""

            With TbCabecalho
                ' A closed recordset, or one opened for an earlier record while saving a new one,
                ' is reopened on the empty CD_PRE_VENDA = 0 query with a pessimistic lock to get
                ' the column shape. For an existing record the open recordset is reused as
                ' positioned.
                If .State = 0 Then
                    StSql = "SELECT * FROM DBO.TBL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = 0)"
                    .Open(StSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    StSql = String.Empty
                ElseIf IsNumeric(lbl_Cod.Text) = False Then
                    .Close()
                    StSql = "SELECT * FROM DBO.TBL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = 0)"
                    .Open(StSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    StSql = String.Empty
                End If

                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    ' The creating user is written only on insert; CD_USUARIOAT is rewritten on
                    ' every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_CLIENTE").Value = txt_Cliente.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("CD_STATUS").Value = ed_Status.Text
                .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("DS_OBSERVACOES").Value = txt_OBS.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' A blank or non-numeric price table is stored as NULL rather than failing the
                ' conversion.
                If IsNumeric(txt_Tabela_Preco.Text) Then
                    .Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
                Else
                    .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                End If

                '    : Atualiza dados.
                '-----------------------------------------------
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' On insert the new code is read back from the recordset after Update. Both branches
            ' then reload the record through Localizar so the form shows the stored values.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = CType(TbCabecalho.Fields("CD_PRE_VENDA").Value, String)
                Variaveis.Codigo_Pesquisado = CType(lbl_Cod.Text, Long)
                txt_Codigo.Text = lbl_Cod.Text
                Call Localizar()
            Else
                Variaveis.Codigo_Pesquisado = CType(lbl_Cod.Text, Long)
                Call Localizar()
            End If

            ' A header with no items goes straight into edit mode with focus on the product field
            ' so items can be added.
            If dgv_Detalhamento.RowCount <= 0 Then
                Call Controla_Botoes(3)
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending field changes are discarded only when the recordset is open and on a row, so
            ' a later save does not carry half-written values.
            If TbCabecalho.State = 1 AndAlso Not TbCabecalho.BOF AndAlso Not TbCabecalho.EOF Then TbCabecalho.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the stored merge flag for the code in lbl_Cod; Alterar and Excluir use it to refuse
    ''' changes to merged pre-sales.
    ''' </summary>
    Private Function IsLancamentoMesclado() As Boolean
        Return (retornarValorConsulta(Of Boolean)($"SELECT X_PRE_VENDA_MESCLADA FROM TBL_PDV_PRE_VENDA WHERE CD_PRE_VENDA = {lbl_Cod.Text}", False))
    End Function

End Class
