' Handles three actions on the stock requisition form: finalizing, cancelling, and loading a
' client's default data. Finalizing and cancelling share one sequence. They check the code and
' status, read the user's permission flag from TBL_USUARIOS and ask for confirmation. Then, inside
' one transaction, they set CD_STATUS and call the stock recalculation procedures for each item
' row. Cancelling also deletes the requisition's kardex rows and the linked OS items before
' committing. Both then pass the code through Codigo_Pesquisado and call Localizar, and any
' exception rolls back and goes to Trata_Erros. Get_Dados_Padrao_Cliente fills carteira, payment
' form and vendedor from the client record, falling back to the module's default codes.
Imports Mivorio.Empresarial.Negocios
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports ADODB

Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

    Private Sub Finaliza_Requisicao()
        Try

            ' Gravar(0) runs before any check, so lbl_Cod is only tested after saving; if it still
            ' holds no numeric code the method stops silently.
            Gravar(0)

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Status 2 is the value this method writes below, so a requisition already finalized
            ' is rejected; the text is compared through VB's implicit conversion.
            If ed_Status.Text = 2 Then
                MsgBox("LANÇAMENTO JÁ ESTA FINALIZADO.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Finalizar Requisição."
            Application.DoEvents()

            ' The flag comes from the current user's row; if CBool cannot convert the value, the
            ' exception reaches the Catch before any transaction has started.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_PERMITIR_FINALIZAR_REQUISICAO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão de Finalizar Requisição de Estoque!" & vbNewLine & "Verifique as Configurações do Usuário." & vbNewLine & _
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            If (MsgBox("Confirma Finalizar Lançamento?", vbQuestion + vbYesNo, My.Application.Info.Title)) = vbNo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            Application.DoEvents()

            ' The status update and every stock procedure call share this transaction; if it
            ' cannot start, nothing is written.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' Status 2 is the only state Cancela_Requisicao accepts, so this write is what makes a
            ' later cancellation possible.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET CD_STATUS = 2 WHERE CD_REQUISICAO = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Gerando Entrada."
            Application.DoEvents()

            Dim Rst_Itens As New ADODB.Recordset
            Dim Sql As String = ""
            With Rst_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is the client-side cursor, which gives a real RecordCount for the check below.
                .CursorLocation = 3
                ' Each row is one requisition item joined to its header, so the company, branch
                ' and emission date repeat on every row.
                Sql = "SELECT DBO.TBL_REQUISICAO.CD_REQUISICAO, DBO.TBL_REQUISICAO_ITENS.CD_ID, DBO.TBL_REQUISICAO_ITENS.CD_ALMOXARIFADO," & _
                      " DBO.TBL_REQUISICAO_ITENS.CD_LOTE, DBO.TBL_REQUISICAO.DT_EMISSAO, DBO.TBL_REQUISICAO.CD_FILIAL, DBO.TBL_REQUISICAO.CD_EMPRESA," & _
                      " DBO.TBL_REQUISICAO_ITENS.CD_MATERIAL" & _
                      " FROM DBO.TBL_REQUISICAO" & _
                      " INNER JOIN DBO.TBL_REQUISICAO_ITENS ON DBO.TBL_REQUISICAO.CD_REQUISICAO = DBO.TBL_REQUISICAO_ITENS.CD_REQUISICAO" & _
                      " WHERE(DBO.TBL_REQUISICAO.CD_REQUISICAO = " & lbl_Cod.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens, Sql)

                Sql = String.Empty
                If .RecordCount > 0 Then
                    Do While Not .EOF

                        ' The origin depends only on the combo, not on the item, so every row gets
                        ' the same code: index 0 gives 42, any other index gives 50.
                        If cmb_Operacao.SelectedIndex = 0 Then '1 - Transferência
                            Origem_Estoque = 42 'TRANSFERENCIA DE SAIDA
                        Else '2 - Movimentação
                            Origem_Estoque = 50 'REQUISICAO DE ESTOQUE
                        End If
                        ' Arguments in order: company, origin, requisition, item id, emission date
                        ' as a quoted six-digit yyMMdd string, branch, material.
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & _
                                                  .Fields("CD_EMPRESA").Value & ", " & Origem_Estoque & "," & .Fields("CD_REQUISICAO").Value & ", " & .Fields("CD_ID").Value & ", " _
                                                  & "'" & Format(.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                        ' Lot and warehouse recalculations run only when the item has a numeric
                        ' lot or warehouse; a null value is not numeric, so it is skipped.
                        If IsNumeric(Rst_Itens.Fields("CD_LOTE").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & _
                                                      .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If

                        If IsNumeric(Rst_Itens.Fields("CD_ALMOXARIFADO").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & _
                                                      .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If

                        .MoveNext()
                    Loop
                End If

                .Close()

            End With
            Rst_Itens = Nothing


            ' If the commit fails, the method exits without calling Localizar.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            ' Localizar receives the code through Codigo_Pesquisado rather than as an argument.
            Codigo_Pesquisado = lbl_Cod.Text

            Localizar()

        Catch Ex As Exception
            ' The rollback has its own empty Try, so a failure here (for example, when no
            ' transaction was opened yet) cannot hide the original error reported below.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Reverses a finalization: it accepts only status 2 and writes status 4, undoing the stock
    ''' effects inside one transaction.
    ''' </summary>
    Private Sub Cancela_Requisicao()
        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Only finalized requisitions can be cancelled; open or already cancelled ones are
            ' rejected here.
            If ed_Status.Text <> 2 Then
                MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' A True result for the company, branch and emission date stops the cancellation; this
            ' method shows no message of its own.
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtEmissao.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Finalizar Requisição."
            Application.DoEvents()

            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_PERMITIR_CANCELAR_REQUISICAO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão de Cancelar Requisição de Estoque!" & vbNewLine & "Verifique as Configurações do Usuário." & vbNewLine & _
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            If (MsgBox("Confirma Cancelar Lançamento?", vbQuestion + vbYesNo, My.Application.Info.Title)) = vbNo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            Application.DoEvents()

            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' Status 4 fails the status-2 check above, so a cancelled requisition cannot be
            ' cancelled twice.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET CD_STATUS = 4 WHERE CD_REQUISICAO = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Cancelando Entrada."
            Application.DoEvents()

            Dim Rst_Itens As New ADODB.Recordset
            Dim Sql As String = ""
            With Rst_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                Sql = "SELECT DBO.TBL_REQUISICAO.CD_REQUISICAO, DBO.TBL_REQUISICAO_ITENS.CD_ID, DBO.TBL_REQUISICAO_ITENS.CD_ALMOXARIFADO," & _
                      " DBO.TBL_REQUISICAO_ITENS.CD_LOTE, DBO.TBL_REQUISICAO.DT_EMISSAO, DBO.TBL_REQUISICAO.CD_FILIAL, DBO.TBL_REQUISICAO.CD_EMPRESA," & _
                      " DBO.TBL_REQUISICAO_ITENS.CD_MATERIAL" & _
                      " FROM DBO.TBL_REQUISICAO" & _
                      " INNER JOIN DBO.TBL_REQUISICAO_ITENS ON DBO.TBL_REQUISICAO.CD_REQUISICAO = DBO.TBL_REQUISICAO_ITENS.CD_REQUISICAO" & _
                      " WHERE(DBO.TBL_REQUISICAO.CD_REQUISICAO = " & lbl_Cod.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens, Sql)

                Sql = String.Empty
                If .RecordCount > 0 Then
                    Do While Not .EOF

                        If cmb_Operacao.SelectedIndex = 0 Then '1 - Transferência
                            Origem_Estoque = 42 'TRANSFERENCIA DE SAIDA
                        Else '2 - Movimentação
                            Origem_Estoque = 50 'REQUISICAO DE ESTOQUE
                        End If
                        ' The stock procedure gets the same arguments as in Finaliza_Requisicao
                        ' and runs before this requisition's kardex rows are deleted.
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & _
                                                  .Fields("CD_EMPRESA").Value & ", " & Origem_Estoque & "," & .Fields("CD_REQUISICAO").Value & ", " & .Fields("CD_ID").Value & ", " _
                                                  & "'" & Format(.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                        ' These deletes filter only by origin and requisition code, not by item.
                        ' The same rows are targeted on every pass, and only the first pass
                        ' removes anything.
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " & _
                                                  "		WHERE (CD_ORIGEM = " & Origem_Estoque & ") AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " & _
                                                  "		WHERE (CD_ORIGEM = " & Origem_Estoque & ") AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_ORIGEM = " & Origem_Estoque & ") AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (CD_ORIGEM = " & Origem_Estoque & ") AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                        ' The lot and warehouse recalculations run after the deletes, so they work
                        ' from kardex data that no longer holds this requisition's rows.
                        If IsNumeric(Rst_Itens.Fields("CD_LOTE").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & _
                                                      .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If

                        If IsNumeric(Rst_Itens.Fields("CD_ALMOXARIFADO").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & _
                                                      .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If

                        .MoveNext()
                    Loop
                End If

                .Close()

            End With
            Rst_Itens = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Excluindo Produtos da OS Vinculada."
            Application.DoEvents()
            ' Linked OS items are removed by CD_REQUISICAO inside the same transaction, so a
            ' failure here also undoes the status change and the kardex deletes.
            Call Deleta_RegTabela("TBL_ORDEM_SERVICO_ITENS", "CD_REQUISICAO", lbl_Cod.Text)

            If Not Transacao_Finalizar(Me) Then Exit Sub

            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

        Catch Ex As Exception
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless the client code is numeric; all values are read from the SEL_CLIENTES
    ''' view.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()
        Try
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()


            Dim Rst_Aux As New ADODB.Recordset
            Dim Sql As String = ""
            With Rst_Aux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                Sql = "SELECT CD_VENDEDOR, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_OBS FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = " & txt_Cliente.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Aux, Sql)

                Sql = String.Empty
                If .RecordCount > 0 Then
                    ' The Validating handlers receive this fresh CancelEventArgs; its Cancel value
                    ' is never read afterwards.
                    Dim c As New CancelEventArgs

                    ' The client's own carteira wins when numeric. Otherwise the fields are
                    ' cleared and Cod_Carteira_Padrao is used, with its description filled by
                    ' txt_Carteira_Validating rather than by this query.
                    If IsNumeric(Rst_Aux.Fields("CD_CARTEIRA").Value) Then
                        txt_Carteira.Text = Rst_Aux.Fields("CD_CARTEIRA").Value
                        lbl_Carteira.Text = Rst_Aux.Fields("DS_CARTEIRA").Value
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                        If IsNumeric(Cod_Carteira_Padrao) Then
                            txt_Carteira.Text = Cod_Carteira_Padrao
                            Call txt_Carteira_Validating(Me, c)
                        End If
                    End If

                    ' Same rule as the carteira: the client's payment form, or else
                    ' Cod_FrPagto_Padrao resolved through txt_FrPagto_Validating.
                    If IsNumeric(Rst_Aux.Fields("CD_FORMA_PAGAMENTO").Value) Then
                        txt_FrPagto.Text = Rst_Aux.Fields("CD_FORMA_PAGAMENTO").Value
                        lbl_FrPagto.Text = Rst_Aux.Fields("DS_FORMA_PAGAMENTO").Value
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                        If IsNumeric(Cod_FrPagto_Padrao) Then
                            txt_FrPagto.Text = Cod_FrPagto_Padrao
                            Call txt_FrPagto_Validating(Me, c)
                        End If
                    End If

                    If IsNumeric(Rst_Aux.Fields("CD_VENDEDOR").Value) Then
                        txt_Vendedor.Text = Rst_Aux.Fields("CD_VENDEDOR").Value
                        ' Passing an empty message to Provider_Erro clears any error icon left on
                        ' the vendedor field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        Dim Rst_Aux_Fornecedor As New ADODB.Recordset
                        With Rst_Aux_Fornecedor
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = 3
                            Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Aux_Fornecedor, Sql)

                            Sql = String.Empty
                            ' When no entity row matches, lbl_Vendedor keeps whatever text it
                            ' already had.
                            If .RecordCount > 0 Then
                                lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                            End If
                            .Close()
                        End With
                        Rst_Aux_Fornecedor = Nothing
                    Else
                        ' The default vendedor takes its description straight from
                        ' Ds_Vendedor_Padrao, with no lookup.
                        If IsNumeric(Cod_Vendedor_Padrao) Then
                            txt_Vendedor.Text = Cod_Vendedor_Padrao
                            lbl_Vendedor.Text = Ds_Vendedor_Padrao
                        Else
                            txt_Vendedor.Text = ""
                            lbl_Vendedor.Text = ""
                        End If
                    End If

                    ' Any non-null observation on the client is shown in a message box each time
                    ' the client is loaded.
                    If Not IsDBNull(Rst_Aux.Fields("DS_OBS").Value) Then
                        MsgBox(Rst_Aux.Fields("DS_OBS").Value, vbInformation, My.Application.Info.Title)
                    End If

                End If

                .Close()

            End With
            Rst_Aux = Nothing

            ' Both authorization checks run even when the client query returned no row. Each
            ' receives the current code box, label text and client, and its return value replaces
            ' the label.
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)

            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
