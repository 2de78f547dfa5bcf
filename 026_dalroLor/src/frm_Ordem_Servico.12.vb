' Turns the current user's imported service lines into one sales order. The temporary import rows
' are pruned and renumbered, an order header is inserted, and each service row is copied into the
' order's service items with a stock-nature code chosen by comparing the client's state with the
' branch's. Each source service order is then marked with status 2. Ajusta_NrItens must run before
' the item copy, because each INSERT ... SELECT finds its temp row by user and CD_ITEM. The UF
' lookups each read one DS_UF value from a view and return an empty string when the read fails.
Imports dalroLor.Procedures
Imports dalroLor.ConexaoBd
Imports dalroLor.Funcoes

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when there is nothing to import or when the order was built, and False when the
    ''' form's order code is not numeric or a service has no numeric stock-nature code. Afterwards
    ''' Codigo_Pesquisado holds the new order id, or 0 when no service rows existed.
    ''' </summary>
    Private Function Gera_Pedidos_Servicos() As Boolean
        Dim Cd_Cabecalho As String
        Dim nr_Ordem_Servico As String
        Dim Ds_UF_Cliente As String
        Dim Ds_UF_Filial As String
        Dim Cd_CME As String
        Dim DS_CME As String

        Try
            ' lbl_Cod.Text is concatenated straight into the header INSERT as CD_ORDEM_SERVICO, so
            ' a non-numeric value stops everything before any database write.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gera_Pedidos_Servicos = False
                Exit Function
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviço a Importar."
            Application.DoEvents()
            ' When the user has no service rows, nothing is deleted or inserted and the call still
            ' counts as a success.
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "X_SERVICO = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                Codigo_Pesquisado = 0
                Gera_Pedidos_Servicos = True
                Exit Function
            End If

            Dim Cd_Item_Documento As String = 0
            Dim Cd_Material As String = 0
            Dim Vl_Nota As String = 0

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Only non-service rows are removed, so the renumbering and the loop below work on the
            ' rows that remain for this user.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE X_SERVICO = 0 AND CD_USUARIO = " & Codigo_Usuario)
            ' Gives the remaining rows consecutive CD_ITEM values so each item INSERT ... SELECT
            ' below matches exactly one temp row.
            Ajusta_NrItens()
            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Pedido - Serviços."
            Application.DoEvents()
            ' An empty or invalid delivery date is replaced from Busca_DataHora_Servidor(1) and
            ' written back to the text box before the header is built.
            If Not IsDate(txt_DtEntrega.Text) Then
                txt_DtEntrega.Text = Busca_DataHora_Servidor(1)
            End If

            ' CLng throws on a non-numeric seller and sends control to the Catch, which leaves the
            ' return value False.
            Dim Cd_Vendedor As Long = CLng(txt_Vendedor.Text)
            Dim CmdPedido As New ADODB.Command
            With CmdPedido
                .ActiveConnection = CnBanco
                .CommandType = ADODB.CommandTypeEnum.adCmdText
                ' ADO binds these parameters by position, so their append order must match the
                ' four ? placeholders: client, portfolio, payment form, seller.
                .Parameters.Append(.CreateParameter("CD_CLIENTE", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , CLng(txt_Cliente.Text)))
                .Parameters.Append(.CreateParameter("CD_CARTEIRA", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , CLng(txt_Carteira.Text)))
                .Parameters.Append(.CreateParameter("CD_FORMA_PAGAMENTO", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , CLng(txt_FrPagto.Text)))
                .Parameters.Append(.CreateParameter("CD_VENDEDOR", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , Cd_Vendedor))
            End With

            ' CONVERT style 112 gives an eight-character yyyymmdd string, so the SUBSTRING to 10
            ' keeps all of it. The delivery date is sent as six digits (yyMMdd). Single quotes in
            ' the note are doubled, so a'b becomes a''b. The note ends with the label that the
            ' service-order numbers are appended to later.
            CmdPedido.CommandText = ("INSERT INTO DBO.TBL_PEDIDOS " &
                            "(    CD_EMPRESA, " &
                            "    CD_FILIAL, " &
                            "    CD_CLIENTE, " &
                            "    CD_STATUS, " &
                            "    CD_ORDEM_SERVICO, " &
                            "    CD_CARTEIRA, " &
                            "    CD_FORMA_PAGAMENTO, " &
                            "    CD_FRETE, " &
                            "    CD_VENDEDOR, " &
                            "    CD_USUARIO, " &
                            "    CD_USUARIOAT, " &
                            "    DT_EMISSAO, " &
                            "    DT_ENTREGA, " &
                            "    DT_CADASTRO, " &
                            "    DT_ATUALIZACAO, " &
                            "    DS_OBS)" &
                            "VALUES " &
                            "(" & Codigo_Empresa & ", " &
                            "" & Codigo_Filial & ", " &
                            "?, " &
                            " " & Cod_Status_Pedido & ", " &
                            "" & lbl_Cod.Text & ", " &
                            "?, " &
                            "?, " &
                            "1, " &
                            "      ?, " &
                            "" & Codigo_Usuario & ", " &
                            "" & Codigo_Usuario & ", " &
                            "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                            "'" & Format(CDate(txt_DtEntrega.Text), "yyMMdd") & "', " &
                            "GETDATE(),  " &
                            "GETDATE(),     " &
                            "'" & Replace(txt_OBS.Text, "'", "''") & " - Ordem de Serviço Nr. ')")
            CmdPedido.Execute()
            CmdPedido = Nothing
            ' The new header's id is read back here and reused as CD_PEDIDO for every item and for
            ' the note update.
            Cd_Cabecalho = CStr(Busca_Identity("TBL_PEDIDOS"))
            nr_Ordem_Servico = ""
            ' When no numeric id comes back, the loop is skipped, yet the function still returns
            ' True with that value in Codigo_Pesquisado.
            If IsNumeric(Cd_Cabecalho) Then

                Dim RsServicos As New ADODB.Recordset
                Dim Tabela As String
                Dim RsUF As New ADODB.Recordset
                With RsUF
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' Rs and RsServicos refer to the same recordset, so both names read the current
                ' row.
                Dim Rs = RsServicos
                With Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Sorting by CD_IMPORTACAO keeps rows of the same service order next to each
                ' other, which the change check near the loop end depends on.
                Tabela = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsServicos, Tabela)
                Tabela = String.Empty
                If Rs.RecordCount > 0 Then
                    Dim nr_item As Integer = 1
                    Rs.MoveFirst()

                    Cd_CME = ""
                    DS_CME = ""
                    Ds_UF_Cliente = ""
                    Ds_UF_Filial = ""

                    'Busca UF DO CLIENTE DESSE PEDIDO
                    Ds_UF_Cliente = Busca_UF_Cliente_Pedidos(Cd_Cabecalho)
                    'Busca UF DO FILIAL DESSE PEDIDO
                    Ds_UF_Filial = Busca_UF_Filial_Pedidos(Cd_Cabecalho)

                    ' Client and branch states were read once for the whole order, so every
                    ' service row uses the same state comparison.
                    Do While Not Rs.EOF

                        ' Only rows flagged as services get a stock-nature lookup and an order
                        ' item; other rows only feed the service-order status step.
                        If RsServicos.Fields("X_SERVICO").Value = True Then

                            'BUSCA OS CODIGOS DOS CENTROS DE ESTOQUE (DENTRO DO LOOP PQ TODO SERVIÇO TEM UM DIFERENTE)
                            Dim RsTMP As ADODB.Recordset = RsUF
                            ' RsTMP is another name for RsUF, and the recordset is closed before
                            ' each reopen because every material has its own stock-nature codes.
                            With RsTMP
                                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                            End With

                            ' The material code is concatenated unquoted, so it has to be numeric
                            ' for the query to run.
                            Tabela = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & RsServicos.Fields("CD_MATERIAL").Value & ")"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsUF, Tabela)
                            Tabela = String.Empty

                            '//MESMA UF
                            If Ds_UF_Cliente = Ds_UF_Filial Then
                                ' When the states match, the DUF columns are used, otherwise the
                                ' FUF ones. If both UF lookups failed, two empty strings compare
                                ' equal and the DUF columns are taken. A DBNull column yields an
                                ' empty code or description.
                                If Not IsDBNull(RsTMP.Fields("CD_CME_DUF").Value) Then
                                    Cd_CME = RsTMP.Fields("CD_CME_DUF").Value
                                Else
                                    Cd_CME = ""
                                End If
                                If Not IsDBNull(RsTMP.Fields("DS_CME_DUF").Value) Then
                                    DS_CME = RsTMP.Fields("DS_CME_DUF").Value
                                Else
                                    DS_CME = ""
                                End If
                            Else
                                If Not IsDBNull(RsTMP.Fields("CD_CME_FUF").Value) Then
                                    Cd_CME = RsTMP.Fields("CD_CME_FUF").Value
                                Else
                                    Cd_CME = ""
                                End If
                                If Not IsDBNull(RsTMP.Fields("DS_CME_FUF").Value) Then
                                    DS_CME = RsTMP.Fields("DS_CME_FUF").Value
                                Else
                                    DS_CME = ""
                                End If
                            End If
                            'FECHA CONEXAO COM A TABELA DE RSUF
                            RsTMP.Close()
                            ' This clears only the alias; RsUF keeps the recordset object, which
                            ' the next service row closes if open and then reopens.
                            RsTMP = Nothing

                            ' An empty or non-numeric stock-nature code stops the import with a
                            ' message and returns False. The header and any items already inserted
                            ' stay in the database.
                            If Not IsNumeric(Cd_CME) Then
                                MsgBox("Natureza do Estoque do Serviço: " & Rs.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Rs.Close()
                                RsServicos = Nothing
                                Gera_Pedidos_Servicos = False
                                Exit Function
                            End If
                        End If

                        ' Both branches set the IRRF, INSS and CSLL rates to "0,00" before
                        ' Get_Aliquota_Impostos runs for service rows.
                        If IsNumeric(Rs.Fields("CD_IMPORTACAO").Value) Then
                            Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Rs.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & RsServicos.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                        Else
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                        End If

                        If RsServicos.Fields("X_SERVICO").Value = True Then

                            'BUSCA OS DADOS DA ALIQUOTA DE IRRF E INSS e CSLL
                            Get_Aliquota_Impostos(Cd_CME, RsServicos.Fields("CD_MATERIAL").Value)

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                            Application.DoEvents()
                            ' The item is copied from the temp row matched by user and CD_ITEM.
                            ' VL_TOTAL fills both the total and the ISS base, and DS_OBS goes into
                            ' the NF-e additional info. Each rate string is turned into a number
                            ' and its decimal comma into a dot, so "1,50" becomes 1.5 under a
                            ' comma-decimal culture and then the SQL literal 1.5, while "0,00"
                            ' becomes 0. The stock-nature description is quoted without doubling
                            ' its quotes.
                            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_SERVICOS " &
                                                "(CD_PEDIDO, " &
                                                "CD_ITEM, " &
                                                "CD_VENDEDOR, " &
                                                "CD_SERVICO, " &
                                                "CD_USUARIO, " &
                                                "CD_USUARIOAT, " &
                                                "CD_CME, " &
                                                "DS_CME, " &
                                                "NR_QUANTIDADE, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "VL_BASE_ISS, " &
                                                "AL_ISS, " &
                                                "AL_IRRF, " &
                                                "AL_INSS, " &
                                                "AL_CSLL, " &
                                                "DS_SERVICO, " &
                                                "DS_UNIDADE, " &
                                                "PR_COMISSAO, " &
                                                "DS_INFO_ADICIONAL_NFE, " &
                                                "DT_ATUALIZACAO)" &
                                                "SELECT " &
                                                "" & Cd_Cabecalho & ", " &
                                                "" & nr_item & ", " &
                                                "" & Cd_Vendedor & ", " &
                                                "CD_MATERIAL, " &
                                                "" & Codigo_Usuario & ", " &
                                                "" & Codigo_Usuario & ", " &
                                                "" & Cd_CME & ", " &
                                                "'" & DS_CME & "', " &
                                                "NR_QUANTIDADE, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "VL_TOTAL, " &
                                                "   AL_ISS, " &
                                                "" & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " &
                                                "" & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " &
                                                "" & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", " &
                                                "DS_MATERIAL, " &
                                                "DS_UNIDADE, " &
                                                "PR_COMISSAO, " &
                                                "DS_OBS, " &
                                                "               GETDATE() FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario &
                                                " AND CD_ITEM = " & RsServicos.Fields("CD_ITEM").Value & "")

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos."
                            Application.DoEvents()

                            ' The tax procedure runs per item, right after the insert, with the
                            ' order id, the item number, the stock-nature code and the material
                            ' code.
                            CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_PEDIDOS_SERVICOS " & Cd_Cabecalho & ", " & nr_item & ", " & Cd_CME & ", " & RsServicos.Fields("CD_MATERIAL").Value)

                            ' nr_item counts only inserted service items, so order items are
                            ' numbered 1, 2, 3 in loop order, independent of the temp rows'
                            ' CD_ITEM.
                            nr_item = nr_item + 1

                        End If
                        ' Only rows with a numeric import code are linked to a service order.
                        If IsNumeric(Rs.Fields("CD_IMPORTACAO").Value) Then
                            ' Because rows are sorted, a change in CD_IMPORTACAO marks a new
                            ' service order. For codes 10, 10, 12, the updates run for 10 and then
                            ' for 12 only. nr_Ordem_Servico starts empty, so the first numeric
                            ' code always triggers.
                            If nr_Ordem_Servico <> Rs.Fields("CD_IMPORTACAO").Value.ToString Then
                                nr_Ordem_Servico = Rs.Fields("CD_IMPORTACAO").Value
                                frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                Application.DoEvents()
                                ' The service order moves to status 2, and GravarMD5 is then
                                ' called for that same row.
                                CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & nr_Ordem_Servico)
                                GravarMD5(String.Format("CD_ORDEM = {0}", nr_Ordem_Servico), "TBL_ORDEM_SERVICO", "")
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()
                                ' Each service order number is appended with a space on both
                                ' sides. With orders 10 and 12, the note ends "Nr.  10  12 ".
                                CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET DS_OBS = DS_OBS + ' " & nr_Ordem_Servico & " ' WHERE CD_PEDIDO = " & Cd_Cabecalho)
                            End If

                        End If
                        ' Gives the UI a chance to repaint the status bar between rows.
                        Application.DoEvents()

                        Rs.MoveNext()
                    Loop
                End If
                ' Rs is closed on both paths, whether or not the recordset had rows.
                Rs.Close()
                RsServicos = Nothing
                RsUF = Nothing
                Rs = Nothing
            End If

            ' The caller reads the new order id from Codigo_Pesquisado.
            Codigo_Pesquisado = Cd_Cabecalho
            Gera_Pedidos_Servicos = True
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace(True)
            st = New StackTrace(ex, True)
            ' The line number comes from the exception's own stack trace, frame 0. The function
            ' then returns its default value, False.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & "Linha: " & st.GetFrame(0).GetFileLineNumber().ToString(), Me.GetType().Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Renumbers CD_ITEM as 1..n over the current user's temp rows, with each row found by CD_ID,
    ''' and sets Codigo_Pesquisado to 0 along the way. Errors go to Trata_Erros and are not
    ''' rethrown.
    ''' </summary>
    Private Sub Ajusta_NrItens()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            Application.DoEvents()

            Dim Rs As New ADODB.Recordset
            Dim Tabela As String
            With Rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Tabela = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
            ' The query has no ORDER BY, so which row gets which number follows the order the rows
            ' come back in.
            Rs.Open(Tabela, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            Codigo_Pesquisado = 0
            Tabela = String.Empty

            If Rs.RecordCount > 0 Then
                Rs.MoveFirst()
                Dim nr_item As Long = 1
                Do While Not Rs.EOF
                    ' Each row is updated by its CD_ID, so duplicate CD_ITEM values left by
                    ' earlier imports end up as distinct numbers.
                    CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & nr_item & " WHERE CD_ID = " & Rs.Fields("CD_ID").Value)
                    nr_item = nr_item + 1
                    Rs.MoveNext()
                Loop
            End If
            Rs.Close()
            Rs = Nothing

            ' The status bar reads "Pronto." only when renumbering finished without an exception.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the client's state for a billing entry (CD_LANCAMENTO) from the client-UF billing-note
    ''' view.
    ''' </summary>
    Private Function Busca_UF_Cliente(ByVal Cd_Lancamento As Long) As String
        Try
            Dim RsUF As New ADODB.Recordset
            Dim Tabela As String = ""
            With RsUF
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Tabela = "SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsUF, Tabela)
            Tabela = String.Empty

            ' Only the first row's DS_UF is read. An empty result or a DBNull value raises an
            ' error, which is reported through Trata_Erros and turned into an empty string.
            Busca_UF_Cliente = RsUF.Fields("DS_UF").Value
            RsUF.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Busca_UF_Cliente = ""
        End Try
    End Function
    ''' <summary>
    ''' Same as the client lookup, but reads the branch's state for the billing entry from the
    ''' branch view.
    ''' </summary>
    Private Function Busca_UF_Filial(ByVal Cd_Lancamento As Long) As String
        Try
            Dim RsUF As New ADODB.Recordset
            Dim Tabela As String = ""
            With RsUF
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Tabela = "SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsUF, Tabela)
            Tabela = String.Empty

            Busca_UF_Filial = RsUF.Fields("DS_UF").Value
            RsUF.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Busca_UF_Filial = ""
        End Try
    End Function
    ''' <summary>
    ''' Despite its parameter name, the value is used as CD_PEDIDO, so Gera_Pedidos_Servicos passes
    ''' the new header id. It returns the order client's state, or an empty string on failure.
    ''' </summary>
    Private Function Busca_UF_Cliente_Pedidos(ByVal Cd_Lancamento As Long) As String
        Try
            Dim RsUF As New ADODB.Recordset
            Dim Tabela As String = ""
            With RsUF
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Tabela = "SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_CLIENTE_PEDIDOS WHERE (CD_PEDIDO = " & Cd_Lancamento & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsUF, Tabela)
            Tabela = String.Empty

            Busca_UF_Cliente_Pedidos = RsUF.Fields("DS_UF").Value
            RsUF.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Busca_UF_Cliente_Pedidos = ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the state of the branch that issued the order. An empty string here, paired with a
    ''' non-empty client state, makes the caller pick the FUF columns.
    ''' </summary>
    Private Function Busca_UF_Filial_Pedidos(ByVal Cd_Lancamento As Long) As String
        Try
            Dim RsUF As New ADODB.Recordset
            Dim Tabela As String = ""
            With RsUF
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Tabela = "SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_FILIAL_PEDIDOS WHERE (CD_PEDIDO = " & Cd_Lancamento & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsUF, Tabela)
            Tabela = String.Empty

            Busca_UF_Filial_Pedidos = RsUF.Fields("DS_UF").Value
            RsUF.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Busca_UF_Filial_Pedidos = ""
        End Try
    End Function
End Class
