' Holds database and environment routines that share the global ADO connection CnBanco, write
' progress to the main form's status bar and send most failures to Trata_Erros with the form name
' and current method name. Invoice data flows through SQL built by concatenating caller values, so
' the numeric guards at the top of several routines decide whether any statement runs. The
' routines recalculate withheld tax on service items, seed and list requisition operations, copy
' an entity's financial discount onto an invoice, record imported and referenced documents, read
' the user's proxy from the registry, close an inventory snapshot and check how old a client's
' last sale is.
Imports System.Net

Partial Public Module Procedures
    ''' <summary>
    ''' Sums the calculated IRRF of a lancamento and, only when that sum is above zero, reruns the
    ''' tax procedure and rebuilds the calculation base for each item whose VL_IRRF_RETIDO is still
    ''' zero; every exception is swallowed after the recordset is closed.
    ''' </summary>
    Public Sub Reprocessar_IRRF_Retido(Cd_lancamento As String)
        Dim rs As ADODB.Recordset = Nothing
        Try
            ' The code is concatenated into SQL and later passed to CInt, so a non-numeric value
            ' leaves before any database work.
            If Not IsNumeric(Cd_lancamento) Then
                Exit Sub
            End If
            Dim Sql As String = String.Empty
            rs = New ADODB.Recordset
            rs.ActiveConnection = CnBanco
            ' A client-side cursor makes RecordCount return the real row count, which the > 0
            ' checks below rely on.
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Sql = "SELECT SUM(VL_IRRF_RETIDO_CALCULADO) AS VL_IRRF FROM TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = " & Cd_lancamento
            rs.Open(Sql, , 2, 1, -1) : Sql = String.Empty
            If rs.RecordCount > 0 Then
                If Not IsDBNull(rs.Fields("VL_IRRF").Value) Then
                    Dim Min_Cod As String = CStr(rs.Fields("VL_IRRF").Value)
                End If
                ' With no items the SUM is NULL; CDbl then throws and the Catch closes the
                ' recordset and ends the routine without notice.
                If CDbl(rs.Fields("VL_IRRF").Value) > 0 Then
                    ' The same Recordset object is reopened for the second query, and ADO refuses
                    ' Open on an object that is still open, so it must be closed first.
                    If rs.State = 1 Then rs.Close()

                    ' Items that already hold a withheld value are skipped, and the rest run
                    ' largest VL_TOTAL first; with totals 500 and 200, the 500 item is processed
                    ' before the 200 one.
                    Sql = "SELECT VL_IRRF_RETIDO, CD_ITEM, CD_CME, CD_SERVICO FROM TBL_NOTAS_FATURAMENTO_SERVICOS WHERE VL_IRRF_RETIDO = 0  AND CD_LANCAMENTO = " & Cd_lancamento & " ORDER BY VL_TOTAL DESC"
                    rs.Open(Sql, , 2, 1, -1) : Sql = String.Empty
                    If rs.RecordCount > 0 Then
                        Do Until rs.EOF
                            ' The procedure receives lancamento, item, CME and service codes as a
                            ' comma-separated argument list taken straight from the current row.
                            CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & Cd_lancamento & "," &
                                        rs.Fields("CD_ITEM").Value & "," &
                                        rs.Fields("CD_CME").Value & "," &
                                        rs.Fields("CD_SERVICO").Value)
                            ' A fresh NotaFiscal-type instance is created per row, and its base
                            ' calculation gets the lancamento as Integer plus the item code read
                            ' through LongValue with 0 as the second argument.
                            Dim LancamentoImpostoServico As New Mivorio.Empresarial.Servico.RegrasImpostoServico.LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.NotaFiscal)

                            LancamentoImpostoServico.GerarBaseCalculoImpostosServicos(CInt(Cd_lancamento), LongValue(rs.Fields("CD_ITEM"), 0))

                            rs.MoveNext()
                        Loop
                    End If
                End If
            End If
            ' Reached on the normal path even when the sum is zero, closing whichever of the two
            ' queries is open.
            rs.Close() : rs = Nothing
        Catch ex As Exception
            Fechar_Recordset(rs)
        End Try
    End Sub

    ''' <summary>
    ''' Lists operations as "NN - description"; when the table is empty it inserts codes 1 and 2
    ''' with user 0 and adds the same two entries, so the first call on an empty database both
    ''' creates and shows them.
    ''' </summary>
    Public Sub Get_Operacoes_Requisicao(Formulario As Form, Combo As ComboBox)
        Try
            Combo.Items.Clear()
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()
            Dim rs As New ADODB.Recordset
            Dim Sql As String = ""
            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT CD_OPERACAO, DS_OPERACAO FROM DBO.TBL_REQUISICAO_TIPO_OPERACAO"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, rs, Sql) : Sql = ""
                If .RecordCount > 0 Then
                    While .EOF = False
                        ' The "00" format pads the code to two digits, so code 1 with SAÍDA
                        ' becomes "01 - SAÍDA"; codes above 99 keep all their digits.
                        Combo.Items.Add(Format(CDbl(.Fields("CD_OPERACAO").Value), "00") & " - " & .Fields("DS_OPERACAO").Value)
                        .MoveNext()
                    End While
                Else
                    CnBanco.Execute("INSERT INTO DBO.TBL_REQUISICAO_TIPO_OPERACAO(CD_OPERACAO, DS_OPERACAO, CD_USUARIO, CD_USUARIOAT) VALUES (1, 'SAÍDA', 0, 0)")
                    CnBanco.Execute("INSERT INTO DBO.TBL_REQUISICAO_TIPO_OPERACAO(CD_OPERACAO, DS_OPERACAO, CD_USUARIO, CD_USUARIOAT) VALUES (2, 'ENTRADA', 0, 0)")
                    Combo.Items.Add("01 - SAÍDA")
                    Combo.Items.Add("02 - ENTRADA")
                End If
                .Close() : rs = Nothing
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the flag is True: reads the entity's PR_DESCONTO_FINANCEIRO, falls back to 0
    ''' when it is missing or non-numeric, writes it onto the invoice, then calls GravarMD5 with the
    ''' same row filter.
    ''' </summary>
    Public Sub Atualiza_Desconto_Financeiro(Formulario As Form, X_Deduzir_Desconto_Financeiro As Boolean, Cod_Entidade As String, Cod_Lancamento As String)
        Try
            ' Non-numeric codes become 0 so the SQL stays valid; the lookup and update then target
            ' code 0.
            If Not IsNumeric(Cod_Entidade) Then Cod_Entidade = "0"
            If Not IsNumeric(Cod_Lancamento) Then Cod_Lancamento = "0"
            If X_Deduzir_Desconto_Financeiro = True Then
                Dim Desconto = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, "PR_DESCONTO_FINANCEIRO", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cod_Entidade)
                If Not IsNumeric(Desconto) Then Desconto = "0"
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Desconto Financeiro."
                Application.DoEvents()
                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                             "SET PR_DESCONTO_FINANCEIRO = " & Replace(CDbl(Desconto), ",", ".") & " WHERE CD_LANCAMENTO = " & Cod_Lancamento)
                GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento}", "TBL_NOTAS_FATURAMENTO")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name)
        End Try
    End Sub

    ''' <summary>
    ''' For each document, inserts the link row, then at most one referenced-document row; an
    ''' exception ends the loop in Catch, leaving documents already written in place.
    ''' </summary>
    Public Sub Gerar_Documentos_Importados(Formulario As Form, Documentos As List(Of Documentos_Importados))
        Try

            For Each Documento In Documentos
                frm_Principal.st_Status.Text = "Aguarde... Gravando Documentos Importados."
                Application.DoEvents()
                ' Text fields are wrapped in quotes with embedded single quotes doubled; the other
                ' fields are concatenated as they render.
                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS(" &
                                "    CD_NOTA," &
                                "                CD_ITEM," &
                                "                CD_LANCAMENTO_ORIGEM," &
                                "                CD_ITEM_ORIGEM," &
                                "                CD_ORIGEM, " &
                                "                DS_ORIGEM," &
                                "                X_DEVOLUCAO," &
                                "                X_SERVICO )" & vbNewLine & "VALUES                                                  (" &
                                Documento.Cod_Nota & ", " & Documento.Cod_Item & ", " & Documento.Cod_Lancamento_Origem & ", " & Documento.Cod_Item_Origem & ", " & Documento.Cod_Origem & ", '" & Replace(Documento.Ds_Origem, "'", "''") & "', " & Documento.Is_Devolucao & ", " & Documento.Is_Servico & ")")


                If Trim(Documento.nrChave_NFe) <> "" Then
                    ' The count against note and key prevents a second row with the same key for a
                    ' note when an import is repeated.
                    If Busca_Count("DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA", "CD_NOTA = " & Documento.Cod_Nota & " AND NR_CHAVE_NFE = '" & Replace(Documento.nrChave_NFe, "'", "''") & "'") = 0 Then
                        ' CLng needs a numeric document number; anything else throws and the
                        ' remaining documents are not processed.
                        CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA (CD_NOTA, NR_DOCUMENTO, NR_CHAVE_NFE) VALUES (" & Documento.Cod_Nota & ", " & CLng(Documento.nrDocumento) & ", '" & Replace(Documento.nrChave_NFe, "'", "''") & "')")
                    End If
                End If

                ' This branch and the one above exclude each other on the key, so a keyless
                ' document gets a referenced row only when Cod_Item_Origem is 1.
                If Documento.Cod_Item_Origem = 1 And Trim(Documento.nrChave_NFe) = "" Then
                    ' Duplicates here are found by document number compared as a quoted string,
                    ' while the insert stores it through CLng.
                    If Busca_Count("DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA", "CD_NOTA = " & Documento.Cod_Nota & " AND NR_DOCUMENTO = '" & Replace(Documento.nrDocumento, "'", "''") & "'") = 0 Then
                        ' The date is written as compact yyyyMMdd with a fixed midnight time, a
                        ' form SQL Server reads the same under any language setting; CDate throws
                        ' on an unparseable date and ends the loop.
                        CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA (CD_NOTA, NR_DOCUMENTO, NR_CHAVE_NFE, DS_UF, DT_EMISSAO, NR_CNPJ, DS_MODALIDADE, NR_SERIE) " &
                                        "VALUES (" & Documento.Cod_Nota & ", " & CLng(Documento.nrDocumento) & ", '" & Replace(Documento.nrChave_NFe, "'", "''") & "','" & Replace(Documento.Ds_UF, "'", "''") & "','" & CDate(Documento.Dt_Emissao).ToString("yyyyMMdd 00:00:00") & "','" & Replace(Documento.NR_CNPJ, "'", "''") & "','" & Replace(Documento.modalidade, "'", "''") & "', '" & Replace(Documento.Nr_Serie, "'", "''") & "' )")
                    End If
                End If
            Next

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Builds a WebProxy from the current user's Internet Settings key, returning Nothing when
    ''' ProxyEnable is not 1 or when any step fails, since the Catch path ends without a Return.
    ''' </summary>
    Public Function Get_Proxy() As WebProxy
        Dim RK As Microsoft.Win32.RegistryKey = Nothing
        Try
            Dim retorno As WebProxy = Nothing

            RK = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings", False)
            ' A missing key leaves RK as Nothing and raises in Catch; a missing ProxyEnable value
            ' compares as not equal to 1.
            If RK.GetValue("ProxyEnable") = 1 Then

                ' ProxyServer must be exactly "host:port", as in "host:3128" giving host "host"
                ' and port 3128; a missing port or a per-protocol list fails on the index or
                ' Integer conversion and goes to Catch.
                Dim strArrTcp() As String = Split(RK.GetValue("ProxyServer"), ":")

                Dim DsProxy As String
                Dim PortProxy As Integer
                DsProxy = strArrTcp(0)
                PortProxy = strArrTcp(1)

                Dim proxy As New WebProxy(DsProxy, PortProxy)

                If X_Solicitar_Senha_Internet_Proxy _
            AndAlso Ds_Usuario_Internet_Proxy = "" Then
                    ' The global user name is read again after the dialog, so credentials are
                    ' attached only if it was filled in by then.
                    frm_Senha_Proxy.ShowDialog()
                End If

                If Ds_Usuario_Internet_Proxy <> "" Then
                    Dim CredentialCache As New NetworkCredential(Ds_Usuario_Internet_Proxy, Ds_Senha_Internet_Proxy, "")
                    proxy.Credentials = CredentialCache
                End If

                retorno = proxy
            End If

            Return retorno
        Catch ex As Exception
            Trata_Erros(String.Format("Verifique as configurações de Proxy da Rede Local.{0}{1}{2}Natureza do Evento: {3}", vbNewLine, ex.Message, vbNewLine, Reflection.MethodBase.GetCurrentMethod.Name), "Procedures")
        Finally
            ' Runs on every exit path, including errors, so the registry handle is released.
            If RK IsNot Nothing Then RK.Close()
        End Try
    End Function

    ''' <summary>
    ''' After a confirmation whose default is No and a date check, copies the current user's
    ''' TMP_INVENTARIO rows into TBL_INVENTARIO_FECHAMENTO stamped with that date, allowing one
    ''' closing per user and date.
    ''' </summary>
    Public Sub Fechamento_Inventario(Dt_Inventario As String, Formulario As Form)
        Try

            If MsgBox("CONFIRMAR FECHAMENTO DE INVENTÁRIO?", vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            If IsDate(Dt_Inventario) Then

                Dim RsTemp As New ADODB.Recordset
                Dim Sql As String = ""

                With RsTemp
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT COUNT(*) AS TOTAL " &
                          "FROM DBO.TBL_INVENTARIO_FECHAMENTO " &
                            "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                              "AND (DT_FECHAMENTO = '" & Format(CDate(Dt_Inventario), "yyyyMMdd") & "')"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, RsTemp, Sql) : Sql = ""

                    ' COUNT(*) always returns exactly one row, so the field is read without a
                    ' RecordCount check.
                    If CDbl(.Fields("TOTAL").Value) <= 0 Then

                        ' Both column lists must stay in the same order, with DT_FECHAMENTO last,
                        ' matched by the literal date; if the user has no temporary rows, nothing
                        ' is copied but success is still reported.
                        CnBanco.Execute("INSERT INTO DBO.TBL_INVENTARIO_FECHAMENTO(CD_USUARIO, CD_EMPRESA, CD_MATERIAL, CD_FILIAL, DS_EMPRESA, DS_FILIAL, DS_MATERIAL, DS_UNIDADE, NR_CNPJ_EMPRESA, NR_IE_EMPRESA, NR_CNPJ_FILIAL, NR_IE_FILIAL, NR_ESTOQUE_ATUAL, NR_ESTOQUE_POSICAO, VL_CUSTO_MEDIO, VL_CUSTO_MEDIO_POSICAO, CD_SUBGRUPO, DS_SUBGRUPO, CD_GRUPO, DS_GRUPO, CD_MARCA, DS_MARCA, CD_IDENTIFICACAO, NR_INDICE, DS_ENDERECO, DS_COMPLEMENTO, DS_CIDADE, NR_CEP, DS_BAIRRO, DS_UF, NR_INSCMUNICIPAL, NR_INSCRICAO_JUNTA_COMERCIAL, DT_REGISTRO_JUNTA_COMERCIAL, NR_NUMERO, CD_CONTACTB, NR_QUANTIDADE_COLETOR, NR_QUANTIDADE_DIFERENCA, X_CONFERIDO, NR_INDICADOR_PROPRIEDADE, CD_ENTIDADE_PROPRIEDADE," &
                                      "      DT_FECHAMENTO)" &
                                        "SELECT                                    " &
                                              "CD_USUARIO, CD_EMPRESA, CD_MATERIAL, CD_FILIAL, DS_EMPRESA, DS_FILIAL, DS_MATERIAL, DS_UNIDADE, NR_CNPJ_EMPRESA, NR_IE_EMPRESA, NR_CNPJ_FILIAL, NR_IE_FILIAL, NR_ESTOQUE_ATUAL, NR_ESTOQUE_POSICAO, VL_CUSTO_MEDIO, VL_CUSTO_MEDIO_POSICAO, CD_SUBGRUPO, DS_SUBGRUPO, CD_GRUPO, DS_GRUPO, CD_MARCA, DS_MARCA, CD_IDENTIFICACAO, NR_INDICE, DS_ENDERECO, DS_COMPLEMENTO, DS_CIDADE, NR_CEP, DS_BAIRRO, DS_UF, NR_INSCMUNICIPAL, NR_INSCRICAO_JUNTA_COMERCIAL, DT_REGISTRO_JUNTA_COMERCIAL, NR_NUMERO, CD_CONTACTB, NR_QUANTIDADE_COLETOR, NR_QUANTIDADE_DIFERENCA, X_CONFERIDO, NR_INDICADOR_PROPRIEDADE, CD_ENTIDADE_PROPRIEDADE," &
                                      " '" & Format(CDate(Dt_Inventario), "yyyyMMdd") & "'" &
                                        " FROM DBO.TMP_INVENTARIO" &
                                          " WHERE CD_USUARIO = " & Codigo_Usuario)

                        MsgBox("FECHAMENTO REALIZADO COM SUCESSO!", vbInformation, My.Application.Info.Title)
                    Else
                        MsgBox("JÁ EXISTE FECHAMENTO DE INVENTÁRIO PARA O PERÍODO E USUÁRIO ATUAL!" & vbNewLine & "NÃO É POSSÍVEL REALIZAR O FECHAMENTO.", vbExclamation, My.Application.Info.Title)
                    End If

                    .Close() : RsTemp = Nothing
                End With

            Else
                MsgBox("DATA DO INVENTÁRIO INVÁLIDA!", vbExclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name)
        End Try
    End Sub

    ''' <summary>
    ''' True means the user authorized a sale despite an old or missing last sale;
    ''' X_Registro_Periodo set True means no authorization was needed, because the check is off or
    ''' the last sale is recent. Invalid input returns False without touching that flag.
    ''' </summary>
    Public Function Bloqueia_Ultima_Venda_Entidade(Formulario As Form, Cod_Entidade As String, Nr_Dias As Long, Optional ByRef X_Registro_Periodo As Boolean = False) As Boolean
        Dim Retorno As Boolean
        Retorno = False
        If Not IsNumeric(Cod_Entidade) Then
            Exit Function
        Else
            If Nr_Dias <= 0 Then
                Exit Function
            End If
        End If


        Dim X_Bloquear_Entidades_Dia_Ultima_Venda As Boolean = False
        Dim DtHora As DataSet = New DataSet
        DtHora = Funcoes.Get_Configuracoes_Padrao_Sistema

        If DtHora.Tables.Count > 0 Then
            If DtHora.Tables(0).Rows.Count > 0 Then
                ' This conversion runs outside the Try, so a setting that does not convert to
                ' Boolean raises to the caller.
                X_Bloquear_Entidades_Dia_Ultima_Venda = DtHora.Tables(0).Rows(0).Item("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").ToString()
            End If
        End If
        If X_Bloquear_Entidades_Dia_Ultima_Venda = True Then
            Try
                Dim RsTemp As New ADODB.Recordset
                Dim Sql As String = ""
                With RsTemp

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' TOP 1 with descending DT_EMISSAO picks the latest invoice with CD_STATUS 2,
                    ' and DATEDIFF counts day boundaries up to the server's current date.
                    Sql = "SELECT TOP 1 DT_EMISSAO, NR_DOCUMENTO, DATEDIFF(DAY, DT_EMISSAO, GETDATE()) AS NR_DIAS FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_STATUS = 2) AND (CD_CLIENTE = " &
                        Cod_Entidade & ") ORDER BY DT_EMISSAO DESC"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, RsTemp, Sql) : Sql = ""
                    If .RecordCount > 0 Then
                        ' With Nr_Dias 90, a sale 120 days old triggers the prompt, while exactly
                        ' 90 counts as within the period.
                        If CDbl(.Fields("NR_DIAS").Value) > Nr_Dias Then
                            If MsgBox("DATA DA ÚLTIMA VENDA " & Format(CDate(.Fields("DT_EMISSAO").Value), "dd/MM/yyyy") & ", FAVOR ATUALIZAR DADOS CADASTRAIS!" & vbNewLine & vbNewLine & "DESEJA AUTORIZAR A VENDA ?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                                Retorno = True
                            Else
                                Retorno = False
                            End If
                        Else
                            Retorno = False
                            X_Registro_Periodo = True
                        End If
                    Else
                        If MsgBox("CLIENTE AINDA NÃO POSSUI VENDA!" & vbNewLine & vbNewLine & "DESEJA AUTORIZAR A VENDA ?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Retorno = True
                        Else
                            Retorno = False
                        End If

                    End If

                    .Close() : RsTemp = Nothing

                End With
            Catch ex As Exception
                ' Any failure after the check is enabled denies the sale and leaves
                ' X_Registro_Periodo unchanged.
                Retorno = False
                Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name)
            End Try
        Else
            X_Registro_Periodo = True
        End If

        Return Retorno
    End Function

    ''' <summary>
    ''' Runs the same latest-sale query as Bloqueia_Ultima_Venda_Entidade but only warns; it returns
    ''' False solely when the guards exit early and True otherwise, even after an error.
    ''' </summary>
    Public Function Verifica_Ultima_Venda_Entidade(Formulario As Form, Cod_Entidade As String, Nr_Dias As Long) As Boolean
        If Not IsNumeric(Cod_Entidade) Then
            Exit Function
        Else
            If Nr_Dias <= 0 Then
                Exit Function
            End If
        End If

        Try
            Dim RsTemp As New ADODB.Recordset
            Dim Sql As String = ""
            With RsTemp

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT TOP 1 DT_EMISSAO, NR_DOCUMENTO, DATEDIFF(DAY, DT_EMISSAO, GETDATE()) AS NR_DIAS FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_STATUS = 2) AND (CD_CLIENTE = " &
                    Cod_Entidade & ") ORDER BY DT_EMISSAO DESC"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, RsTemp, Sql) : Sql = ""
                If .RecordCount > 0 Then
                    If CDbl(.Fields("NR_DIAS").Value) > Nr_Dias Then
                        MsgBox("DATA DA ÚLTIMA VENDA " & Format(CDate(.Fields("DT_EMISSAO").Value), "dd/MM/yyyy") & ", FAVOR ATUALIZAR DADOS CADASTRAIS!", vbExclamation, My.Application.Info.Title)
                    End If

                End If
                .Close() : RsTemp = Nothing

            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name)
        End Try
        Return True
    End Function
End Module
