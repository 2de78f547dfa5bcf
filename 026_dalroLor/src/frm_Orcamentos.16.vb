' Two routines of the quotation form: one checks the discount entered in
' txt_PrDesconto/txt_VlDesconto against the limits stored for the payment method in txt_FrPagto,
' and the other replaces the unit price of every item of the current quotation with the value from
' Busca_CustoMedio. Both work over the shared connection CnBanco and report progress in
' frm_Principal.st_Status. The discount check depends on shared state: it sets frm_Chamou before
' opening an authorization form and then reads X_Autorizou_Credito to learn the outcome. The price
' routine calls Gravar(0) before reading the items, and calls GravarMD5, Localizar and
' Carrega_Totais_NF after writing them.
Imports ADODB

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The two flags pick which checks run: the value limit, the percentage limit, or both. When
    ''' origem is 1, the suggested percentage for the payment method replaces the typed discount
    ''' before any limit is checked.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional X_Verifica_Valor As Boolean = False, Optional X_Verifica_Percentual As Boolean = False, Optional origem As Integer = 0)
        Try
            ' A blank or non-numeric payment method leaves the routine before the status text
            ' changes and before any query, because the code is concatenated straight into the SQL
            ' below.
            If Not IsNumeric(txt_FrPagto.Text) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            System.Windows.Forms.Application.DoEvents()

            Dim TbClientes As New ADODB.Recordset
            Dim SQL As String = ""

            With TbClientes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
            End With

            SQL = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO, PR_DESCONTO_SUGERIDO, VL_MINIMO_VENDA_PERMITIR_DESCONTO " _
                & "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " _
                & "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1)"
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbClientes, SQL)

            SQL = String.Empty

            ' No matching row means nothing is checked and the discount fields stay as they are.
            ' The filter X_SOMENTE_VENDA = 1 also drops payment methods not flagged for sales.
            If TbClientes.RecordCount > 0 Then

                ' A minimum sale of zero turns this rule off. Example: minimum 500, products 300
                ' plus services 100 gives 400, and any non-zero discount is then rejected and both
                ' fields are reset to 0.
                If CDbl(TbClientes.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) > 0 Then
                    If (CDbl(txt_PrDesconto.Text) > 0 Or CDbl(txt_VlDesconto.Text) > 0) Then
                        If (CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)) < CDbl(TbClientes.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) Then
                            MsgBox("DESCONTO NÃO PERMITIDO!" & vbNewLine &
                                                      "VALOR DE VENDA INFERIOR AO MINIMO PERMITIDO!" & vbNewLine &
                                                      "Total Produtos/Serviços: " & Format((CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)), "Standard") & vbNewLine &
                                                      "Valor Mínimo de Venda: " & Format(CDbl(TbClientes.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            txt_PrDesconto.Text = 0
                            txt_VlDesconto.Text = 0
                            Formata_Campos()
                            TbClientes.Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub
                        End If
                    End If
                End If

                ' Example: suggested 5 with products 1000 and services 200 gives a value discount
                ' of 1200 * 0.05 = 60. A suggestion of 0 leaves the typed discount untouched.
                If origem = 1 Then
                    If CDbl(TbClientes.Fields("PR_DESCONTO_SUGERIDO").Value) > 0 Then
                        txt_PrDesconto.Text = TbClientes.Fields("PR_DESCONTO_SUGERIDO").Value
                        If CDbl(txt_PrDesconto.Text) > 0 Then
                            txt_VlDesconto.Text = ((CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)) * (CDbl(txt_PrDesconto.Text) / 100))
                        Else
                            txt_VlDesconto.Text = 0
                        End If
                    End If
                End If

                ' The limit checks are skipped once X_Autorizou_Credito is already True, so an
                ' earlier authorization keeps covering later edits. The flag is read once here, so
                ' the percentage block below still runs after the value block.
                If X_Autorizou_Credito = False Then
                    If X_Verifica_Valor Then
                        If CDbl(TbClientes.Fields("VL_MAXIMO_DESCONTO").Value) > 0 Then
                            ' The comparison is strict: a discount equal to VL_MAXIMO_DESCONTO
                            ' passes. A limit of 0 turns the value check off.
                            If CDbl(txt_VlDesconto.Text) > CDbl(TbClientes.Fields("VL_MAXIMO_DESCONTO").Value) Then
                                MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Valor Máximo de Desconto Configurado: " & TbClientes.Fields("VL_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                ' When the window is not locked, the supervisor authorizes in the
                                ' same session through frm_Autoriza_Credito. The code reads
                                ' X_Autorizou_Credito only after that call returns, so the call
                                ' must finish before this check.
                                If Not X_Bloquear_Janela_Orcamento Then
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                    ' A refusal zeroes both fields. This also stops the percentage
                                    ' check below from firing again for the same entry, because 0
                                    ' never exceeds its limit.
                                    If X_Autorizou_Credito = False Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0
                                        txt_VlDesconto.Focus()
                                    Else
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
                                    End If
                                Else
                                    ' In the locked mode the request is raised only while no
                                    ' authorizer name is shown. If a name is already there, the
                                    ' discount that exceeds the limit is kept without asking
                                    ' again.
                                    If Trim(lbl_UsuarioAutorizou_Credito.Text) = "" Then
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor/Percentual Desconto"
                                        System.Windows.Forms.Application.DoEvents()
                                        ' CDbl followed by Replace turns a comma decimal separator
                                        ' into a dot for the SQL text, so 12,5 is written as 12.5.
                                        ' The row must hold the discount before the waiting form
                                        ' opens.
                                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET VL_DESCONTO = " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & ", PR_DESCONTO = " & Replace(CDbl(txt_PrDesconto.Text), ",", ".") & " WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                                        GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")
                                        MsgBox("JANELA ATUAL SERÁ BLOQUEADA! AGUARDE AUTORIZAÇÃO...", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        frm_Chamou = Me.Name & "_Desconto"
                                        Centra_Pesquisa_Sem_Maximizar(frm_Aguardando_Autorizacao)

                                        ' If the request is refused, both fields and
                                        ' Cd_Usuario_Autorizou are cleared and the routine ends
                                        ' here. The percentage check is then skipped.
                                        If X_Autorizou_Credito = False Then
                                            txt_PrDesconto.Text = 0
                                            txt_VlDesconto.Text = 0
                                            Cd_Usuario_Autorizou = ""
                                            txt_PrDesconto.Focus()
                                            Formata_Campos()
                                            TbClientes.Close()
                                            frm_Principal.st_Status.Text = "Pronto."

                                            Exit Sub
                                        Else
                                            ' Requery reloads the quotation row so that the
                                            ' authorizer's name and code can be read from it after
                                            ' approval.
                                            TbOrcamentos.Requery()
                                            lbl_UsuarioAutorizou_Credito.Text = TbOrcamentos.Fields("DS_USUARIO_AUTORIZOU").Value
                                            Cd_Usuario_Autorizou = TbOrcamentos.Fields("CD_USUARIO_AUTORIZOU").Value
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Same flow as the value check, using PR_MAXIMO_DESCONTO against
                    ' txt_PrDesconto. A limit of 0 turns this check off.
                    If X_Verifica_Percentual Then
                        If CDbl(TbClientes.Fields("PR_MAXIMO_DESCONTO").Value) > 0 Then
                            If CDbl(txt_PrDesconto.Text) > CDbl(TbClientes.Fields("PR_MAXIMO_DESCONTO").Value) Then
                                MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & TbClientes.Fields("PR_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                If Not X_Bloquear_Janela_Orcamento Then
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                    If X_Autorizou_Credito = False Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0
                                        txt_PrDesconto.Focus()
                                    Else
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                                    End If
                                Else
                                    ' In the locked mode, both discount fields are written to the
                                    ' quotation row before the request is raised, as in the value
                                    ' path.
                                    If Trim(lbl_UsuarioAutorizou_Credito.Text) = "" Then
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor/Percentual Desconto"
                                        System.Windows.Forms.Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET VL_DESCONTO = " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & ", PR_DESCONTO = " & Replace(CDbl(txt_PrDesconto.Text), ",", ".") & " WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                                        GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")
                                        MsgBox("JANELA ATUAL SERÁ BLOQUEADA! AGUARDE AUTORIZAÇÃO...", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        frm_Chamou = Me.Name & "_Desconto"
                                        Centra_Pesquisa_Sem_Maximizar(frm_Aguardando_Autorizacao)

                                        If X_Autorizou_Credito = False Then
                                            txt_PrDesconto.Text = 0
                                            txt_VlDesconto.Text = 0
                                            Cd_Usuario_Autorizou = ""
                                            txt_PrDesconto.Focus()
                                            Formata_Campos()
                                            TbClientes.Close()
                                            frm_Principal.st_Status.Text = "Pronto."

                                            Exit Sub
                                        Else
                                            TbOrcamentos.Requery()
                                            lbl_UsuarioAutorizou_Credito.Text = TbOrcamentos.Fields("DS_USUARIO_AUTORIZOU").Value
                                            Cd_Usuario_Autorizou = TbOrcamentos.Fields("CD_USUARIO_AUTORIZOU").Value
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' Runs only when a payment method row was found. Each early exit above calls
                ' Formata_Campos and closes the recordset on its own path.
                Formata_Campos()
            End If

            TbClientes.Close()
            TbClientes = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure, such as CDbl on a non-numeric discount box or a null column, ends up
            ' here. In that case the recordset is not closed and the status text is not reset.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every item has been rewritten and the totals reloaded. Each guard
    ''' exit and any exception leave the result False.
    ''' </summary>
    Private Function Atualizar_Valor_Unitario_Com_Base_Custo_Medio() As Boolean

        Dim X_Retorno As Boolean = False

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando dados do documento atual."
            Application.DoEvents()

            ' A non-numeric code means no quotation is loaded.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Function
            End If

            ' Status 2 blocks the change, as the message reports the document as already invoiced.
            If ed_Status.Text = 2 Then
                MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Function
            End If

            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Alterar.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Function
            End If

            ' Both the text and the zero are converted implicitly here. An empty or non-numeric
            ' total raises an error and goes to the Catch.
            If ed_VlTotal.Text <= 0 Then
                MsgBox("Documento sem Valor.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Function
            End If

            If MsgBox("Confirma Atualizar Valor Unitário?", MsgBoxStyle.DefaultButton2 Or
                                                                 MsgBoxStyle.Question Or
                                                                 MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                Exit Function
            End If

            ' The form is saved first so the items read below match what is on screen. Any error
            ' marked in the ErrorProvider stops the routine before a price is changed.
            Gravar(0)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Function
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Itens da Nota Atual."
            Application.DoEvents()

            Dim TbItensNfs As New ADODB.Recordset
            Dim SQL As String

            With TbItensNfs
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT CD_ID, CD_ORCAMENTO, CD_ITEM, CD_MATERIAL, VL_UNITARIO " _
                & "FROM DBO.TBL_ORCAMENTOS_ITENS " _
                & "WHERE CD_ORCAMENTO = " & lbl_Cod.Text
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItensNfs, SQL)

            SQL = String.Empty

            ' A quotation with no items skips the loop and the per-item logs. It still goes
            ' through GravarMD5, Localizar and the totals reload.
            If TbItensNfs.RecordCount > 0 Then

                Dim X_Valor_CustoMedio_Anterior As String = ""

                With TbItensNfs
                    While Not .EOF

                        ' The value comes back as a string and goes into the SQL with its comma
                        ' swapped for a dot.
                        X_Valor_CustoMedio_Anterior = Busca_CustoMedio(TbItensNfs.Fields("CD_MATERIAL").Value, Codigo_Filial)

                        ' Each row is matched on quotation, item and material, so two rows that
                        ' share all three keys both get the same price.
                        CnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_UNITARIO = " & Replace(X_Valor_CustoMedio_Anterior, ",", ".") & " " &
                                        "WHERE CD_ORCAMENTO = " & TbItensNfs.Fields("CD_ORCAMENTO").Value &
                                        " AND CD_ITEM =" & TbItensNfs.Fields("CD_ITEM").Value &
                                        " AND CD_MATERIAL = " & TbItensNfs.Fields("CD_MATERIAL").Value)

                        ' This must follow the price update, because it recomputes the total from
                        ' the new VL_UNITARIO. Example: cost 12.5 and quantity 4 give a total of
                        ' 50.
                        CnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_TOTAL = VL_UNITARIO * NR_QUANTIDADE " &
                                        "WHERE CD_ORCAMENTO = " & TbItensNfs.Fields("CD_ORCAMENTO").Value &
                                        " AND CD_ITEM =" & TbItensNfs.Fields("CD_ITEM").Value &
                                        " AND CD_MATERIAL = " & TbItensNfs.Fields("CD_MATERIAL").Value)

                        ' The recordset still holds the prices read before the loop, so this
                        ' passes both the cost value and the previous unit price of the item.
                        Gravar_Log_Manual(TbItensNfs.Fields("CD_ID").Value, "TBL_ORCAMENTOS_ITENS", "txt_VlUnitario", X_Valor_CustoMedio_Anterior, TbItensNfs.Fields("VL_UNITARIO").Value, Me)

                        Call Atualiza_Registro_D4(lbl_Cod.Text, TbItensNfs.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", True, 1)

                        .MoveNext()
                    End While

                    ' One summary entry per quotation, written against the quotation code and not
                    ' against an item CD_ID.
                    Call Gravar_Log_Manual(lbl_Cod.Text, "TBL_ORCAMENTOS", "txt_VlUnitario", "ATUALIZOU VALOR UNITARIO DE ACORDO COM VALOR DO CUSTO MEDIO - FUNCAO: " & Reflection.MethodBase.GetCurrentMethod().Name, "", Me)

                End With
            End If

            TbItensNfs.Close()
            TbItensNfs = Nothing

            ' Codigo_Pesquisado is set to the current code before GravarMD5 and Localizar run.
            ' Carrega_Totais_NF then runs after Localizar.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Codigo_Pesquisado), "TBL_ORCAMENTOS_ITENS", "")
            Localizar()

            Carrega_Totais_NF()

            X_Retorno = True

        Catch ex As Exception
            ' An error inside the loop leaves the items already updated in the database. The
            ' result stays False.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

        Return X_Retorno

    End Function

End Class
