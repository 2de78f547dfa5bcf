' Checks a purchase-order form and then writes it as one row of DBO.TBL_COMPRAS_ORDEM_COMPRA
' through the ADO recordset TbOrdemCompra. Gravar first runs its checks, and each failing field
' gets a mark on the main form's shared ErrorProvider. Some checks also clear their mark when the
' field is valid. Only after all checks does it test the provider once, so one pass reports every
' bad field together. Form-level flags (X_Obriga_*, X_Calcular_Parcelas_De_Acordo_Com_Dt_Entrega)
' switch some rules on. After Update, a new order's code goes into lbl_Cod, which makes the next
' save edit that row instead of inserting, and Localizar reloads the form.
Partial Public Class frm_Compras_Ordem_Compra
    Inherits Form

    ''' <summary>
    ''' Saves the order shown on the form. Without writing anything, it returns when Salvar is
    ''' disabled, when ValidarFornecedorCotacao returns True, when Verifica_Dias_Alterar_Dados
    ''' returns False, or when any field still has an ErrorProvider mark. Any exception in the body
    ''' goes to the Catch block at the end.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The TAB keystroke moves focus off the current control, so its leave handling can run
            ' before the fields are read. DoEvents below processes pending messages, including
            ' this keystroke and the status text change.
            SendKeys.Send("{TAB}")
            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' These three rules apply only when their flag is set. Both branches call
            ' Provider_Erro, so a mark left by an earlier failed save is cleared once the field is
            ' filled.
            If X_Obriga_Conta_Contabil = True Then
                If IsNumeric(txt_Conta_Contabil.Text) = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Número da Conta Contabil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            If X_Obriga_AFI = True Then
                If Trim(txt_Nr_Controle.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "Número de Controle é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            If X_Obriga_OT = True Then
                If Trim(txt_Ordem_Trabalho.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "Ordem de Trabalho é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Codes from supplier to freight must be numeric, so empty text fails. These checks
            ' only ever set a mark; none of them clears it.
            If IsNumeric(txt_Fornecedor.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_Filial.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_Carteira.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_FrPagto.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_PrEntrega.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Código do Prazo de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_Frete.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Comprador.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Comprador, "O Nome do Comprador é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The emission date must parse with IsDate. It is also checked again further down
            ' before the days-to-change rule runs.
            If IsDate(txt_DtEmissao.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The expected delivery date is required only when installments are calculated from
            ' it. Focus moves here now, but Seta_Foco_Erro can move it again when the summary
            ' blocks the save.
            If X_Calcular_Parcelas_De_Acordo_Com_Dt_Entrega = True Then
                If IsDate(txt_DtEntrega_Prevista.Text) = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega_Prevista, "A Data de Prevista de Entrega é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                    Call txt_DtEntrega_Prevista.Focus()
                End If
            End If

            ' A True result ends the save before the error summary, so any marks already set are
            ' not reported by this method.
            If ValidarFornecedorCotacao() Then Return


            ' The days-to-change rule runs only with a valid emission date. A False result aborts
            ' the save without showing the field summary.
            If IsDate(txt_DtEmissao.Text) Then
                If Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) = False Then
                    Exit Sub
                End If
            End If

            ' CDbl throws on empty or non-numeric text, which goes to the Catch block. Example:
            ' products 100 with discount 150 marks the discount field, but a discount of exactly
            ' 100 passes, because only a larger value fails.
            If CDbl(ed_VlProdutos.Text) > 0 Then
                If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlProdutos.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' The typed carrier name is required only when a carrier code is present. When there
            ' is no code, the mark is cleared, so a blank name is accepted.
            If IsNumeric(txt_Transportador.Text) = True Then
                If Trim(txt_Transportador_Digitado.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Digitado, "Transportador Digitado é Obrigatório", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Digitado, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Digitado, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Same rule as the carrier: a numeric vehicle code requires a typed vehicle
            ' description, and otherwise any mark on that field is cleared.
            If IsNumeric(txt_Veiculo.Text) = True Then
                If Trim(txt_Veciulo_Digitado.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veciulo_Digitado, "Veículo Digitado é Obrigatório", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veciulo_Digitado, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veciulo_Digitado, "", ErrorIconAlignment.MiddleLeft)
            End If

            Variaveis.frm_Chamou = Me.Name
            If Verifica_Dados_Adicionais_Filial() = True Then
                Dim Msg_Retorno As String = ""
                Msg_Retorno = Verifica_OT_AFI()
                ' An "N" result marks both AFI and work order fields, so the summary below blocks
                ' the save. Any other non-empty result only warns and clears both errors, except
                ' on a required field left blank, so saving goes on.
                If Trim(Msg_Retorno) <> "" Then
                    If Msg_Retorno = "N" Then
                        ' Mensagem_AFI_OT is appended after a space only when the observation text
                        ' does not already contain it. Repeated saves therefore add it only once,
                        ' e.g. "abc" becomes "abc " followed by the message.
                        If txt_OBS.Text.IndexOf(Mensagem_AFI_OT) < 0 Then txt_OBS.Text = txt_OBS.Text & " " & Mensagem_AFI_OT
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, " Verificar Número de Controle - AFI .", ErrorIconAlignment.MiddleLeft)

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "Verificar Número Ordem de Trabalho.", ErrorIconAlignment.MiddleLeft)
                        ' Both fields were just marked, so the summary check below stops this save
                        ' once the warning is dismissed.
                        MsgBox(Mensagem_AFI_OT, vbExclamation, My.Application.Info.Title)
                    Else
                        If txt_OBS.Text.IndexOf(Mensagem_AFI_OT) < 0 Then txt_OBS.Text = txt_OBS.Text & " " & Mensagem_AFI_OT
                        If Not (X_Obriga_OT And Trim(txt_Ordem_Trabalho.Text) = "") Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                        If Not (X_Obriga_AFI And Trim(txt_Nr_Controle.Text) = "") Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                        MsgBox(Mensagem_AFI_OT, vbExclamation, My.Application.Info.Title)

                    End If

                End If
            End If


            Dim listaDepartamentoUsuario As List(Of Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro.DepartamentoDetalhamento)
            ' The department rule applies only when the logged-in user has linked departments.
            ' With an empty list, the field is optional and its mark is cleared.
            listaDepartamentoUsuario = _departamentoServico.BuscarDepartamentoUsuario(Variaveis.Codigo_Usuario)
            If listaDepartamentoUsuario.Count > 0 Then
                If Trim(txt_Departamento.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "O Departamento é obrigatório", ErrorIconAlignment.MiddleLeft)
                Else
                    Dim departamentoValido As Boolean = False
                    ' Scans the user's departments for one whose code equals the typed value.
                    ' Example: text "7" matches a department with code 7, and the loop stops at
                    ' the first match.
                    For x As Integer = 0 To listaDepartamentoUsuario.Count - 1
                        ' Non-numeric department text matches no department, so such input is
                        ' reported as a field error.
                        If IsNumeric(txt_Departamento.Text) AndAlso listaDepartamentoUsuario(x).CodigoDepartamento = CDbl(txt_Departamento.Text) Then
                            departamentoValido = True
                            Exit For
                        End If
                    Next

                    If departamentoValido = True Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "O Departamento não está vinculado ao usuário logado!", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' This is the one point where the collected marks block the save. All marks on the
            ' form are checked at once, including those set by earlier saves that no rule here
            ' cleared.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Call MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbOrdemCompra
                Dim Buffer As String = ""
                ' State 0 means the recordset is closed. It is then opened on CD_ORDEM_COMPRA = 0,
                ' which gives a pessimistically locked cursor used only to add a row.
                If .State = 0 Then
                    Buffer = "SELECT * FROM DBO.TBL_COMPRAS_ORDEM_COMPRA WHERE (CD_ORDEM_COMPRA = 0)"
                    Call .Open(Buffer, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Buffer = String.Empty
                ElseIf IsNumeric(lbl_Cod.Text) = False Then
                    Call .Close()
                    Buffer = "SELECT * FROM DBO.TBL_COMPRAS_ORDEM_COMPRA WHERE (CD_ORDEM_COMPRA = 0)"
                    Call .Open(Buffer, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Buffer = String.Empty
                End If
                ' A non-numeric lbl_Cod means a new order. CD_USUARIO and CD_ORIGEM_DADOS are set
                ' only on insert, so edits keep the creating user, while CD_USUARIOAT below is
                ' rewritten on every save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    Call .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If


                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("CD_STATUS").Value = ed_Status.Text
                .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                .Fields("CD_ENTIDADE").Value = txt_Fornecedor.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("CD_PRAZO_ENTREGA").Value = txt_PrEntrega.Text
                .Fields("CD_FRETE").Value = txt_Frete.Text
                ' The freight, other, quotation and discount amounts go through CDbl. Empty text
                ' throws here, and the Catch block then cancels the pending edit.
                .Fields("VL_FRETE").Value = CDbl(txt_VlFrete_NF.Text)
                .Fields("VL_FRETEAP").Value = CDbl(txt_VlFrete_Conhecimento.Text)
                .Fields("AL_ICMS_FRETEAP").Value = CDbl(txt_AliquotaICMS_Conhecimento_Frete.Text)

                .Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
                .Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
                .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("DS_IMPOSTOS").Value = txt_Impostos.Text
                .Fields("DS_ATENCAO").Value = txt_Atencao.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("DS_COMPRADOR").Value = txt_Comprador.Text
                ' A blank commitment note is stored as NULL. Unlike the other text fields, a
                ' filled one is stored trimmed.
                .Fields("NR_NOTA_EMPENHO").Value = If(String.IsNullOrEmpty(txt_NotaEmpenho.Text.Trim), DBNull.Value, txt_NotaEmpenho.Text.Trim)

                ' Optional codes follow one pattern: numeric text is stored, and anything else,
                ' including blank, becomes NULL.
                If IsNumeric(txt_Departamento.Text) Then
                    .Fields("CD_DEPARTAMENTO").Value = txt_Departamento.Text
                Else
                    .Fields("CD_DEPARTAMENTO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Transportador.Text) Then
                    .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
                Else
                    .Fields("CD_TRANSPORTADOR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Cotacao.Text) Then
                    .Fields("CD_COTACAO").Value = txt_Cotacao.Text
                Else
                    .Fields("CD_COTACAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Documento.Text) Then
                    .Fields("NR_NOTA_FISCAL_COMPRA").Value = txt_Documento.Text
                Else
                    .Fields("NR_NOTA_FISCAL_COMPRA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Veiculo.Text) Then
                    .Fields("CD_VEICULO").Value = txt_Veiculo.Text
                Else
                    .Fields("CD_VEICULO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Veiculo_Dois.Text) Then
                    .Fields("CD_VEICULO_DOIS").Value = txt_Veiculo_Dois.Text
                Else
                    .Fields("CD_VEICULO_DOIS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Veiculo_Tres.Text) Then
                    .Fields("CD_VEICULO_TRES").Value = txt_Veiculo_Tres.Text
                Else
                    .Fields("CD_VEICULO_TRES").Value = DBNull.Value
                End If
                If IsNumeric(txt_Motorista.Text) Then
                    .Fields("CD_MOTORISTA").Value = txt_Motorista.Text
                Else
                    .Fields("CD_MOTORISTA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Departamento.Text) Then
                    .Fields("CD_DEPARTAMENTO").Value = txt_Departamento.Text
                Else
                    .Fields("CD_DEPARTAMENTO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Conta_Contabil.Text) Then
                    .Fields("CD_CONTA_CONTABIL").Value = txt_Conta_Contabil.Text
                Else
                    .Fields("CD_CONTA_CONTABIL").Value = DBNull.Value
                End If

                ' Optional text fields become NULL when empty or only spaces. Otherwise the text
                ' is stored as typed, without trimming.
                If Trim(txt_Solicitante.Text) <> "" Then
                    .Fields("DS_SOLICITANTE").Value = txt_Solicitante.Text
                Else
                    .Fields("DS_SOLICITANTE").Value = DBNull.Value
                End If

                If Trim(txt_Referente.Text) <> "" Then
                    .Fields("DS_REFERENTE").Value = txt_Referente.Text
                Else
                    .Fields("DS_REFERENTE").Value = DBNull.Value
                End If
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                If Trim(txt_Transportador_Digitado.Text) <> "" Then
                    .Fields("DS_TRANSPORTADOR_DIGITADO").Value = txt_Transportador_Digitado.Text
                Else
                    .Fields("DS_TRANSPORTADOR_DIGITADO").Value = DBNull.Value
                End If

                If Trim(txt_Veciulo_Digitado.Text) <> "" Then
                    .Fields("DS_VEICULO_DIGITADO").Value = txt_Veciulo_Digitado.Text
                Else
                    .Fields("DS_VEICULO_DIGITADO").Value = DBNull.Value
                End If

                If Trim(txt_Veiculo_Dois_Digitado.Text) <> "" Then
                    .Fields("DS_VEICULO_DOIS_DIGITADO").Value = txt_Veiculo_Dois_Digitado.Text
                Else
                    .Fields("DS_VEICULO_DOIS_DIGITADO").Value = DBNull.Value
                End If

                If Trim(txt_Veiculo_Tres_Digitado.Text) <> "" Then
                    .Fields("DS_VEICULO_TRES_DIGITADO").Value = txt_Veiculo_Tres_Digitado.Text
                Else
                    .Fields("DS_VEICULO_TRES_DIGITADO").Value = DBNull.Value
                End If

                If Trim(txt_Motorista_Digitado.Text) <> "" Then
                    .Fields("DS_MOTORISTA_DIGITADO").Value = txt_Motorista_Digitado.Text
                Else
                    .Fields("DS_MOTORISTA_DIGITADO").Value = DBNull.Value
                End If

                If Trim(txt_Ordem_Trabalho.Text) <> "" Then
                    .Fields("DS_ORDEM_TRABALHO").Value = txt_Ordem_Trabalho.Text
                Else
                    .Fields("DS_ORDEM_TRABALHO").Value = DBNull.Value
                End If

                If Trim(txt_Nr_Controle.Text) <> "" Then
                    .Fields("DS_NRO_CONTROLE").Value = txt_Nr_Controle.Text
                Else
                    .Fields("DS_NRO_CONTROLE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Contabil.Text) Then
                    .Fields("CD_CONTA_CONTABIL").Value = txt_Conta_Contabil.Text
                Else
                    .Fields("CD_CONTA_CONTABIL").Value = DBNull.Value
                End If

                ' Dates that IsDate cannot parse, including blank ones, are stored as NULL rather
                ' than raising an error.
                If IsDate(txt_DtRecebimento.Text) Then
                    .Fields("DT_RECEBIMENTO").Value = txt_DtRecebimento.Text
                Else
                    .Fields("DT_RECEBIMENTO").Value = DBNull.Value
                End If

                If IsDate(txt_DtEntrega_Prevista.Text) Then
                    .Fields("DT_ENTREGA_PREVISTA").Value = txt_DtEntrega_Prevista.Text
                Else
                    .Fields("DT_ENTREGA_PREVISTA").Value = DBNull.Value
                End If

                ' The update timestamp comes from Busca_DataHora_Servidor and not from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Update writes the new or edited row. The recordset stays on that row, so its
                ' CD_ORDEM_COMPRA can be read afterwards.
                Call .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Only on insert: the saved row's code goes into lbl_Cod and txt_Codigo. Because
            ' lbl_Cod is now numeric, the next save takes the edit path instead of adding a
            ' duplicate order.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = TbOrdemCompra.Fields("CD_ORDEM_COMPRA").Value
                txt_Codigo.Text = lbl_Cod.Text
            End If
            ' CLng needs a numeric lbl_Cod, which holds on both paths here. Localizar then reloads
            ' the form from Codigo_Pesquisado.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 means the recordset is open. Pending field changes are discarded only when
            ' there is a current row (not BOF or EOF), so a failed save does not leave the row
            ' half-edited for the next attempt.
            If TbOrdemCompra.State = 1 AndAlso Not TbOrdemCompra.BOF AndAlso Not TbOrdemCompra.EOF Then TbOrdemCompra.CancelUpdate()
            ' The error text passed on is the exception message plus the current method's name,
            ' taken by reflection.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
