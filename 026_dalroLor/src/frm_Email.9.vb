' Dispatches an e-mail send according to the string held in Me.Tag, which the caller sets before
' invoking Executar_Envio_Email. For most tags it checks the port and the e-mail fields, works out
' a name to pass on (looked up in TBL_ENTIDADES through Busca_Campo_Tabela, read from a grid row,
' or taken from txt_Destinatario), then calls Envia_Email with the shared SMTP settings Ds_Smtp,
' Ds_Senha, Nr_Porta and X_SSL. Tags that can cover several clients hand off to
' Enviar_Multiplos_Email instead. The batch boleto tag is called once per boleto and builds a
' return string on the calling form, showing a summary only on the last call. Any exception goes
' to Trata_Erros together with the method name.
#Region "Imports"

#End Region

Partial Public Class frm_Email
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

    ''' <summary>
    ''' Only the first Case whose list contains the Tag runs, so a tag listed in two Cases reaches
    ''' only the earlier one. A Tag that matches no Case sends nothing and shows no message. Status
    ''' holds the name passed as the fifth argument to Envia_Email, not a status.
    ''' </summary>
    Public Sub Executar_Envio_Email()
        Try
            ' Port validation runs for every tag, before any field check or branch.
            Call ValidaPortaEmail()
            Dim Status As String
            ' This first Select only decides whether ValidaCamposEmail runs up front. The listed
            ' tags skip it here because they may send to several clients or validate later.
            ' "frm_Notas_Faturamento_Dinamico_NFS" is not in this list, so it is validated here
            ' and again in its single-client branch below.
            Select Case Me.Tag
                Case "frm_Notas_Faturamento_Dinamico_Danfe", "frm_Notas_Faturamento_Dinamico_NFSe", "frm_Notas_Faturamento_Dinamico_NF", "frm_Impressao_Coletiva_Notas_Fiscais_NFSe", "frm_Impressao_Coletiva_Notas_Fiscais_Danfe"
                Case Else
                    If Not ValidaCamposEmail() Then
                        Exit Sub
                    End If
            End Select
            ' Branches that never assign Status, such as "frm_Compras_Cotacao", pass the value set
            ' on this line.
            Status = ""
            Dim objFuncoes As New nfe
            Select Case Me.Tag
                Case "frm_Financeiro_Baixa_Titulos_Boletos"
                    Status = txt_Destinatario.Text
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                ' Batch boleto mode: the caller invokes this once per boleto and counts down
                ' Quantidade_Boletos_Enviar. Each call appends Cod_Retorno_Boleto to
                ' Ds_Retorno_Completo_Boleto, so the full string is ready when the last boleto is
                ' sent.
                Case "frm_Financeiro_Boletos_Impressao_Coletiva_Boletos"
                    Status = txt_Destinatario.Text
                    ' While more than one boleto remains, the method sends and appends, then exits
                    ' at once. This keeps message boxes from appearing between sends.
                    If frm_Financeiro_Boletos_Impressao_Coletiva.Quantidade_Boletos_Enviar > 1 Then
                        Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, False, frm_Financeiro_Boletos_Impressao_Coletiva.Cod_Retorno_Boleto)
                        frm_Financeiro_Boletos_Impressao_Coletiva.Ds_Retorno_Completo_Boleto = frm_Financeiro_Boletos_Impressao_Coletiva.Ds_Retorno_Completo_Boleto & frm_Financeiro_Boletos_Impressao_Coletiva.Cod_Retorno_Boleto
                        Exit Sub
                    Else
                        ' Last boleto: after sending and appending, the accumulated string is
                        ' checked once to pick a single summary message.
                        Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, False, frm_Financeiro_Boletos_Impressao_Coletiva.Cod_Retorno_Boleto)
                        frm_Financeiro_Boletos_Impressao_Coletiva.Ds_Retorno_Completo_Boleto = frm_Financeiro_Boletos_Impressao_Coletiva.Ds_Retorno_Completo_Boleto & frm_Financeiro_Boletos_Impressao_Coletiva.Cod_Retorno_Boleto
                        ' An empty or blank accumulated string means no code was appended, and
                        ' "Nenhum Email foi Enviado!" is shown.
                        If Trim(frm_Financeiro_Boletos_Impressao_Coletiva.Ds_Retorno_Completo_Boleto) <> "" Then
                            ' A "2" anywhere in the string selects the partial-failure warning.
                            ' For example, the codes "1", "1", "2" build "112", IndexOf("2")
                            ' returns 2, and the warning is shown instead of the success message.
                            If frm_Financeiro_Boletos_Impressao_Coletiva.Ds_Retorno_Completo_Boleto.IndexOf("2") >= 0 Then
                                MsgBox("ATENÇÃO... Alguns Email's não Foram Enviados Corretamente!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                ' The form closes itself after the summary only when
                                ' Controle_Envio_Mutiplo is 1. Otherwise it stays open.
                                If Controle_Envio_Mutiplo = 1 Then
                                    Me.Close()
                                End If
                            Else
                                MsgBox("Email Enviado com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)
                                If Controle_Envio_Mutiplo = 1 Then
                                    Me.Close()
                                End If
                            End If
                        Else
                            MsgBox("Nenhum Email foi Enviado!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                            If Controle_Envio_Mutiplo = 1 Then
                                Me.Close()
                            End If
                        End If
                    End If
                    ' Leaves here so the batch branch never reaches the shared Catch-free end of
                    ' the Select with the other tags.
                    Exit Sub
                Case "frm_NFe_Gerenciamento"
                    Status = txt_Destinatario.Text
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, False, 0)
                Case "frm_Notas_Faturamento_RPS", "frm_Notas_Faturamento_Fatura"
                    ' The status text is set and DoEvents is called so the label repaints before
                    ' the blocking database lookup.
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    ' Val turns the client textbox into a number before it is put in the WHERE
                    ' clause. "12A" gives 12, and an empty box gives 0, so the lookup then runs
                    ' for CD_ENTIDADE = 0.
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text), "", "")
                    ' Only this branch stores the raw client text in _cdEntidade, and it does so
                    ' without Val.
                    _cdEntidade = frm_Notas_Faturamento.txt_Cliente.Text
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_Notas_Faturamento_NFSe_RPS", "frm_Notas_Faturamento_NFSe", "frm_Notas_Faturamento_NFSe_Fatura"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Notas_Faturamento_NFSe.txt_Cliente.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_Notas_Faturamento_Dinamico_RPS"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    ' The CD_CLIENTE cell is concatenated as-is, without Val. If the grid has no
                    ' CurrentRow, accessing Cells throws and the Catch below reports it.
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value, "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_NFSe"
                    ' When no recipient is filled in, the field is enabled so it can be typed in
                    ' before or during the multiple send.
                    If Trim(Me.txt_Destinatario.Text) = "" Then
                        Me.txt_Destinatario.Enabled = True
                    End If
                    ' ContadorColunas is passed here, while the other multi-client branches pass
                    ' 0.
                    Call Enviar_Multiplos_Email(ContadorColunas)
                Case "frm_Financeiro_Titulos_AReceber"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Financeiro_Titulos_AReceber.txt_Cliente.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_Notas_Faturamento"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_Financeiro_Boletos_NFV"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    ' Despite the status text, no lookup happens here, and the recipient textbox
                    ' is passed directly.
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, txt_Destinatario.Text, True, 0)
                Case "frm_Financeiro_Boletos_NFSe"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, txt_Destinatario.Text, True, 0)
                Case "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento_Cancelamento", "frm_Notas_Faturamento_Carta_Correcao"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_Outras_Notas_Danfe", "frm_Outras_Notas_Cancelamento", "frm_Outras_Notas_Carta_Correcao"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Outras_Notas.txt_Entidade.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_NFE_Manifesto_Destinatario", "frm_NFE_Manifesto_Destinatario_Importacao"
                    st_Status.Text = "Aguarde... Buscando Nome do Fornecedor."
                    Call Application.DoEvents()
                    ' The name comes from the supplier field of frm_NotaFiscal_Entrada, not from
                    ' the manifest form itself.
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_NotaFiscal_Entrada.txt_Fornecedor.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_Notas_Faturamento_Dinamico_Danfe", "frm_Notas_Faturamento_Dinamico_NFSe", "frm_Notas_Faturamento_Dinamico_NF", "frm_Notas_Faturamento_Dinamico_NFS"
                    If Trim(Me.txt_Destinatario.Text) = "" Then
                        Me.txt_Destinatario.Enabled = True
                    End If
                    ' When Qtde_Cliente_NF is above 1, several clients are involved and the
                    ' multiple sender takes over. Only the single-client path validates the fields
                    ' here.
                    If Qtde_Cliente_NF > 1 Then
                        Call Enviar_Multiplos_Email(0)
                    Else
                        If Not ValidaCamposEmail() Then
                            Exit Sub
                        End If
                        ' Tem_Itens_Selecionados checks the X_TRANSMITIR column first, so the loop
                        ' runs only when at least one row is marked.
                        If Tem_Itens_Selecionados(frm_Notas_Faturamento_Dinamico.dgv_Nota, frm_Notas_Faturamento_Dinamico.Ds_Nota, "X_TRANSMITIR") Then
                            If frm_Notas_Faturamento_Dinamico.dgv_Nota.RowCount > 0 Then
                                For I = 0 To frm_Notas_Faturamento_Dinamico.dgv_Nota.RowCount - 1

                                    ' DBNull cells are skipped, because testing one directly as a
                                    ' Boolean would throw.
                                    If Not IsDBNull(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(I).Cells("X_TRANSMITIR").Value) Then
                                        If frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(I).Cells("X_TRANSMITIR").Value Then
                                            Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, CStr(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(I).Cells("DS_CLIENTE").Value), False, 0)
                                            ' Exit For stops after the first marked row, so one
                                            ' e-mail goes out. For example, with rows 0, 1 and 2
                                            ' marked False, True, True, the send uses row 1's
                                            ' DS_CLIENTE only.
                                            Exit For
                                        End If
                                    End If

                                Next
                            End If
                        End If

                    End If
                Case "frm_Outras_Notas_Dinamico_Danfe"
                    ' With a single client, the name comes from the grid's current row rather than
                    ' from a marked row.
                    If Qtde_Cliente_NF > 1 Then
                        Call Enviar_Multiplos_Email(0)
                        Exit Sub
                    End If
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, CStr(frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("DS_CLIENTE").Value), True, 0)
                Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe"
                    If Qtde_Cliente_NF > 1 Then
                        Call Enviar_Multiplos_Email(0)
                        Exit Sub
                    End If
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, CStr(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("DS_CLIENTE").Value), True, 0)
                Case "frm_Pedidos_Faturamento_Agrupado_Danfe"
                    If Qtde_Cliente_NF > 1 Then
                        Call Enviar_Multiplos_Email(0)
                    Else
                        ' Unlike the Dinamico branch, this loop does not stop early. It calls
                        ' Envia_Email once for every row whose X_IMPRIMIR is 1, so rows marked 1,
                        ' 0, 1 produce two sends with their own DS_CLIENTE_NOTA.
                        If frm_Pedidos_Faturamento_Agrupado.dgv_Nota.RowCount > 0 Then
                            For I = 0 To frm_Pedidos_Faturamento_Agrupado.dgv_Nota.RowCount - 1
                                If Not IsDBNull(frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(I).Cells("X_IMPRIMIR").Value) Then
                                    If frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(I).Cells("X_IMPRIMIR").Value = 1 Then
                                        Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, CStr(frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(I).Cells("DS_CLIENTE_NOTA").Value), True, 0)
                                    End If
                                End If
                            Next
                        End If
                    End If
                ' Generic send, resend and collective-boleto tags pass the recipient textbox as
                ' typed, with no lookup.
                Case "enviar_Email"
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, txt_Destinatario.Text, True, 0)
                Case "frm_Ordem_Servico", "frm_Ordem_Servico_Simplificado"
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, txt_Destinatario.Text, True, 0)
                Case "frm_Orcamentos", "frm_Orcamentos_DAV"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Orcamentos.txt_Cliente.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_Orcamentos_Balcao", "frm_Orcamentos_Balcao_DAV"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Orcamentos_Balcao.txt_Cliente.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_Pedidos", "frm_Pedidos_Modelo3", "frm_Pedidos_Modelo2", "frm_Pedidos_PD_Ordem_Producao", "frm_Pedidos_PD_Interno", "frm_Pedidos_Romaneio"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Pedidos.txt_Cliente.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_Pedidos_Balcao", "frm_Pedidos_Balcao_Modelo3", "frm_Pedidos_Balcao_Modelo2", "frm_Pedidos_Balcao_PD_Ordem_Producao", "frm_Pedidos_Balcao_PD_Interno", "frm_Pedidos_Balcao_Romaneio"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Pedidos_Balcao.txt_Cliente.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "frm_Pedidos_Rapido", "frm_Pedidos_Rapido_Modelo3", "frm_Pedidos_Rapido_Modelo2", "frm_Pedidos_Rapido_PD_Ordem_Producao", "frm_Pedidos_Rapido_PD_Interno", "frm_Pedidos_Rapido_Romaneio"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Pedidos_Rapido.txt_Cliente.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "enviar_Email_Boletos_Coletivos"
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, txt_Destinatario.Text, True, 0)
                Case "frm_Compras_Ordem_Compra"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    Status = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Compras_Ordem_Compra.txt_Fornecedor.Text), "", "")
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
                Case "reenviar_Email"
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, txt_Destinatario.Text, True, 0)
                Case "frm_Financeiro_Agrupamento_Fatura"
                    ' The status text mentions fetching the client e-mail, but the value sent is
                    ' whatever is already in txt_Destinatario.
                    st_Status.Text = "Aguarde... Buscando E-mail do Cliente."
                    Call Application.DoEvents()
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, txt_Destinatario.Text, True, 0)
                Case "frm_Compras_Cotacao"
                    st_Status.Text = "Aguarde... Buscando Nome da Entidade."
                    Call Application.DoEvents()
                    ' Status is not assigned in this branch, so Envia_Email receives the initial
                    ' value from before the Select.
                    Call Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, Status, True, 0)
            End Select
        Catch ex As Exception

            ' The error text appends the method name, obtained through reflection, so Trata_Erros
            ' can tell which routine failed. Me.Name identifies the form.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

End Class
