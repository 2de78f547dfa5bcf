' Turns a quote that has imported service lines into a sales order, and copies its payment
' schedule onto the order or invoice that was generated. Gera_Pedidos_Servicos reads the current
' user's rows in TMP_IMPORTAR_LANCAMENTOS. From them it inserts an order header and its service
' items, marks each source service order, and stores the new order number in the shared
' Codigo_Pesquisado. CopiarPagamentosPedidoGerado then reads that value to decide which targets
' get the quote's installments, so it must run after order generation. The other functions are
' small lookups of state code, NFC-e billing mode and POS receipt number, keyed by the quote code
' or status shown on the form.
Imports System.Management
Imports System.Reflection
Imports System.Windows.Forms
Imports ADODB
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities.Cadastros.Comum
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the receivable installments of the quote in txt_Codigo onto codigoNota as due-date
    ''' payments, and also onto the generated order when there is one.
    ''' </summary>
    Private Sub CopiarPagamentosPedidoGerado(codigoNota As Integer)
        Dim servico = New PagamentoLancamentoServico(OrigemPagamento.ParcelaOrcamento, Enumeradores.TipoPagamento.Receber, CInt(txt_Codigo.Text))
        ' Codigo_Pesquisado is set by Gera_Pedidos_Servicos, to 0 when no order was created. If it
        ' is 12 and codigoNota is 40, both 40 and 12 receive copies. If it is 0 or equals
        ' codigoNota, only codigoNota does, so nothing is copied twice.
        If Codigo_Pesquisado > 0 AndAlso codigoNota <> Codigo_Pesquisado Then
            servico.CopiarPagamentos(OrigemPagamento.Vencimento, codigoNota, False)
            servico.CopiarPagamentos(OrigemPagamento.Vencimento, CInt(Codigo_Pesquisado), False)
        Else
            servico.CopiarPagamentos(OrigemPagamento.Vencimento, codigoNota, False)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to import or the order was built. It returns False for a
    ''' non-numeric quote code, a service with no stock nature configured, or any exception, because
    ''' the Catch falls through to the default value.
    ''' </summary>
    Private Function Gera_Pedidos_Servicos() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Return False
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviço a Importar."
            Application.DoEvents()

            ' With no service rows for this user, Codigo_Pesquisado is cleared so
            ' CopiarPagamentosPedidoGerado copies payments only to the note.
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "X_SERVICO = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                Codigo_Pesquisado = 0

                Return True
            End If

            Dim Cd_Cme_Duf As String = 0
            Dim Cd_Cme_Fuf As String = 0
            Dim Ds_Cme_Fuf As String = 0

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Non-service rows of this user are removed, so the loop below normally sees only rows
            ' with X_SERVICO set.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE X_SERVICO = 0 AND CD_USUARIO = " & Codigo_Usuario)

            Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Buscando Fluxograma para Faturamento do Pedido."
            Application.DoEvents()

            Dim Status_Padrao_Fluxograma As String = ""

            '----------------------------------------------------------------------------------------------------
            'BUSCANDO STATUS DO FLUXOGRAMA EMPRESA
            '----------------------------------------------------------------------------------------------------
            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then

                frm_Principal.st_Status.Text = "Buscando Status Padrão Fluxograma do Pedido."
                Application.DoEvents()

                ' The company's flowchart item 1 gives the starting status. Without a flowchart,
                ' the status comes from the first TBL_STATUS_GLOBAL row with a positive code that
                ' the lookup returns.
                Status_Padrao_Fluxograma = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = 1", "", "")

            Else

                frm_Principal.st_Status.Text = "Buscando Status."
                Application.DoEvents()

                Status_Padrao_Fluxograma = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "CD_STATUS > 0", "", "")

            End If

            ' A missing or non-numeric status falls back to 1, because the value is spliced
            ' unquoted into the INSERT below.
            If Not IsNumeric(Status_Padrao_Fluxograma) Then
                Status_Padrao_Fluxograma = "1"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Pedido - Serviços."
            Application.DoEvents()

            ' The header is copied from the quote view with origin 18, fixed texts 'Inclusos' and
            ' '10 Dias', quotation value 0, and the current user as creator and last updater.
            CnBanco.Execute("INSERT INTO dbo.TBL_PEDIDOS(CD_EMPRESA, CD_FILIAL,     CD_STATUS,      CD_ORIGEM_DADOS, CD_CLIENTE,  CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR,     CD_USUARIO,              CD_USUARIOAT,        DS_IMPOSTOS, DS_OBS, DS_VALIDADE, DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, DS_ATENCAO, VL_TOTAL, NR_ITENS, VL_COTACAO, VL_SERVICOS, VL_MATERIAIS, CD_ORCAMENTO) " &
                             "SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & " CD_EMPRESA, CD_FILIAL, " & Status_Padrao_Fluxograma & ", 18,              CD_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR, " & Codigo_Usuario & " , " & Codigo_Usuario & ", 'Inclusos',   DS_OBS, '10 Dias',   DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, DS_ATENCAO, VL_TOTAL, NR_ITENS, 0,          VL_SERVICOS, VL_MATERIAIS, CD_ORCAMENTO FROM dbo.SEL_ORCAMENTOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde Gerando Itens."
            Application.DoEvents()

            ' The new order number is taken from the identity of TBL_PEDIDOS right after the
            ' insert. No other insert into that table may happen in between.
            Dim Numero_Pedido_Gerado As Long = Busca_Identity("DBO.TBL_PEDIDOS")
            Dim Codigo_Importacao_Auxiliar As String = ""

            If IsNumeric(Numero_Pedido_Gerado) Then

                Dim RecordSet_Servicos As New Recordset

                With RecordSet_Servicos
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim RecordSet_CME As New Recordset

                With RecordSet_CME
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Ordering by CD_IMPORTACAO groups rows from the same service order together. The
                ' change check further down relies on this to handle each order once.
                Dim Ds_Select As String = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO" &
                                          " FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                          "WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet_Servicos, Ds_Select)

                Ds_Select = String.Empty

                If RecordSet_Servicos.RecordCount > 0 Then

                    Dim Numero_Item_Pedido_Gerado As Integer = 1

                    RecordSet_Servicos.MoveFirst()

                    Dim Cd_Cme_Duf_Pedido As String = ""
                    Dim Ds_Cme_Duf As String = ""
                    Dim Ds_Estado_Cliente As String = ""
                    Dim Ds_Estado_Filial As String = ""

                    ' The client's state is the last two characters of the client label. For
                    ' example "... - SP" gives "SP". It is compared with the branch state shown in
                    ' the main status bar.
                    Ds_Estado_Cliente = Microsoft.VisualBasic.Right(Me.lbl_Cliente.Text, 2)
                    Ds_Estado_Filial = frm_Principal.st_UF.Text

                    While Not RecordSet_Servicos.EOF

                        If RecordSet_Servicos.Fields("X_SERVICO").Value = True Then

                            With RecordSet_CME
                                If .State = 1 Then
                                    .Close()
                                End If
                            End With

                            'Correção busca CME
                            Ds_Select = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF" &
                                        " FROM DBO.SEL_MATERIAIS " &
                                        "WHERE (CD_MATERIAL = " & RecordSet_Servicos.Fields("CD_MATERIAL").Value & ")"

                            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet_CME, Ds_Select)

                            Ds_Select = String.Empty

                            ' Same state selects the in-state nature (DUF columns); a different
                            ' state selects the out-of-state one (FUF columns). Null columns
                            ' become empty strings.
                            If Ds_Estado_Cliente = Ds_Estado_Filial Then

                                If Not IsDBNull(RecordSet_CME.Fields("CD_CME_DUF").Value) Then
                                    Cd_Cme_Duf_Pedido = RecordSet_CME.Fields("CD_CME_DUF").Value
                                Else
                                    Cd_Cme_Duf_Pedido = ""
                                End If

                                If Not IsDBNull(RecordSet_CME.Fields("DS_CME_DUF").Value) Then
                                    Ds_Cme_Duf = RecordSet_CME.Fields("DS_CME_DUF").Value
                                Else
                                    Ds_Cme_Duf = ""
                                End If

                            Else

                                If Not IsDBNull(RecordSet_CME.Fields("CD_CME_FUF").Value) Then
                                    Cd_Cme_Duf_Pedido = RecordSet_CME.Fields("CD_CME_FUF").Value
                                Else
                                    Cd_Cme_Duf_Pedido = ""
                                End If

                                If Not IsDBNull(RecordSet_CME.Fields("DS_CME_FUF").Value) Then
                                    Ds_Cme_Duf = RecordSet_CME.Fields("DS_CME_FUF").Value
                                Else
                                    Ds_Cme_Duf = ""
                                End If

                            End If

                            With RecordSet_CME
                                .Close()
                            End With

                            ' An empty or non-numeric nature code stops the whole import with a
                            ' warning naming the service. Its code is later written unquoted into
                            ' SQL.
                            If Not IsNumeric(Cd_Cme_Duf_Pedido) Then

                                MsgBox("Natureza do Estoque do Serviço: " & RecordSet_Servicos.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                RecordSet_Servicos.Close()
                                RecordSet_Servicos = Nothing

                                Return False

                            End If

                        End If

                        If IsNumeric(RecordSet_Servicos.Fields("CD_IMPORTACAO").Value) Then

                            Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & RecordSet_Servicos.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & RecordSet_Servicos.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                            ' Both branches reset the INSS, IRRF and CSLL rates to "0,00" before
                            ' Get_Aliquota_Impostos is called for the item.
                            Aliquota_INSS = "0,00"

                            Aliquota_IRRF = "0,00"

                            Aliquota_CSLL = "0,00"

                        Else

                            Aliquota_INSS = "0,00"

                            Aliquota_IRRF = "0,00"

                            Aliquota_CSLL = "0,00"

                        End If

                        If RecordSet_Servicos.Fields("X_SERVICO").Value = True Then

                            ' Rate lookup for this item's nature and material. It runs before the
                            ' INSERT, which reads Aliquota_IRRF, Aliquota_INSS and Aliquota_CSLL.
                            Call Get_Aliquota_Impostos(Cd_Cme_Duf_Pedido, RecordSet_Servicos.Fields("CD_MATERIAL").Value)

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                            Application.DoEvents()

                            ' Each rate is converted with CDbl and its comma turned into a dot so
                            ' SQL Server reads a decimal literal, e.g. 2,5 becomes 2.5. The nature
                            ' description has its quotes doubled, the ISS base equals the line
                            ' total, and the item is picked by user and CD_ITEM.
                            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_SERVICOS (CD_PEDIDO,              CD_ITEM,                 CD_VENDEDOR,              CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS,     AL_IRRF,                                        AL_INSS,                                        AL_CSLL,                                    DS_SERVICO,  DS_UNIDADE, PR_COMISSAO, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" &
                                            "SELECT                            " & Numero_Pedido_Gerado & ", " & Numero_Item_Pedido_Gerado & ", " & CLng(txt_Vendedor.Text) & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_Cme_Duf_Pedido & ", '" & Replace(Ds_Cme_Duf, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL,    AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", DS_MATERIAL, DS_UNIDADE, PR_COMISSAO, DS_OBS,                GETDATE() FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & RecordSet_Servicos.Fields("CD_ITEM").Value & "")

                            ' Item numbers are dense from 1 and count only inserted service lines,
                            ' whatever CD_ITEM the source rows carry.
                            Numero_Item_Pedido_Gerado = Numero_Item_Pedido_Gerado + 1

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos."
                            Application.DoEvents()

                            ' The counter has already advanced, so subtracting 1 gives the item
                            ' just inserted. With the third service, items 1 and 2 exist and 3 is
                            ' the one whose taxes are recalculated.
                            CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_PEDIDOS_SERVICOS " & Numero_Pedido_Gerado & ", " & (Numero_Item_Pedido_Gerado - 1) & ", " & Cd_Cme_Duf_Pedido & ", " & RecordSet_Servicos.Fields("CD_MATERIAL").Value)

                        End If

                        If IsNumeric(RecordSet_Servicos.Fields("CD_IMPORTACAO").Value) Then
                            ' A new import code is handled once. For codes 7, 7, 9, service orders
                            ' 7 and 9 each get status 2 and an MD5 record, and the order notes
                            ' gain " 7 " then " 9 ".
                            If Codigo_Importacao_Auxiliar <> RecordSet_Servicos.Fields("CD_IMPORTACAO").Value.ToString() Then

                                Codigo_Importacao_Auxiliar = RecordSet_Servicos.Fields("CD_IMPORTACAO").Value


                                frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                Application.DoEvents()

                                CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & Codigo_Importacao_Auxiliar)

                                ' Somente para ajudar na geração de MD5 HASH
                                GravarMD5(String.Format("CD_ORDEM = {0}", Codigo_Importacao_Auxiliar), "TBL_ORDEM_SERVICO", "")

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()

                                CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET DS_OBS = DS_OBS + ' " & Codigo_Importacao_Auxiliar & " ' WHERE CD_PEDIDO = " & Numero_Pedido_Gerado)

                            End If
                        End If

                        Application.DoEvents()

                        RecordSet_Servicos.MoveNext()

                    End While

                End If

                RecordSet_Servicos.Close()
                RecordSet_Servicos = Nothing

                RecordSet_CME = Nothing

            End If

            ' The cost allocation runs for the generated order after all items are in place. It is
            ' also reached when the identity check was skipped.
            CnBanco.Execute("EXEC SP_RATEIO_CUSTO_PEDIDOS " & Numero_Pedido_Gerado)

            ' The generated order number is published for CopiarPagamentosPedidoGerado to use as
            ' the second copy target.
            Codigo_Pesquisado = Numero_Pedido_Gerado

            Return True

        Catch ex As System.Exception

            ' After logging, execution leaves the Try and the function returns its default False.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Returns the client's state for a quote from the first row of the view. Any failure returns
    ''' an empty string after logging, such as a missing row or a value that does not convert to
    ''' String.
    ''' </summary>
    Private Function Busca_UF_Cliente_Orcamentos(Cd_Lancamento As Long) As String

        Try

            Dim RecordSet As New Recordset

            Dim Ds_Select As String = ""

            With RecordSet
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            '----------------------------------------------------------------------------------------------------
            Ds_Select = "SELECT DS_UF " &
                        "FROM DBO.SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS WHERE (CD_ORCAMENTO = " & Cd_Lancamento & ")"

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, Ds_Select)

            Ds_Select = String.Empty

            ' Only the first row is read; further rows for the same quote are ignored.
            Busca_UF_Cliente_Orcamentos = RecordSet.Fields("DS_UF").Value

            RecordSet.Close()

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Same as the client version but reads the branch's state view; errors return an empty string
    ''' after logging.
    ''' </summary>
    Private Function Busca_UF_Filial_Orcamentos(Cd_Lancamento As Long) As String

        Try

            Dim RecordSet As New Recordset

            Dim Ds_Select As String = ""

            With RecordSet
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            '----------------------------------------------------------------------------------------------------
            Ds_Select = "SELECT DS_UF " &
                        "FROM DBO.SEL_PESQUISA_UF_FILIAL_ORCAMENTOS WHERE (CD_ORCAMENTO = " & Cd_Lancamento & ")"

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, Ds_Select)

            Ds_Select = String.Empty

            ' The recordset is not closed on the error path, only on success.
            Busca_UF_Filial_Orcamentos = RecordSet.Fields("DS_UF").Value

            RecordSet.Close()

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & _
                        MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

            Return ""

        End Try

    End Function

    Private Function ObterFormaFaturamentoNfce() As FormaFaturamentoNfce
        ' Reads the NFC-e billing mode set on the service-order status in txt_Status_Situacao.
        ' Non-numeric text becomes status 0, and ProdutosServicos is passed as the fallback value.
        Return retornarValorConsulta(Of FormaFaturamentoNfce)(String.Format("SELECT NR_TIPO_FATURAMENTO_NFCE FROM TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {0}", ToInteger(txt_Status_Situacao.Text, 0)), FormaFaturamentoNfce.ProdutosServicos, False)
    End Function

    Private Function ObterNumeroCupomFiscalOrcamentoImportadoPdv() As Integer
        ' Looks up the fiscal receipt number of the POS sale whose DAV code is this quote.
        ' Non-numeric text becomes 0, and 0 is also the fallback value passed.
        Return retornarValorConsulta(Of Integer)(String.Format("SELECT NR_CUPOM_FISCAL FROM TBL_PDV WHERE CD_DAV = {0}", ToInteger(txt_Codigo.Text, 0)), 0, False)
    End Function

End Class
