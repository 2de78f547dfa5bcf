' Partial form class holding the financial, status, cancellation and linking helpers for the
' service-invoice billing form. These helpers share the connection CnBanco and report progress in
' frm_Principal.st_Status. Most of them read the launch code from lbl_Cod, while
' Cancela_Relacionamentos receives it as text. Get_Cotacao_Moeda fills the quotation field and
' Documento_Status reads the invoice status. The cancellation helpers store a reason through a
' picker dialog, remove financial entries through the financial business class, and set cancelled
' statuses on linked orders, quotes and service orders. Errors are mostly passed to Trata_Erros,
' so callers get a default return value rather than an exception, except in
' GravarMotivoCancelamento, which has no handler.
Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

#Region "FINANCEIRO"

    ''' <summary>
    ''' Fills txt_VlCotacao with the newest positive quotation for the currency code in txt_Moeda. A
    ''' non-numeric currency or an invalid emission date leaves the field untouched. The emission
    ''' date is only validated here and plays no part in choosing the quotation. Formata_Campos runs
    ''' both before the lookup and after the value is written.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()

        Try

            ' The currency text is concatenated straight into both filters, so this numeric check
            ' is what keeps the SQL well formed.
            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub

            If Not IsDate(txt_DtEmissao.Text) Then Exit Sub

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."

            ' Lets the status bar repaint before the database calls block the UI thread.
            Application.DoEvents()

            ' The count and the fetch below skip rows with VL_COTACAO of 0; the fetch takes the
            ' newest positive quotation by DT_COTACAO.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & "  ") > 0 Then
                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            Else
                ' With no positive quotation, the value falls back to 1. For example, a currency
                ' whose only rows hold 0 gets 1 here.
                txt_VlCotacao.Text = 1
            End If

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On failure, the status bar keeps its "Aguarde..." text because the "Pronto." line is
            ' never reached.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "STATUS"

    ''' <summary>
    ''' Returns CD_STATUS of the invoice whose CD_LANCAMENTO is in lbl_Cod. A non-numeric code exits
    ''' early and yields the Byte default 0, and so does any error, after Trata_Erros. A result of 0
    ''' therefore means either a stored status 0 or no readable status.
    ''' </summary>
    Private Function Documento_Status() As Byte

        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Function

            Dim Status As Byte = 0

            ' A client-side cursor is set before Abrir_RecordSet opens the query on the shared
            ' connection.
            Dim rc_Pesq As New ADODB.Recordset : Dim Str_Sql As String = ""
            With rc_Pesq
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Str_Sql = "SELECT CD_STATUS FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")" : Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc_Pesq, Str_Sql) : Str_Sql = String.Empty
            ' Only the first row is read. A value that cannot convert to Byte, such as a null,
            ' raises and ends in the Catch with 0.
            Status = rc_Pesq.Fields("CD_STATUS").Value

            rc_Pesq.Close()
            rc_Pesq = Nothing

            Return Status

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

#End Region

#Region "CANCELAMENTO"

    ''' <summary>
    ''' Opens the cancellation-reason picker after setting frm_Nome to this form's name. The chosen
    ''' text comes back through the shared Ds_Motivo_Cancelamento. Reasons under 15 characters,
    ''' including an empty one, warn and write nothing. There is no Try here, so database or
    ''' conversion errors reach the caller.
    ''' </summary>
    Private Sub GravarMotivoCancelamento()

        frm_Nome = Me.Name

        Call Centra_Pesquisa_Sem_Maximizar(frm_PesqNFe_Motivos_Cancelamento)

        If Len(Ds_Motivo_Cancelamento) < 15 Then
            MsgBox("O Motivo Deve Conter no Mínimo 15 Caracteres!", vbExclamation, My.Application.Info.Title)
            Exit Sub
        End If

        frm_Principal.st_Status.Text = "Aguarde... Gravando Motivo do Cancelamento ."

        Application.DoEvents()

        Dim Cmd As New ADODB.Command
        With Cmd
            .ActiveConnection = CnBanco
            .CommandText = "UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_MOTIVO_CANCELAMENTO = ? WHERE CD_LANCAMENTO = ?"
            ' Both values are bound as ADO parameters rather than concatenated. The text
            ' parameter's size is the reason's own length.
            .Parameters.Append(.CreateParameter("DS_MOTIVO_CANCELAMENTO", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Len(Ds_Motivo_Cancelamento), Ds_Motivo_Cancelamento))
            ' CInt raises when lbl_Cod is not numeric, and that exception propagates since this
            ' method has no handler.
            .Parameters.Append(.CreateParameter("CD_LANCAMENTO", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(lbl_Cod.Text)))
            .Execute()
        End With

    End Sub

    ''' <summary>
    ''' Builds the financial business object for the invoice code and asks it to delete the
    ''' invoice's financial entries. Returns True only when that succeeds.
    ''' </summary>
    Private Function ExcluirFinanceiro() As Boolean

        Try

            Dim regexp As New Mivorio.Empresarial.Negocios.Financeiro.FinanceiroNotaFiscalServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, CType(lbl_Cod.Text, Integer))

            regexp.ExcluirLancamentosFinanceiro()

            Return True

        Catch ex As Mivorio.Empresarial.Entities.Excecoes.TituloBaixadoExcecao

            MsgBox(ex.Message, vbExclamation, "Mivorio Empresarial")

            Return False

        Catch ex As Exception

            MsgBox(ex.Message, vbExclamation, My.Application.Info.Title)

            ' Only the general branch sets this status text, and it returns False just like the
            ' specific branch.
            frm_Principal.st_Status.Text = "Titulo Já Baixado pelo Financeiro."

            Return False

        End Try


    End Function

#End Region

#Region "CONTROLES"

    ''' <summary>
    ''' Reads the order, quote and service-order codes stored on the invoice. Each link that is
    ''' present gets a new status, and for quotes and service orders DeletarKardexLancamento removes
    ''' their entries. Links are followed one more step: order to quote and service order, quote to
    ''' order and service order, and service order to quote. Orders take the status row flagged
    ''' X_PERDIDO, while quotes and service orders take the fixed code 4. A service order is changed
    ''' only when OsTemOutraNotaEmitida reports no other issued invoice for it.
    ''' </summary>
    Private Sub Cancela_Relacionamentos(ByVal Cod_Lancamento As String, ByVal Origem As Long)

        Try

            Dim rc_Cancela As New ADODB.Recordset : Dim Str_Sql As String = ""
            With rc_Cancela
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' CLng makes a non-numeric code raise, and the Catch handles it before any update
            ' runs.
            Str_Sql = "SELECT CD_PEDIDO, CD_ORCAMENTO, CD_ORDEM_SERVICO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & CLng(Cod_Lancamento) & ")" : Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc_Cancela, Str_Sql) : Str_Sql = String.Empty

            ' An invoice row that is not found skips every update and goes straight to closing the
            ' recordset.
            If rc_Cancela.RecordCount > 0 Then

                '--------------------------------------------------------
                ' ATUALIZAÇÃO DA TABELA DE STATUS PARA CANCELADO

                frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Cancelamento de Pedidos."
                Application.DoEvents()
                ' Looked up once and reused for both order updates. When the result is not
                ' numeric, the direct order path warns and skips its update, while the
                ' quote-to-order path skips silently.
                Dim Cd_Status As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_PERDIDO = 1", "", "")

                Dim Cd_Pedido_Associado As String = ""
                Dim Cd_Orcamento_Associado As String = ""
                Dim Cd_OS_Associado As String = ""

                ' IsNumeric is False for a null field, so an invoice without a linked order skips
                ' this whole block.
                If IsNumeric(rc_Cancela.Fields("CD_PEDIDO").Value) Then

                    If IsNumeric(Cd_Status) Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido: " & rc_Cancela.Fields("CD_PEDIDO").Value : Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & Cd_Status & " WHERE CD_PEDIDO = " & rc_Cancela.Fields("CD_PEDIDO").Value)
                    Else
                        MsgBox("O Pedido Nr.: " & rc_Cancela.Fields("CD_PEDIDO").Value & " não pode ser Cancelado!" & vbNewLine & "Não Existe Status de Cancelamento de Pedidos!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If

                    '--------------------------------------------------
                    ' ATUALIZAÇÃO DA TABELA PEDIDO

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado Pedido: " & rc_Cancela.Fields("CD_PEDIDO").Value & "." : Application.DoEvents()
                    Cd_Orcamento_Associado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORCAMENTO", "TBL_PEDIDOS", "CD_PEDIDO = " & rc_Cancela.Fields("CD_PEDIDO").Value, "", "")

                    If IsNumeric(Cd_Orcamento_Associado) Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento: " & Cd_Orcamento_Associado : Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4 WHERE CD_ORCAMENTO = " & Cd_Orcamento_Associado)

                        Call DeletarKardexLancamento(ORIGEM_ORCAMENTO, Cd_Orcamento_Associado)

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe OS Vinculado Pedido: " & rc_Cancela.Fields("CD_PEDIDO").Value & "." : Application.DoEvents()
                    Cd_OS_Associado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORDEM_SERVICO", "TBL_PEDIDOS", "CD_PEDIDO = " & rc_Cancela.Fields("CD_PEDIDO").Value, "", "")

                    ' AndAlso keeps CInt and OsTemOutraNotaEmitida from running when the
                    ' service-order code is not numeric.
                    If IsNumeric(Cd_OS_Associado) AndAlso Not OsTemOutraNotaEmitida(CInt(Cd_OS_Associado)) Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Serviço: " & Cd_OS_Associado : Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & Cd_OS_Associado)

                        Call DeletarKardexLancamento(ORIGEM_ORDEM_SERVICO, Cd_OS_Associado)

                    End If

                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado." : Application.DoEvents()

                '--------------------------------------------------
                ' ATUALIZAÇÃO DA TABELA ORÇAMENTO

                If IsNumeric(rc_Cancela.Fields("CD_ORCAMENTO").Value) Then

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento: " & rc_Cancela.Fields("CD_ORCAMENTO").Value : Application.DoEvents()
                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4 WHERE CD_ORCAMENTO = " & rc_Cancela.Fields("CD_ORCAMENTO").Value)

                    Call DeletarKardexLancamento(ORIGEM_ORCAMENTO, rc_Cancela.Fields("CD_ORCAMENTO").Value)

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Pedido Vinculado Orçamento: " & rc_Cancela.Fields("CD_ORCAMENTO").Value & "." : Application.DoEvents()
                    Cd_Pedido_Associado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PEDIDO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & rc_Cancela.Fields("CD_ORCAMENTO").Value, "", "")

                    ' Both the linked order code and the cancellation status must be numeric for
                    ' this update to run.
                    If IsNumeric(Cd_Pedido_Associado) AndAlso IsNumeric(Cd_Status) Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido: " & Cd_Pedido_Associado : Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & Cd_Status & " WHERE CD_PEDIDO = " & Cd_Pedido_Associado)

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe OS Vinculado Orçamento: " & rc_Cancela.Fields("CD_ORCAMENTO").Value & "." : Application.DoEvents()
                    Cd_OS_Associado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORDEM_SERVICO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & rc_Cancela.Fields("CD_ORCAMENTO").Value, "", "")

                    If IsNumeric(Cd_OS_Associado) Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Serviço: " & Cd_OS_Associado : Application.DoEvents()

                        ' Here the status message is shown even when the service order is left
                        ' unchanged because another invoice exists.
                        If Not OsTemOutraNotaEmitida(CInt(Cd_OS_Associado)) Then

                            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & Cd_OS_Associado)

                            Call DeletarKardexLancamento(ORIGEM_ORDEM_SERVICO, Cd_OS_Associado)

                        End If

                    End If

                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe OS Vinculado." : Application.DoEvents()

                '--------------------------------------------------
                ' ATUALIZAÇÃO DA TABELA DE OS

                If IsNumeric(rc_Cancela.Fields("CD_ORDEM_SERVICO").Value) Then

                    ' The kardex removal is tied to the status change, so both are skipped when
                    ' the service order has another issued invoice.
                    If Not OsTemOutraNotaEmitida(CInt(rc_Cancela.Fields("CD_ORDEM_SERVICO").Value)) Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Serviço: " & rc_Cancela.Fields("CD_ORDEM_SERVICO").Value : Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & rc_Cancela.Fields("CD_ORDEM_SERVICO").Value)

                        Call DeletarKardexLancamento(ORIGEM_ORDEM_SERVICO, rc_Cancela.Fields("CD_ORDEM_SERVICO").Value)

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado OS: " & rc_Cancela.Fields("CD_ORDEM_SERVICO").Value & "." : Application.DoEvents()
                    ' The quote linked to the service order is updated regardless of whether the
                    ' service order itself was changed above.
                    Cd_Orcamento_Associado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORCAMENTO", "TBL_ORDEM_SERVICO", "CD_ORDEM = " & rc_Cancela.Fields("CD_ORDEM_SERVICO").Value, "", "")

                    If IsNumeric(Cd_Orcamento_Associado) Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento: " & Cd_Orcamento_Associado : Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4 WHERE CD_ORCAMENTO = " & Cd_Orcamento_Associado)

                        Call DeletarKardexLancamento(ORIGEM_ORCAMENTO, Cd_Orcamento_Associado)

                    End If

                End If

            End If
            rc_Cancela.Close()
            rc_Cancela = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the chosen value is zero or negative. The services value is checked by
    ''' default, and the invoice total when X_Validar_Total is True. For example, "0,00" gives True
    ''' and "150,00" gives False. Text that CDbl cannot convert, such as an empty field, raises and
    ''' is logged by Trata_Erros, after which the function returns the Boolean default False.
    ''' </summary>
    Private Function Verifica_Itens(Optional ByVal X_Validar_Total As Boolean = False) As Boolean

        Try

            Dim ValorServicos As String = ""

            If X_Validar_Total = True Then
                ValorServicos = ed_VlTotalNF.Text
            Else
                ValorServicos = ed_VlServicos.Text
            End If

            If CDbl(ValorServicos) <= 0.00 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Function

#End Region

End Class
