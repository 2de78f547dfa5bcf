' Turns the current user's staged rows in TMP_IMPORTAR_LANCAMENTOS into one new TBL_PEDIDOS header
' with service lines in TBL_PEDIDOS_SERVICOS, and moves each referenced TBL_ORDEM_SERVICO row to
' CD_STATUS 2. Gera_Pedidos_Servicos drives this: it deletes the staged non-service rows, calls
' Ajusta_NrItens to renumber CD_ITEM, inserts the header, then walks the staged rows and picks
' each service's CME by comparing the client's and the branch's UF. The new order code reaches the
' caller through Variaveis.Codigo_Pesquisado. The other methods load attendance-type flags into
' button states and read a single UF for a launch code; every method passes exceptions to
' Procedures.Trata_Erros.
Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    Private Function Gera_Pedidos_Servicos() As Boolean
        Try
            ' A non-numeric order-service code stops the method before any table is touched;
            ' lbl_Cod.Text is later written unquoted into CD_ORDEM_SERVICO.
            If Not IsNumeric(lbl_Cod.Text) Then Return False
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviço a Importar."
            Application.DoEvents()
            ' No staged service rows for this user counts as success with nothing to do, so
            ' Codigo_Pesquisado is set to 0 to tell the caller that no order was created.
            If Funcoes.Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "X_SERVICO = 1 AND CD_USUARIO = " & Variaveis.Codigo_Usuario) <= 0 Then
                Variaveis.Codigo_Pesquisado = 0
                Return True
            End If

            ' These are Strings initialised from the number 0, so they start as "0"; Registros
            ' later holds whatever Busca_Identity returns, and that text becomes the CD_PEDIDO of
            ' every service line.
            Dim Registros As String = 0
            Dim Cod_Importacao As String = 0
            Dim Cod_Cliente As String = 0

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Only the X_SERVICO = 1 rows of this user survive, so the renumbering and the loop
            ' below see service rows alone.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE X_SERVICO = 0 AND CD_USUARIO = " & Variaveis.Codigo_Usuario)
            ' Must run after the delete and before the loop, because the service INSERT ... SELECT
            ' filters on CD_ITEM and needs one staged row per item number. It also resets
            ' Codigo_Pesquisado to 0 and sets the status bar to "Pronto.", which the next line
            ' overwrites.
            Ajusta_NrItens()
            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Pedido - Serviços."
            Application.DoEvents()
            ' Missing or unparseable delivery dates fall back to the server value from
            ' Busca_DataHora_Servidor(1); the CDate in the header insert needs that value to parse
            ' as a date, or the Catch returns False.
            If Not IsDate(txt_DtEntrega.Text) Then
                txt_DtEntrega.Text = Funcoes.Busca_DataHora_Servidor(1)
            End If
            ' Each CLng on the client, portfolio, payment and seller boxes throws on non-numeric
            ' text while the SQL string is still being built, so the header is not inserted, but
            ' the delete and renumbering above have already run. CD_FRETE is the literal 1,
            ' DT_EMISSAO is GETDATE in style 112 (yyyymmdd, eight characters, so SUBSTRING 1–10
            ' keeps all of it), DT_ENTREGA is formatted yyMMdd, quotes in the observation are
            ' doubled, and CD_MOEDA becomes NULL for non-numeric text. VL_COTACAO swaps the
            ' decimal comma for a dot, so "5,25" is sent as 5.25, and it falls back to 1 when the
            ' rate is not numeric.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS " &
                                      "(    CD_EMPRESA, " &
                                      "            CD_FILIAL, " &
                                      "          CD_CLIENTE, " &
                                      "              CD_STATUS, " &
                                      "    CD_ORDEM_SERVICO, " &
                                      "       CD_CARTEIRA, " &
                                      " CD_FORMA_PAGAMENTO, " &
                                      "       CD_FRETE, " &
                                      "         CD_VENDEDOR, " &
                                      "        CD_USUARIO, " &
                                      "          CD_USUARIOAT, " &
                                      "    DT_EMISSAO, " &
                                      "    DT_ENTREGA, " &
                                      "   DT_CADASTRO, DT_ATUALIZACAO,      DS_OBS                                      , CD_MOEDA                                                                 , VL_COTACAO) " &
                                      "VALUES " &
                                      "                    (" & Codigo_Empresa & ", " &
                                                                Codigo_Filial & ", " &
                                                                 CLng(txt_Cliente.Text) & ", " &
                                                                 " " & Cod_Status_Pedido & ", " &
                                                                 lbl_Cod.Text & ", " &
                                                                 CLng(txt_Carteira.Text) & ", " &
                                                                 CLng(txt_FrPagto.Text) & ", " &
                                                                 "1, " &
                                                                 "      " & CLng(txt_Vendedor.Text) & ", " &
                                                                 Codigo_Usuario & ", " &
                                                                 Codigo_Usuario & ", " &
                                                                 "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                                                 "'" & Format(CDate(txt_DtEntrega.Text), "yyMMdd") & "', " &
                                                                 "GETDATE(), " &
                                                                 "  GETDATE(), " &
                                                                 "     '" & Replace(txt_OBS.Text, "'", "''") & " - Ordem de Serviço Nr. ', " &
                                                                 "" & If(Not IsNumeric(txt_Moeda.Text), "NULL", txt_Moeda.Text) & ", " &
                                                                 "" & If(IsNumeric(MoedaCliente.Vl_Ultima_Cotacao), Replace(MoedaCliente.Vl_Ultima_Cotacao, ",", "."), 1) & ")")
            ' The loop below runs only when this value is numeric. Otherwise the method still
            ' returns True and stores the value in Codigo_Pesquisado.
            Registros = Funcoes.Busca_Identity("TBL_PEDIDOS")
            ' Starting empty guarantees that the first numeric CD_IMPORTACAO differs from it and
            ' triggers the service-order update.
            Cod_Importacao = ""
            If IsNumeric(Registros) Then
                Dim Rst_Tab_Origem As New ADODB.Recordset
                Dim vSql As String
                ' One recordset is reused for the CME lookup of every service row; it is closed
                ' after each read and also closed at reopen time if still open.
                Dim Rst_Busca_CME As New ADODB.Recordset
                Rst_Busca_CME.ActiveConnection = ConexaoBd.CnBanco
                Rst_Busca_CME.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                With Rst_Tab_Origem
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Ordering by CD_IMPORTACAO keeps rows of the same service order next to each
                    ' other, so the change check in the loop fires once per service order code.
                    vSql = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Tab_Origem, vSql)
                    vSql = String.Empty
                    If .RecordCount > 0 Then
                        ' Line numbers for TBL_PEDIDOS_SERVICOS start at 1 and advance only when a
                        ' service line is written, independent of the staged CD_ITEM.
                        Dim Contador_Item As Integer = 1
                        .MoveFirst()
                        Dim Cd_CME_Destino As String = ""
                        Dim Ds_CME_Destino As String = ""
                        Dim Uf_Cliente As String = ""
                        Dim Uf_Filial As String = ""
                        ' Both UFs are fetched once for the new order code, before the loop, and
                        ' compared for every row.
                        Uf_Cliente = Busca_UF_Cliente_Pedidos(Registros)
                        Uf_Filial = Busca_UF_Filial_Pedidos(Registros)
                        While Not .EOF
                            ' This check is repeated here because the delete above should already
                            ' have removed non-service rows.
                            If .Fields("X_SERVICO").Value = True Then
                                With Rst_Busca_CME
                                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                                    ' If SEL_MATERIAIS has no row for the material, reading Fields
                                    ' at EOF raises an ADO error, which the outer Catch turns into
                                    ' a False result.
                                    vSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Rst_Tab_Origem.Fields("CD_MATERIAL").Value & ")"
                                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Busca_CME, vSql)
                                    vSql = String.Empty
                                    ' Same UF selects the DUF columns, different UF the FUF
                                    ' columns. For example, client UF SP with branch UF SP takes
                                    ' CD_CME_DUF and DS_CME_DUF, while client UF RJ with branch UF
                                    ' SP takes CD_CME_FUF and DS_CME_FUF. A NULL in either column
                                    ' becomes an empty string.
                                    If Uf_Cliente = Uf_Filial Then
                                        If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                            Cd_CME_Destino = .Fields("CD_CME_DUF").Value
                                        Else
                                            Cd_CME_Destino = ""
                                        End If
                                        If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                            Ds_CME_Destino = .Fields("DS_CME_DUF").Value
                                        Else
                                            Ds_CME_Destino = ""
                                        End If
                                    Else
                                        If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                            Cd_CME_Destino = .Fields("CD_CME_FUF").Value
                                        Else
                                            Cd_CME_Destino = ""
                                        End If
                                        If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                            Ds_CME_Destino = .Fields("DS_CME_FUF").Value
                                        Else
                                            Ds_CME_Destino = ""
                                        End If
                                    End If
                                    .Close()
                                End With
                                ' An empty or non-numeric CME stops the whole import with a
                                ' warning naming the service. The header and any service lines
                                ' already written for earlier rows are not removed here, and the
                                ' result is False.
                                If Not IsNumeric(Cd_CME_Destino) Then
                                    MsgBox("Natureza do Estoque do Serviço: " & Rst_Tab_Origem.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbCrLf & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close()
                                    Rst_Tab_Origem = Nothing
                                    Return False
                                End If
                            End If

                            If IsNumeric(Rst_Tab_Origem.Fields("CD_IMPORTACAO").Value) Then
                                Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Rst_Tab_Origem.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst_Tab_Origem.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")

                                ' The three rates are reset to "0,00" for every row, so one row's
                                ' values never carry into the next. For service rows,
                                ' Get_Aliquota_Impostos runs afterwards with the chosen CME and
                                ' material.
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            Else
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            End If
                            If Rst_Tab_Origem.Fields("X_SERVICO").Value = True Then
                                Get_Aliquota_Impostos(Cd_CME_Destino, Rst_Tab_Origem.Fields("CD_MATERIAL").Value)
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                Application.DoEvents()

                                ' Copies the staged row for this user and item into the order.
                                ' VL_TOTAL fills both VL_TOTAL and VL_BASE_ISS, and DS_OBS becomes
                                ' DS_INFO_ADICIONAL_NFE. The IRRF, INSS and CSLL rates go through
                                ' CDbl and then swap comma for dot, so "1,5" becomes 1.5 and
                                ' "0,00" becomes 0. The CD_ITEM filter uses the outer source
                                ' recordset, since the inner With has ended.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_SERVICOS (" &
                                                          "CD_PEDIDO, " &
                                                          "             CD_ITEM, " &
                                                          "         CD_VENDEDOR, " &
                                                          "              CD_SERVICO, " &
                                                          "      CD_USUARIO, " &
                                                          "             CD_USUARIOAT, " &
                                                          "           CD_CME, " &
                                                          "           DS_CME, " &
                                                          "      NR_QUANTIDADE, " &
                                                          " VL_UNITARIO, " &
                                                          " VL_TOTAL, " &
                                                          " VL_BASE_ISS, " &
                                                          " AL_ISS, " &
                                                          "    AL_IRRF, " &
                                                          "                                        AL_INSS, " &
                                                          "                                        AL_CSLL, " &
                                                          "                                    DS_SERVICO, " &
                                                          "  DS_UNIDADE, " &
                                                          " PR_COMISSAO, " &
                                                          " DS_INFO_ADICIONAL_NFE, " &
                                                          " DT_ATUALIZACAO, " &
                                                          " VL_UNITARIO_MOEDA, " &
                                                          " VL_TOTAL_MOEDA)" &
                                                          "SELECT " &
                                                          "                           " & Registros & ", " &
                                                                                        Contador_Item & ", " &
                                                                                        CLng(txt_Vendedor.Text) & ", " &
                                                                                        "CD_MATERIAL, " &
                                                                                        "" & Codigo_Usuario & ", " &
                                                                                        "" & Codigo_Usuario & ", " &
                                                                                        "" & Cd_CME_Destino & ", " &
                                                                                        "'" & Replace(Ds_CME_Destino, "'", "''") & "', " &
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
                                                                                        "               GETDATE()     , " &
                                                                                        "VL_UNITARIO_MOEDA, " &
                                                                                        "VL_TOTAL_MOEDA " &
                                                          "FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND CD_ITEM = " & .Fields("CD_ITEM").Value & "")
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos."
                                Application.DoEvents()
                                ' Runs after the insert so the line it recalculates already
                                ' exists, and before the counter advances so it receives that
                                ' line's number.
                                ConexaoBd.CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_PEDIDOS_SERVICOS " & Registros & ", " & Contador_Item & ", " & Cd_CME_Destino & ", " & .Fields("CD_MATERIAL").Value)
                                Contador_Item = Contador_Item + 1
                            End If
                            If IsNumeric(Rst_Tab_Origem.Fields("CD_IMPORTACAO").Value) Then
                                ' The stored code is compared with the field's text. Rows with
                                ' CD_IMPORTACAO 10, 10, 12 update service orders 10 and then 12,
                                ' and append " 10 " and then " 12 " to the header observation that
                                ' ended in "Ordem de Serviço Nr. ".
                                If Cod_Importacao <> Rst_Tab_Origem.Fields("CD_IMPORTACAO").Value.ToString Then
                                    Cod_Importacao = Rst_Tab_Origem.Fields("CD_IMPORTACAO").Value
                                    frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & Cod_Importacao)
                                    ' Called right after the status change, with the same CD_ORDEM
                                    ' filter on TBL_ORDEM_SERVICO.
                                    Procedures.GravarMD5((String.Format("CD_ORDEM = {0}", Cod_Importacao)), "TBL_ORDEM_SERVICO", "")
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET DS_OBS = DS_OBS + ' " & Cod_Importacao & " ' WHERE CD_PEDIDO = " & Registros)
                                End If
                            End If
                            ' Keeps the form painting and the status bar current during a long
                            ' loop.
                            Application.DoEvents()
                            .MoveNext()
                        End While
                    End If
                    .Close()
                End With
                Rst_Tab_Origem = Nothing
                Rst_Busca_CME = Nothing
            End If
            ' Replaces the 0 left by Ajusta_NrItens with the new order code for the caller.
            Variaveis.Codigo_Pesquisado = Registros
            Return True
        Catch ex As Exception
            ' After reporting, control leaves the Function without a Return, so the Boolean
            ' default False is the result.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Gives every staged row of the current user a CD_ITEM from 1 upward in the order the
    ''' recordset returns them; with no ORDER BY, rows with CD_ID 7, 9 and 4 returned in that
    ''' sequence get items 1, 2 and 3. The recordset is only read, and each new number is written
    ''' with a separate UPDATE keyed on CD_ID.
    ''' </summary>
    Private Sub Ajusta_NrItens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            Application.DoEvents()
            Dim Rst_Tab_Origem As New ADODB.Recordset
            Dim vSql As String
            With Rst_Tab_Origem
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                vSql = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")"
                ' A client-side cursor is opened as static by ADO whatever cursor type is asked
                ' for, so RecordCount below reflects the fetched rows.
                .Open(vSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                ' Side effect relied on by the caller's flow: Codigo_Pesquisado is cleared here
                ' before the order is generated.
                Variaveis.Codigo_Pesquisado = 0
                vSql = String.Empty
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Dim Item As Long = 1
                    While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                  "SET CD_ITEM = " & Item &
                                                  " WHERE CD_ID = " & .Fields("CD_ID").Value)

                        Item = Item + 1
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            Rst_Tab_Origem = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Loads one attendance type and mirrors its flags onto the form. The code and description
    ''' boxes are filled, and each detail or generation button is disabled when its flag is False
    ''' and enabled otherwise. When no row matches, every control keeps its current state.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Tipo_Atendimento(Cod_Tipo_Atendimento As Long)
        Try
            Dim rst_Tipo As New ADODB.Recordset
            Dim vSql As String = ""
            With rst_Tipo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                vSql = "SELECT * FROM DBO.SEL_TIPO_ATENDIMENTO WHERE (CD_TIPO_ATENDIMENTO = " & Cod_Tipo_Atendimento & ")"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Tipo, vSql)
                vSql = String.Empty
                If .RecordCount > 0 Then
                    txt_Tipo_Atendimento.Text = .Fields("CD_TIPO_ATENDIMENTO").Value
                    lbl_Tipo_Atendimento.Text = .Fields("DS_TIPO_ATENDIMENTO").Value
                    If .Fields("X_EXIBIR_DETALHAMENTO_SERVICOS").Value = False Then btn_Detalhamento_Servico.Enabled = False Else btn_Detalhamento_Servico.Enabled = True
                    If .Fields("X_EXIBIR_DETALHAMENTO_PECAS_PRODUTOS").Value = False Then btn_Detalhamento_Produtos.Enabled = False Else btn_Detalhamento_Produtos.Enabled = True
                    If .Fields("X_EXIBIR_DETALHAMENTO_MATERIA_PRIMA").Value = False Then btn_etalhamento_Materia_Prima.Enabled = False Else btn_etalhamento_Materia_Prima.Enabled = True
                    If .Fields("X_EXIBIR_DETALHAMENTO_PECAS_PRODUTOS_SERVICOS").Value = False Then btn_Detalhamento_Produtos_Servicos.Enabled = False Else btn_Detalhamento_Produtos_Servicos.Enabled = True
                    If .Fields("X_PERMITIR_GERAR_ORDEM_PRODUCAO").Value = False Then btn_GerarOrdemDeProducao.Enabled = False Else btn_GerarOrdemDeProducao.Enabled = True
                    If .Fields("X_PERMITIR_GERAR_NOTA_FISCAL_ENTRADA_OUTRAS").Value = False Then btn_Gerar_Nota_Fiscal_Entrada_Outras_NF.Enabled = False Else btn_Gerar_Nota_Fiscal_Entrada_Outras_NF.Enabled = True
                    If .Fields("X_PERMITIR_GERAR_NOTA_FISCAL_DEVOLUCAO_OUTRAS").Value = False Then btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF.Enabled = False Else btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF.Enabled = True
                End If
                .Close()
            End With
            rst_Tipo = Nothing
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the DS_UF of SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO for one launch code. No
    ''' matching row raises an error when the field is read at EOF, as does a NULL UF converted to
    ''' String; in both cases the error is reported and "" is returned.
    ''' </summary>
    Private Function Busca_UF_Cliente(Cd_Lancamento As Long) As String
        Dim rst_Pesquisa As New ADODB.Recordset
        Try
            Dim vSql As String = ""
            With rst_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                vSql = "SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Pesquisa, vSql)
                vSql = String.Empty
                Busca_UF_Cliente = .Fields("DS_UF").Value
                .Close()
            End With
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return ""
        Finally
            ' Runs on success and on failure alike, after the explicit Close in the success path,
            ' so the recordset is released either way.
            Fechar_Recordset(rst_Pesquisa)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup pattern as Busca_UF_Cliente, reading the branch UF from
    ''' SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO. A missing row or a failed conversion also ends in
    ''' an error report and an empty string.
    ''' </summary>
    Private Function Busca_UF_Filial(Cd_Lancamento As Long) As String
        Dim rst_Pesquisa As New ADODB.Recordset
        Try
            Dim vSql As String = ""
            With rst_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                vSql = "SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Pesquisa, vSql)
                vSql = String.Empty
                Busca_UF_Filial = .Fields("DS_UF").Value
                .Close()
            End With
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return ""
        Finally
            ' Releases the recordset on both outcomes, mirroring the client lookup above.
            Fechar_Recordset(rst_Pesquisa)
        End Try
    End Function
End Class
