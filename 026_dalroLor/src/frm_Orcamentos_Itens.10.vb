' Backs the quote line-item form with lookups that fill in branch display settings, the ICMS rate,
' special customer conditions, and the checks on minimum price, discount limits and editing
' rights. Each method reads the header form frm_Orcamentos (client, payment form, branch, quote
' code), queries the database over CnBanco through Busca_Campo_Tabela or Abrir_RecordSet, and
' writes results into this form's fields or into shared variables. When a value needs approval,
' frm_Chamou is set to name the caller before frm_Autoriza_Credito is opened, and the answer is
' read back from X_Autorizou_Credito. Get_lbl_Desconto_Condicao_Especial must run before any check
' that reads lbl_Desconto_especial, which is why Validar_Desconto_Maximo_Saidas_Usuario calls it
' first.
Imports ADODB
Imports Mivorio.Empresarial.Negocios.Configuracoes
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enumeradores

Partial Public Class frm_Orcamentos_Itens
    Inherits Form

    ''' <summary>
    ''' Reads the branch's decimal-place counts and default warehouse for the Codigo_Filial and
    ''' Codigo_Empresa pair, then applies the counts as grid number formats. For example, a quantity
    ''' count of 3 sets the NR_QUANTIDADE column format to "n3", so a quantity of 1.5 is shown with
    ''' three decimals. If no row matches, both counts fall back to 2.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            ' DoEvents lets the status text paint before the query blocks the UI thread.
            Application.DoEvents()

            Dim rs As Recordset = New Recordset
            Dim comando As String = ""

            With rs
                .ActiveConnection = CnBanco
                ' A client-side cursor makes ADO return a real RecordCount, which the checks below
                ' rely on. A server-side forward-only cursor would report -1.
                .CursorLocation = CursorLocationEnum.adUseClient

                comando = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, " &
                          "CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM " &
                          "DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Codigo_Filial &
                          " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, comando)
                comando = String.Empty

                ' When a row exists but a count field is not numeric, the variable keeps whatever
                ' value it already held. The fallback to 2 applies only when no row is found.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                ' A count of zero or less leaves the column's existing format unchanged instead of
                ' applying "n0".
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If

                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                ' The default warehouse code and description are replaced only together, and only
                ' when the code is numeric. Otherwise the earlier values stay.
                If .RecordCount > 0 AndAlso IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                    Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                    Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                End If

                .Close()
                rs = Nothing
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works out the ICMS rate for the current product and client as a cascade, where each later
    ''' step overrides the earlier ones. First comes the material's in-state rate or a fallback from
    ''' the quote's UF views. Next, when client and branch share a UF, the branch-specific rate is
    ''' used if it is numeric. Last, Aliquota_ICMS is used if it is positive. Example: the material
    ''' rate is 0 and the branch view gives 18; the detail lookup then returns 12, so the result is
    ''' 12. If Aliquota_ICMS is 7, the final value is 7.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS()
        Try
            Dim Retorno As String = ""
            Dim Uf_Entidade As String
            Dim Uf_Empresa_Filial As String
            Dim X_Produto_Uf_Cliente As Long

            ' Both the product and the client code must be numeric, because they are concatenated
            ' straight into the lookup filters below.
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            If Not IsNumeric(frm_Orcamentos.txt_Cliente.Text) Then
                Exit Sub
            End If

            Uf_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text, "", "")
            Uf_Empresa_Filial = frm_Principal.st_UF.Text

            X_Produto_Uf_Cliente = 0
            st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()

            Retorno = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text, "", "")
            ' Only the exact text "ISENTO" counts as exempt. An exempt client later gets the
            ' client-UF in-state rate, and any other client gets the out-of-state rate.
            If Retorno = "ISENTO" Then
                X_Produto_Uf_Cliente = 0
            Else
                X_Produto_Uf_Cliente = 1
            End If

            txt_AliquotaICMS.Enabled = True
            lab_AliquotaICMS.Enabled = True

            If Verifica_UF_Filial_Entidade(frm_Orcamentos.ed_Filial.Text, frm_Orcamentos.txt_Cliente.Text) Then
                st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                Application.DoEvents()

                txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                ' The text is compared with 0 through VB's implicit string-to-number conversion.
                ' An empty or non-numeric lookup result raises a conversion error, which ends in
                ' the Catch below.
                If txt_AliquotaICMS.Text <= 0 Then
                    If Verifica_UF_Filial_Entidade(frm_Orcamentos.ed_Filial.Text, frm_Orcamentos.txt_Cliente.Text) Then
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()

                        txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_ORCAMENTOS", "CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text, "", "")
                    Else
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        If X_Produto_Uf_Cliente = 1 Then
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text, "", "")
                        Else
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text, "", "")
                        End If
                    End If
                End If
            Else
                ' In this branch no material rate is read first. A rate already in the box is kept
                ' when it is positive; a lookup happens only when the box holds zero or less.
                If txt_AliquotaICMS.Text <= 0 Then
                    If Verifica_UF_Filial_Entidade(frm_Orcamentos.ed_Filial.Text, frm_Orcamentos.txt_Cliente.Text) Then
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()

                        txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_ORCAMENTOS", "CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text, "", "")
                    Else
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        If X_Produto_Uf_Cliente = 1 Then
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text, "", "")
                        Else
                            txt_AliquotaICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text, "", "")
                        End If
                    End If
                End If
            End If

            ' Uf_Entidade comes from SEL_CLIENTES, and the branch UF comes from the main form's
            ' status strip. They must match exactly for the branch-detail rate to apply.
            If Uf_Entidade = Uf_Empresa_Filial Then
                Retorno = Get_ICMS_Detalhamento_Empresa_Filial(txt_Produto.Text)
                If IsNumeric(Retorno) Then
                    txt_AliquotaICMS.Text = Retorno
                End If
            End If

            ' Aliquota_ICMS is shared state. A non-numeric value is reset to 0, so the positive
            ' check below cannot fail on conversion.
            If Not IsNumeric(Aliquota_ICMS) Then
                Aliquota_ICMS = 0
            End If

            If Aliquota_ICMS > 0 Then
                txt_AliquotaICMS.Text = Aliquota_ICMS
            End If

            ' Reformats the field values after the rate has been written as raw lookup text.
            Formata_Campos()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the net unit price meets the minimum, or when it is below the minimum but
    ''' was authorized and a reason was typed. It returns False otherwise. If an exception occurs,
    ''' the Catch ends without a Return, so the function returns the Boolean default, False.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda(Optional X_Credito As Boolean = True) As Boolean
        Try
            Formata_Campos()

            ' With no numeric product there is nothing to check, so the line passes.
            If Not IsNumeric(txt_Produto.Text) Then
                Return True
            End If

            ' Operator precedence divides before subtracting, so the net price is the unit price
            ' minus the discount per unit. For example, unit 10, discount 6 and quantity 3 give 10
            ' - 2 = 8. The special-condition variables passed here are the ones
            ' Get_lbl_Desconto_Condicao_Especial resets.
            If Not Verifica_Valor_Minimo(txt_Produto.Text, txt_VlUnitario.Text - txt_VlDesconto.Text / txt_NrQuantidade.Text, lbl_Tabela_Preco.Text, frm_Orcamentos.txt_Carteira.Text, frm_Orcamentos.txt_FrPagto.Text, X_Produto_Condicao_Especial, Vl_Unitario_Condicao_Especial, True) Then
                frm_Chamou = Me.Name & "_Valor_Minimo_Venda"
                ' Opens the authorization dialog modally; it reports back only through
                ' X_Autorizou_Credito.
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                If X_Autorizou_Credito = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If

                txt_Motivo_VlUnitario.Visible = True
                lab_Motivo_VlUnitario.Visible = True

                ' A reason is required even after authorization. The error marker stays on the
                ' reason field until it holds non-blank text.
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If

                If txt_Motivo_VlUnitario.Visible Then
                    txt_Motivo_VlUnitario.Focus()
                End If

                ' The empty Then branch lets an authorized line that has a reason fall through to
                ' the flag reset and return True. Any other combination returns False at once,
                ' leaving the flag as it is.
                If X_Autorizou_Credito = True And Not (Trim(txt_Motivo_VlUnitario.Text) = "") Then
                Else
                    Return False
                End If
            Else
                txt_Motivo_VlUnitario.Text = ""
                txt_Motivo_VlUnitario.Visible = False
                lab_Motivo_VlUnitario.Visible = False
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Clears the authorization so the next check needs a fresh approval.
            X_Autorizou_Credito = False

            Return True

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' The finalized-or-billed check runs before the merged check, so a quote that is both shows
    ''' only the first message.
    ''' </summary>
    Private Function ValidarPermissaoAdicionarAlterarItens() As Boolean
        If IsLancamentoFinalizadoFaturado() Then
            MsgBox("Atenção... O Lançamento Nr. " & frm_Orcamentos.lbl_Cod.Text & " FINALIZADO OU FATURADO." & Chr(13) &
       "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Return False
        ElseIf IsLancamentoMesclado() Then
            MsgBox("Orçamento Mesclado. IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Information, My.Application.Info.Title)

            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' If the header carries freight, other charges or a discount, this zeroes those values (and
    ''' the discount percentage) in TBL_ORCAMENTOS and on the header form. When X_Mensagem is True
    ''' it asks for confirmation first, and when False it zeroes them without asking. It returns
    ''' True whether the user confirms or declines, and False only when an exception occurs.
    ''' </summary>
    Private Function ZerarValores(X_Mensagem As Boolean) As Boolean
        Dim RESPOSTA As Boolean = True

        Try
            If Verifica_Frete() Then
                If X_Mensagem Then
                    If MsgBox("Os Valores de frete, valor de outras e desconto serão apagados devido o Calculo do Rateio." & Chr(13) &
                              "Confirma Operação?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        RESPOSTA = False
                    End If
                End If

                If RESPOSTA Then
                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET VL_FRETE = 0, VL_OUTRAS = 0, VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text)
                    ' GravarMD5 is called for the same CD_ORCAMENTO row straight after the update,
                    ' so both writes cover the same record.
                    GravarMD5(String.Format("CD_ORCAMENTO = {0}", frm_Orcamentos.lbl_Cod.Text), "TBL_ORCAMENTOS", "")

                    ' The header fields are reset with a comma as the decimal separator, matching
                    ' how those fields are displayed.
                    frm_Orcamentos.txt_VlFrete_NF.Text = "0,00"
                    frm_Orcamentos.txt_VlOutras.Text = "0,00"
                    frm_Orcamentos.txt_VlDesconto.Text = "0,00"
                    frm_Orcamentos.txt_PrDesconto.Text = "0,00"
                End If
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when any of other charges, freight or header discount is above zero; the
    ''' percentage field is not checked. Text is converted implicitly, so a non-numeric field raises
    ''' an error that goes to Trata_Erros, and the function returns the False set at the start.
    ''' </summary>
    Private Function Verifica_Frete() As Boolean
        Try
            Verifica_Frete = False

            If frm_Orcamentos.txt_VlOutras.Text > 0 Then
                Verifica_Frete = True
            ElseIf frm_Orcamentos.txt_VlFrete_NF.Text > 0 Then
                Verifica_Frete = True
            ElseIf frm_Orcamentos.txt_VlDesconto.Text > 0 Then
                Verifica_Frete = True
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Looks up the client's special condition for the current product in three tiers: a row for
    ''' the exact material, then one for the material's subgroup, then a generic row with neither
    ''' set. Only a material-level row can replace the unit price (when VL_VENDA is positive); every
    ''' tier can set the discount percentage label. With X_Somente_Pesquisar True, the queries still
    ''' run but nothing is written to the form.
    ''' </summary>
    Private Sub Get_lbl_Desconto_Condicao_Especial(Optional X_Somente_Pesquisar As Boolean = False)
        Dim rs As Recordset = Nothing
        Try
            Dim RESPOSTA As String = ""

            ' The state is reset before the early exits, so a product without a condition does not
            ' inherit the previous product's values.
            X_Produto_Condicao_Especial = False
            Vl_Unitario_Condicao_Especial = 0
            lbl_Desconto_especial.Text = ""

            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            If Not IsNumeric(frm_Orcamentos.txt_FrPagto.Text) Then
                Exit Sub
            End If

            If Not IsNumeric(frm_Orcamentos.txt_Cliente.Text) Then
                Exit Sub
            End If

            Dim CD_FORMA_PAGAMENTO As String = ""
            ' A general condition for the client takes priority. Only when that lookup does not
            ' return a numeric code is the condition matching the quote's own payment form tried.
            CD_FORMA_PAGAMENTO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_ENTIDADES_CONDICOES_ESPECIAIS", "CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text & " AND X_GERAL_CONDICAO_ESPECIAL = 1", "", "")
            If Not IsNumeric(CD_FORMA_PAGAMENTO) Then
                CD_FORMA_PAGAMENTO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "(CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & frm_Orcamentos.txt_FrPagto.Text & ")", "", "")
            End If

            If Not IsNumeric(CD_FORMA_PAGAMENTO) Then
                Exit Sub
            End If

            rs = New Recordset
            Dim comando As String = ""

            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                comando = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text & ") " &
                          "AND (CD_FORMA_PAGAMENTO = " & CD_FORMA_PAGAMENTO & ") AND (CD_MATERIAL = " &
                          txt_Produto.Text & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, comando)
                comando = String.Empty

                If .RecordCount > 0 Then
                    If Not X_Somente_Pesquisar Then
                        If .Fields("VL_VENDA").Value > 0 Then
                            txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                        End If

                        lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value
                    End If
                Else
                    st_Status.Text = "Aguarde... Pesquisando SubGrupo - Condições Especiais."
                    Application.DoEvents()
                    RESPOSTA = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                    If IsNumeric(RESPOSTA) Then
                        ' A State of 1 means the recordset is open. It must be closed before the
                        ' same object is reopened with a new command.
                        If .State = 1 Then
                            .Close()
                        End If

                        comando = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text & ") " &
                          "AND (CD_FORMA_PAGAMENTO = " & CD_FORMA_PAGAMENTO & ")" &
                          " AND (CD_SUBGRUPO = " & RESPOSTA & ")"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, comando)
                        comando = String.Empty
                    End If

                        ' When the subgroup is not numeric, the recordset still holds the empty
                        ' material-level result. The code then drops to the generic-row query.
                        If IsNumeric(RESPOSTA) AndAlso .RecordCount > 0 Then
                            If Not X_Somente_Pesquisar Then
                                lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value
                            End If
                        Else
                            If .State = 1 Then
                                .Close()
                            End If

                            ' The generic tier matches only rows where both the subgroup and the
                            ' material are NULL, so it cannot pick up a row meant for another
                            ' item.
                            comando = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text & ") " &
                              "AND (CD_FORMA_PAGAMENTO = " & CD_FORMA_PAGAMENTO & ")  AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, comando)

                            If .RecordCount > 0 Then
                                If Not X_Somente_Pesquisar Then
                                    lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value
                                End If
                            End If
                        End If
                End If

                .Close()
                rs = Nothing
            End With

            Formata_Campos()

            ' This writes both the main form's status bar and this form's st_Status.
            frm_Principal.st_Status.Text = "Pronto."
            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' This closes the recordset left open by a failed query before the error is reported.
            If rs IsNot Nothing AndAlso rs.State = 1 Then
                rs.Close()
            End If
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the special-condition discount first, then checks the typed discount against the
    ''' user's limit. The limit is skipped when special conditions may exceed it
    ''' (X_Permitir_Desconto_Condicao_Especial_Superior_Usuario) and the typed percentage does not
    ''' exceed a positive special percentage. For example, with a user limit of 5 and a typed
    ''' discount of 8, a special 10 skips the check but a special 6 triggers the prompt. There is no
    ''' Try here, so a non-numeric discount text raises a conversion error to the caller.
    ''' </summary>
    Public Sub Validar_Desconto_Maximo_Saidas_Usuario()
        Get_lbl_Desconto_Condicao_Especial(False)

        If Not ((X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = True) AndAlso
                (String.IsNullOrEmpty(Trim(lbl_Desconto_especial.Text)) = False) AndAlso
                (CDbl(lbl_Desconto_especial.Text) > 0 And CDbl(txt_PrDesconto.Text) <= CDbl(lbl_Desconto_especial.Text))) Then

            '26/12/2022 - Validação somente quando nao tiver condicao especial ou quando nao permitir desconto para condicao especial acima do usuario
            If (CDbl(Pr_Maximo_Desconto_Usuario) > 0) AndAlso (CDbl(txt_PrDesconto.Text) > CDbl(Pr_Maximo_Desconto_Usuario)) Then
                ' A Pr_Maximo_Desconto_Usuario of zero or less means no limit applies. Answering
                ' No marks the field with an error without asking for authorization.
                If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbCrLf & vbCrLf &
                       "DESEJA AUTORIZAR CRÉDITO/VENDA?", (vbYesNo + vbQuestion), My.Application.Info.Title) = vbYes Then

                    frm_Chamou = Me.Name & "_Desconto_Maximo"
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    ' When authorization is refused, the error marker is set and the method exits.
                    ' When it is granted, the marker is cleared.
                    If X_Autorizou_Credito = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        End If
    End Sub

End Class
