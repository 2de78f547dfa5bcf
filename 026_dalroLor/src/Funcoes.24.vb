' Checks whether a seller's discounts on an order or a quote stay within the seller's cash and
' term limits, and stores a generated DANFE PDF as binary data in an auxiliary table. Both
' functions use the shared ADODB connection ConexaoBd.CnBanco with client-side recordsets, report
' exceptions through Trata_Erros and call Application.DoEvents so the form keeps responding. The
' discount check reads the seller's limits and the payment type first, then the header row, then
' each item row, and stops at the first excess that has no authoriser. The DANFE routine finds the
' PDF on disk by NFe key or session, then inserts or updates the row for the given lançamento
' code.
Imports System.Data.SqlClient
Imports ADODB
Imports System.IO
Imports System.Data.OleDb
Imports Mivorio.Empresarial.BD.SqlBase

Partial Public Module Funcoes

#Region "vendas"

    ''' <summary>
    ''' Função que verifica o processo de autorizacao do pedido.
    ''' </summary>
    ''' <param name="codigoOrigem">Codigo do orcamento.</param>
    ''' <param name="codigoFomaPagamento">Codigo da forma de pagamento</param>
    ''' <param name="codigoVendedor">Codigo do Vendedor.</param>
    ''' <param name="origem">Especifica se e pedido ou orcamento.</param>
    ''' <returns>Retorna um valor de true ou false.</returns>
    Public Function Verifica_Permissao_Desconto_Vendedor(codigoOrigem As String, codigoFomaPagamento As String, codigoVendedor As String, origem As String) As Boolean
        ' Ok is never changed, so the function returns True whenever no check fails. That includes
        ' zero limits, a missing header row, and an origem that is not exactly "Pedido" or
        ' "Orçamento"; the comparison is accented and case-sensitive.
        Dim Ok As Boolean = True
        Dim rsPedido_Cab As ADODB.Recordset = Nothing
        Dim rsPedido_Item As ADODB.Recordset = Nothing

        Try
            ' The limits are fetched before the numeric checks below. Val turns a non-numeric
            ' seller code into 0, so this lookup runs against CD_ENTIDADE = 0 before the function
            ' refuses. If the returned value cannot be converted, CDec throws, and the Catch
            ' returns False.
            Dim maximoDsctoAVista As Decimal = CDec(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "PR_MAXIMO_DESCONTO_AVISTA", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(Val(codigoVendedor)), "", ""))
            Dim maximoDsctoAPrazo As Decimal = CDec(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "PR_MAXIMO_DESCONTO_APRAZO", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(Val(codigoVendedor)), "", ""))

            ' A non-numeric seller or payment-method code leaves the limit unknown, so the discount
            ' is refused.
            If Not IsNumeric(codigoVendedor) Then
                Return False
            End If

            If Not IsNumeric(codigoFomaPagamento) Then
                Return False
            End If

            If Not IsNumeric(maximoDsctoAVista) Then
                Return Ok
            End If
            If Not IsNumeric(maximoDsctoAPrazo) Then
                Return Ok
            End If

            ' Two zero limits are treated as unrestricted, so any discount is accepted without
            ' reading the order. Example: limits 0 and 0 return True. Limits 5 and 0 go on to the
            ' checks, where a term sale with a discount of 2 and no authoriser fails because 2 >
            ' 0.
            If maximoDsctoAVista = 0 And maximoDsctoAPrazo = 0 Then
                Return Ok
            Else

                Dim Sql As String = ""

                ' Lets pending UI messages run before the database work starts.
                Application.DoEvents()
                rsPedido_Cab = New ADODB.Recordset
                rsPedido_Item = New ADODB.Recordset

                ' Client-side cursors make RecordCount return the real number of rows, which the
                ' RecordCount > 0 tests below depend on.
                rsPedido_Cab.ActiveConnection = ConexaoBd.CnBanco
                rsPedido_Cab.CursorLocation = CursorLocationEnum.adUseClient
                rsPedido_Item.ActiveConnection = ConexaoBd.CnBanco
                rsPedido_Item.CursorLocation = CursorLocationEnum.adUseClient

                ' seleciono o campo que indica se forma de pagamento é a vista ou a prazo.
                Dim codigoFormaPagamentoAprazo As Integer = CInt(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(Val(codigoFomaPagamento)), "", ""))
                'comento que e  pedido
                With rsPedido_Cab
                    If origem = "Pedido" Then
                        ' Only Val's numeric part of the code is placed in the query, so a
                        ' non-numeric code searches for order 0.
                        Sql = "SELECT * FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = " & CLng(Val(codigoOrigem))
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, origem, 0, rsPedido_Cab, Sql)
                        Sql = String.Empty

                        ' If the header query finds no row, every check is skipped and the
                        ' function returns True.
                        If .RecordCount > 0 Then
                            If codigoFormaPagamentoAprazo = 0 Then
                                'esse select acontecer e venda a vista

                                If CDbl(.Fields("PR_DESCONTO").Value) > Convert.ToDouble(maximoDsctoAVista) And .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value.ToString = "" Then
                                    Return False
                                Else
                                    'popular tabela de pedido_item
                                    Sql = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & CLng(Val(codigoOrigem))
                                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, origem, 0, rsPedido_Item, Sql)
                                    Sql = String.Empty

                                    With rsPedido_Item
                                        If .RecordCount > 0 Then
                                            'varro os itens do orçamento procurando desconto proibido
                                            Do While Not .EOF
                                                ' Each item is held to the same limit as the header.
                                                ' The first offending item returns False at once.
                                                If CDbl(.Fields("PR_DESCONTO").Value) > Convert.ToDouble(maximoDsctoAVista) And .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value.ToString = "" Then
                                                    Return False
                                                End If

                                                .MoveNext()
                                            Loop
                                        End If
                                        ' On the normal path the item recordset is closed here;
                                        ' the Finally block also passes it to Fechar_Recordset.
                                        .Close()
                                    End With
                                End If
                            Else
                                ' caso nao seja vendo a vista verificamos pelo campo de desconto para aprazo
                                If CDbl(.Fields("PR_DESCONTO").Value) > Convert.ToDouble(maximoDsctoAPrazo) And .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value.ToString = "" Then
                                    Return False
                                Else
                                    'popular tabela de pedido_item
                                    Sql = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & CLng(Val(codigoOrigem))
                                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, origem, 0, rsPedido_Item, Sql)
                                    Sql = String.Empty

                                    With rsPedido_Item
                                        If .RecordCount > 0 Then
                                            'varro os itens do orçamento procurando desconto proibido
                                            Do While Not .EOF
                                                If CDbl(.Fields("PR_DESCONTO").Value) > Convert.ToDouble(maximoDsctoAPrazo) And .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value.ToString = "" Then
                                                    Return False
                                                End If

                                                .MoveNext()
                                            Loop
                                        End If
                                        .Close()
                                    End With
                                End If
                            End If

                        End If

                    ElseIf origem = "Orçamento" Then

                        ' The quote branch repeats the order logic against TBL_ORCAMENTOS and
                        ' TBL_ORCAMENTOS_ITENS, keyed by CD_ORCAMENTO.
                        Sql = "SELECT * FROM DBO.TBL_ORCAMENTOS WHERE CD_ORCAMENTO = " & CLng(Val(codigoOrigem))
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, origem, 0, rsPedido_Cab, Sql)
                        Sql = String.Empty

                        If .RecordCount > 0 Then
                            If codigoFormaPagamentoAprazo = 0 Then
                                'esse select acontecer e venda a vista

                                If CDbl(.Fields("PR_DESCONTO").Value) > Convert.ToDouble(maximoDsctoAVista) And .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value.ToString = "" Then
                                    Return False
                                Else
                                    'popular tabela de pedido_item
                                    Sql = "SELECT * FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & CLng(Val(codigoOrigem))
                                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, origem, 0, rsPedido_Item, Sql)
                                    Sql = String.Empty

                                    With rsPedido_Item
                                        If .RecordCount > 0 Then
                                            'varro os itens do orçamento procurando desconto proibido
                                            Do While Not .EOF
                                                If CDbl(.Fields("PR_DESCONTO").Value) > Convert.ToDouble(maximoDsctoAVista) And .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value.ToString = "" Then
                                                    Return False
                                                End If

                                                .MoveNext()
                                            Loop
                                        End If
                                        .Close()
                                    End With
                                End If
                            Else
                                ' caso nao seja vendo a vista verificamos pelo campo de desconto para aprazo
                                If CDbl(.Fields("PR_DESCONTO").Value) > Convert.ToDouble(maximoDsctoAPrazo) And .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value.ToString = "" Then
                                    Return False
                                Else
                                    'popular tabela de pedido_item
                                    Sql = "SELECT * FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & CLng(Val(codigoOrigem))
                                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, origem, 0, rsPedido_Item, Sql)
                                    Sql = String.Empty

                                    With rsPedido_Item
                                        If .RecordCount > 0 Then
                                            'varro os itens do orçamento procurando desconto proibido
                                            Do While Not .EOF
                                                If CDbl(.Fields("PR_DESCONTO").Value) > Convert.ToDouble(maximoDsctoAPrazo) And .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value.ToString = "" Then
                                                    Return False
                                                End If

                                                .MoveNext()
                                            Loop
                                        End If
                                        .Close()
                                    End With
                                End If
                            End If

                        End If

                    End If
                End With
            End If

        Catch ex As Exception
            ' Any exception is logged and treated as a refusal, so an error never lets a discount
            ' through.
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
            Return False
        Finally
            ' Finally also runs on every Return inside the Try. Both recordsets are therefore
            ' handed to Fechar_Recordset even when a check exits early in the middle of an item
            ' loop.
            Fechar_Recordset(rsPedido_Cab)
            Fechar_Recordset(rsPedido_Item)
        End Try
        Return Ok
    End Function

#End Region

#Region "Funções nota de entrada"

    ''' <summary>
    ''' Grava o DANFE em tabela auxiliar para manipulação em tela.
    ''' </summary>
    ''' <param name="Cod_Lancamento">Código do Lançamento de Origem do Documento.</param>
    ''' <returns>Valor Logico</returns>
    Public Function ArmazenaDANFE_TabelaAuxiliar(ByVal Cod_Lancamento As String, Optional ByVal Nr_Chave_NFE As String = "") As Boolean

        ' Returns True only after the PDF has been saved. When no file is found or an exception is
        ' caught, it ends with the default Boolean False.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Gravação DANFE."
            Application.DoEvents()

            Dim Caminho_Danfe As String = String.Empty
            Dim Sql_Danfe As String = String.Empty
            Dim rs_Danfe As New ADODB.Recordset

            ' With an NFe key, files are looked up by key; otherwise they are looked up by
            ' Sessao_ID. Danfe_ONLINE_ is tried first, then Danfe_, then Relatorio_, and the first
            ' file that exists wins. Example: if Danfe_ONLINE_K.pdf and Danfe_K.pdf both exist for
            ' key K, the ONLINE file is stored.
            If Not String.IsNullOrEmpty(Nr_Chave_NFE) Then

                If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Nr_Chave_NFE & ".pdf") Then
                    Caminho_Danfe = My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Nr_Chave_NFE & ".pdf"
                ElseIf File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Nr_Chave_NFE & ".pdf") Then
                    Caminho_Danfe = My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Nr_Chave_NFE & ".pdf"
                ElseIf File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Nr_Chave_NFE & ".pdf") Then
                    Caminho_Danfe = My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Nr_Chave_NFE & ".pdf"
                End If
            Else
                If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf") Then
                    Caminho_Danfe = My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf"
                ElseIf File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                    Caminho_Danfe = My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf"
                ElseIf File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf") Then
                    Caminho_Danfe = My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf"
                End If
            End If

            ' If no file was found, the database is not touched.
            If Not Trim(Caminho_Danfe) = "" Then

                With rs_Danfe
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql_Danfe = " Select * FROM DBO.TBL_NOTAS_FATURAMENTO_DANFE WHERE (CD_LANCAMENTO = " & CLng(Val(Cod_Lancamento)) & ")"

                    ' A dynamic cursor with a pessimistic lock lets the row be edited in place and
                    ' saved through Update. When several rows match, the first one is the one
                    ' edited.
                    .Open(Sql_Danfe, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql_Danfe = String.Empty

                    ' The same server time is used for the creation and update dates, so the two
                    ' are equal on a new row.
                    Dim Dt_Servidor As Date = Busca_DataHora_Servidor(4)

                    ' Creator and creation date are set only when a new row is added; an existing
                    ' row keeps them and gets only the update fields.
                    If .RecordCount <= 0 Then

                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("DT_CADASTRO").Value = Dt_Servidor
                    End If

                    ' The whole file is loaded into memory. A VB array declared with upper bound
                    ' Length - 1 holds exactly Length bytes: a 2048-byte PDF gives indices 0 to
                    ' 2047, and an empty file gives bound -1, an empty array. A length beyond the
                    ' Integer range makes CInt overflow, which the Catch handles.
                    Dim Arquivo_Local As New FileStream(Caminho_Danfe, FileMode.Open, FileAccess.Read)
                    Dim Leitor_DanfE(CInt(Arquivo_Local.Length - 1)) As Byte
                    Arquivo_Local.Read(Leitor_DanfE, 0, Leitor_DanfE.Length)
                    Arquivo_Local.Close()

                    ' CD_LANCAMENTO is written on both the insert and update paths, using the code
                    ' exactly as passed in.
                    .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                    .Fields("IM_DANFE").Value = Leitor_DanfE
                    .Fields("DT_ATUALIZACAO").Value = Dt_Servidor
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                    ' Update saves the new or changed row before the recordset is closed.
                    .Update()
                    .Close()
                End With

                ' The status text is changed only on success; on failure it keeps the earlier
                ' "searching" message.
                frm_Principal.st_Status.Text = "Aguarde... DANFE Gravado com Sucesso!."
                Application.DoEvents()
                Return True
            End If

        Catch ex As Exception
            ' The error is logged, and the function returns False.
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function


#End Region

End Module
