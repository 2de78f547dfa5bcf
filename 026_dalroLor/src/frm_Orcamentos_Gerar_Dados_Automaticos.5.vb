' Handles the invoice work of this form: reversing a purchase entry's stock, copying an issued
' note's key onto purchase entries, and producing and sending an electronic invoice for one grid
' row. Every database call uses the shared connection ConexaoBd.CnBanco, and
' Criar_Comando_Parametros supplies the parameterized commands behind each "?" placeholder.
' Gera_NFe depends on form state set before it runs: Nr_ChaveNFE, X_Gerar_Outras,
' Ds_Tabela_Gerar_NF, Ds_Campo_Gerar_NF and the nfe object. It reports its outcome by colouring
' the grid row green or coral. Each method catches its own exceptions and passes them to
' Trata_Erros, so callers never see them.
Imports System.Data.OleDb
Imports ADODB
Imports Newtonsoft.Json
Imports Mivorio.Structures

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form


#Region "   Notas Fiscais"

    ''' <summary>
    ''' Builds a text command on the shared connection and appends one positional input parameter
    ''' per value, in argument order. The number of values must therefore match the "?" marks in
    ''' Sql. Every value, numeric ones included, is converted with CStr and sent as adVarChar, so
    ''' the server converts them back when comparing with numeric columns.
    ''' </summary>
    Private Function Criar_Comando_Parametros(ByVal Sql As String, ByVal ParamArray Valores() As Object) As ADODB.Command

        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = ConexaoBd.CnBanco
        Cmd.CommandText = Sql
        Cmd.CommandType = CommandTypeEnum.adCmdText

        For Each Valor As Object In Valores
            ' Nothing and DBNull both become an empty string, so a missing value is sent as ""
            ' rather than as a database null.
            Dim Texto As String = If(Valor Is Nothing OrElse IsDBNull(Valor), String.Empty, CStr(Valor))
            ' Math.Max keeps the declared size at least 1. An empty value gets size 1 and "12345"
            ' gets size 5.
            Cmd.Parameters.Append(Cmd.CreateParameter(String.Empty, DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Texto.Length), Texto))
        Next

        Return Cmd

    End Function

    ''' <summary>
    ''' Undoes the stock effects of purchase entry Cod_Entrada, one item row at a time from the
    ''' header-item join. For each item it recalculates stock through the procedure, then deletes
    ''' the kardex rows with origin 1 for this entry. Lot and warehouse balances are recalculated
    ''' only where the item has those codes.
    ''' </summary>
    Private Sub Cancela_Compra(ByVal Cod_Entrada As Long)

        Try

            Dim Mat As New ADODB.Recordset
            Dim Sql As String = String.Empty

            With Mat

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ID, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_LOTE, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.DT_ENTRADA, " &
                      "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_EMPRESA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ALMOXARIFADO  " &
                      "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA INNER JOIN DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ON DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA WHERE(DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = " & Cod_Entrada & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Mat, Sql)

                Sql = String.Empty

                ' An entry with no items does nothing here and only closes the recordset.
                If .RecordCount > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Cancelando Estoque - NF Entrada."
                    Application.DoEvents()

                    Do Until .EOF
                        ' The arguments are the company, origin 1, the entry code, the item id,
                        ' the entry date formatted as yyMMdd, the branch and the material, all
                        ' joined into one statement string.
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " &
                                                      .Fields("CD_EMPRESA").Value & ", 1," & Cod_Entrada & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                        ' These four deletes filter only by origin and entry, not by item. The
                        ' first item removes every matching row, and later passes find nothing
                        ' left to delete.
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " & vbTab & vbTab & "        WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Cod_Entrada & ")")
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " & vbTab & vbTab & "        WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Cod_Entrada & ")")
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES         WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Cod_Entrada & ")")
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO  WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Cod_Entrada & ")")

                        ' IsNumeric is false for null or empty lot codes, so items without a lot
                        ' skip the lot recalculation. The warehouse check below works the same
                        ' way.
                        If IsNumeric(.Fields("CD_LOTE").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If

                        If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If

                        .MoveNext()

                    Loop

                End If

                .Close()

            End With

            Mat = Nothing

        Catch ex As Exception
            ' Failures are only reported. An error part-way through leaves the items already
            ' processed reversed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the key and document number of the issued note with code Cod_Lancamento_OutrasNF. When
    ''' a key exists, it writes both onto every purchase entry whose CD_NOTA_EMITIDA equals that
    ''' code, as one update inside a transaction.
    ''' </summary>
    Private Sub Atualiza_ChaveNFe_Entrada(ByVal Cod_Lancamento_OutrasNF As String)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do Lançamento."
            Application.DoEvents()

            Dim Mat As New ADODB.RecordsetClass

            Dim Sql As String = ""

            With Mat

                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT NR_CHAVE_NFE, NR_DOCUMENTO FROM DBO.SEL_NOTAS_EMITIDAS WHERE (CD_NOTA = ?)"
                ' The parameterized command acts as the recordset source, so the note code is
                ' bound as text instead of being joined into the SQL.
                .Open(Criar_Comando_Parametros(Sql, Cod_Lancamento_OutrasNF), , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                ' Codigo_Pesquisado is reset to 0 on every call, whether or not a row is found.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' If no row comes back, or the key is null, no transaction is opened and nothing
                ' is written.
                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields("NR_CHAVE_NFE").Value) Then
                        ' If Execute throws, Transacao_Finalizar is skipped and control moves to
                        ' the Catch.
                        Call Transacao_Iniciar(Me)
                        Criar_Comando_Parametros(" UPDATE dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET NR_CHAVE_NFE = ?, NR_DOCUMENTO = ? WHERE CD_NOTA_EMITIDA = ?", .Fields("NR_CHAVE_NFE").Value, .Fields("NR_DOCUMENTO").Value, Cod_Lancamento_OutrasNF).Execute()
                        Call Transacao_Finalizar(Me)

                    End If
                End If

                .Close()

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Produces the electronic invoice for one grid row: it builds, signs and validates the XML,
    ''' then transmits it. After that it fetches the return, records history and colours the row by
    ''' the status read back from the table. The value 14 or 15 passed to every nfe call is chosen
    ''' by X_Gerar_Outras.
    ''' </summary>
    Private Sub Gera_NFe(ByVal Nr_Documento As String, ByVal Cod_Lancamento_NF As String, ByVal Nr_Linha_Grid_NF As Long, ByVal X_Retransmissao As Boolean)

        Try

            lbl_Serie_NF.Text = dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).Cells("CD_SERIE_NF").Value
            lbl_Codigo_Lancamento_NF.Text = Cod_Lancamento_NF

            'Ganhar um Tempo
            Application.DoEvents()


            'Situacao de acordo com o Retorno
            Dim Situacao_Retorno_NFE As String = ""

            ' Only rows whose stored return status is "103", "104" or "105" query the protocol
            ' before anything else is done.
            If IsDBNull(dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).Cells("CD_STATUS_NFE_RETORNO").Value) = False AndAlso (dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).Cells("CD_STATUS_NFE_RETORNO").Value = "103" Or
                dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).Cells("CD_STATUS_NFE_RETORNO").Value = "104" Or dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).Cells("CD_STATUS_NFE_RETORNO").Value = "105") Then

                frm_Chamou = Name
                Cursor.Current = Cursors.WaitCursor

                ' The version is the last four characters of the status label, so a label ending
                ' in "4.00" picks the second case. Any other version matches no case and skips the
                ' query, but the status is still re-read below.
                Dim versao = Microsoft.VisualBasic.Right(frm_Principal.st_Versao_NFE.Text, 4)

                Select Case versao
                    Case Is = "1.00"

                        If Not X_Gerar_Outras Then
                            nfe.WS_Consulta_NFE(Ds_Nome_Certificado, nfe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), Nr_ChaveNFE, 14)
                        Else
                            nfe.WS_Consulta_NFE(Ds_Nome_Certificado, nfe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), Nr_ChaveNFE, 15)
                        End If

                    Case Is = "3.10", Is = "4.00"

                        If Not X_Gerar_Outras Then
                            nfe.WS_Consulta_NFE_3_10(Ds_Nome_Certificado, nfe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), Nr_ChaveNFE, 14, X_Recepcao_NFE_Eventos)
                        Else
                            nfe.WS_Consulta_NFE_3_10(Ds_Nome_Certificado, nfe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), Nr_ChaveNFE, 15, X_Recepcao_NFE_Eventos)
                        End If

                End Select

                frm_Principal.st_Status.Text = "Aguarde... Buscando Status da NF-e."
                Application.DoEvents()

                ' Situacao_Retorno_NFE is filled here only for the statuses above. Otherwise it
                ' stays "" until it is read again after transmission.
                Situacao_Retorno_NFE = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_STATUS_NFE_RETORNO", Ds_Tabela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF, "", "")

            End If

            ' Lançamento não faturado e Retorno das NFes
            If Not IsNumeric(Nr_Documento) Then

                ' For an unbilled entry the XML is built and signed into the Validacao folder. If
                ' the signed file fails the schema, the XML is stored, the errors are kept for the
                ' row, the row turns coral and the method exits.
                If Not X_Gerar_Outras Then
                    nfe.CriaXmlNfeFaturamento(Nr_ChaveNFE, Cod_Lancamento_NF)
                Else
                    nfe.XML_NFE_Outras_Notas_3_10(Nr_ChaveNFE, Cod_Lancamento_NF)
                End If

                Dim verifica_Assinatura = nfe.Assinar(Nr_ChaveNFE, "0", Ds_Nome_Certificado, "Validacao")

                If verifica_Assinatura <> "" Then

                    If Not nfe.ValidaXml(My.Application.Info.DirectoryPath & "\NFe\Validacao\" & Nr_ChaveNFE & "-nfe_sign.xml", nfe.GetSchemaNFe("nfe"), IIf(Not X_Gerar_Outras, 14, 15)) Then

                        If Not X_Gerar_Outras Then
                            nfe.Grava_XML_DataBase(Cod_Lancamento_NF, Nr_ChaveNFE, My.Application.Info.DirectoryPath & "\NFe\Validacao\" & Nr_ChaveNFE & "-nfe_sign.xml", 14)
                        Else
                            nfe.Grava_XML_DataBase(Cod_Lancamento_NF, Nr_ChaveNFE, My.Application.Info.DirectoryPath & "\NFe\Validacao\" & Nr_ChaveNFE & "-nfe_sign.xml", 15)
                        End If

                        dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.LightCoral
                        Vetor_Falha_NFe(Nr_Linha_Grid_NF) = nfe.Erros

                        Me.Cursor = Cursors.Default

                        Exit Sub

                    End If

                End If

            End If

            ' Lançamento não faturado e não Gerar XML de Validação
            If Not IsNumeric(Nr_Documento) Then

                ' Reached by an unbilled entry whose XML validated or could not be signed. In
                ' either case the method stops here, so unbilled entries are never transmitted.
                MsgBox("Lançamento [ " & Cod_Lancamento_NF & " ]  ainda não foi Faturado. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.LightCoral
                Exit Sub

            End If

            Me.Cursor = Cursors.WaitCursor

            lbl_Codigo_Lancamento_NF.Text = Cod_Lancamento_NF

            frm_Chamou = Name
            If Not X_Gerar_Outras Then
                ' The XML is built again for the billed case, because the earlier build ran only
                ' for unbilled entries.
                nfe.CriaXmlNfeFaturamento(Nr_ChaveNFE, Cod_Lancamento_NF)
            Else
                nfe.XML_NFE_Outras_Notas_3_10(Nr_ChaveNFE, Cod_Lancamento_NF)
            End If

            ' Reset on each call. It becomes True only when an other-type note is actually sent,
            ' and that gates the purchase-entry update further down.
            isTransmitiuOutraNF = False

            ' Efetua o envio somente se status não seja 100
            If Not Situacao_Retorno_NFE = "100" AndAlso Not nfe.Assinar(Nr_ChaveNFE, "0", Ds_Nome_Certificado, "Assinadas") = "" Then

                dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "-"

                If Not nfe.ValidaXml(My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & Nr_ChaveNFE & "-nfe_sign.xml", nfe.GetSchemaNFe("nfe"), IIf(Not X_Gerar_Outras, 14, 15)) Then

                    dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.LightCoral
                    dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "Falha NF-e"
                    dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).Cells("DS_ERRO_VALIDACAO").Value = nfe.Erros
                    dgv_Pesquisa.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = True

                    Vetor_Falha_NFe(Nr_Linha_Grid_NF) = nfe.Erros

                    Me.Cursor = Cursors.Default
                    Exit Sub

                Else

                    ' The key is saved on the launch row before sending, so the row keeps it even
                    ' if transmission or the return fails.
                    Criar_Comando_Parametros("UPDATE DBO." & Ds_Tabela_Gerar_NF & " SET NR_CHAVE_NFE = ? WHERE " & Ds_Campo_Gerar_NF & " = ?", Nr_ChaveNFE, Cod_Lancamento_NF).Execute()


                    ' Envio da NFe

                    If Not X_Gerar_Outras Then
                        nfe.WS_EnviarNFE_3_10(Ds_Nome_Certificado, nfe.WS_Endereco("NFeAutorizacao", Nothing, 0), Nr_ChaveNFE, 14, False)
                    Else

                        nfe.WS_EnviarNFE_3_10(Ds_Nome_Certificado, nfe.WS_Endereco("NFeAutorizacao", Nothing, 0), Nr_ChaveNFE, 15, False)
                        isTransmitiuOutraNF = True

                    End If

                    ' A fixed 8 second pause on the form's thread between sending and asking for
                    ' the return. The window does not respond during it.
                    System.Threading.Thread.Sleep(8000)

                    If Not X_Gerar_Outras Then
                        nfe.WS_Retorno_NFE_3_10(Ds_Nome_Certificado, nfe.WS_Endereco("NFeRetAutorizacao", Nothing, 0), Nr_ChaveNFE, 14, X_Recepcao_NFE_Eventos)
                    Else
                        nfe.WS_Retorno_NFE_3_10(Ds_Nome_Certificado, nfe.WS_Endereco("NFeRetAutorizacao", Nothing, 0), Nr_ChaveNFE, 15, X_Recepcao_NFE_Eventos)
                    End If

                    If Not X_Gerar_Outras Then
                        ' The signed XML is stored after the return is fetched, whatever that
                        ' return was.
                        nfe.Grava_XML_DataBase(Cod_Lancamento_NF, Nr_ChaveNFE, My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & Nr_ChaveNFE & "-nfe_sign.xml", 14)
                    Else
                        nfe.Grava_XML_DataBase(Cod_Lancamento_NF, Nr_ChaveNFE, My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & Nr_ChaveNFE & "-nfe_sign.xml", 15)
                    End If
                End If
            End If

            Codigo_Pesquisado = Cod_Lancamento_NF

            frm_Principal.st_Status.Text = "Aguarde... Gravando Historicos NF-e."
            Application.DoEvents()

            ' Mid keeps at most the first 44 characters of the key. The user code is joined into
            ' the SQL, and the key and document number are bound as parameters.
            Criar_Comando_Parametros("INSERT INTO DBO.TBL_NFE_HISTORICOS (CD_ORIGEM, CD_USUARIO, NR_CHAVE_NFE, NR_DOCUMENTO) " &
                                                            "VALUES (1, " & Codigo_Usuario & ", ?, ?)", Mid(Nr_ChaveNFE, 1, 44), Nr_Documento).Execute()


            frm_Principal.st_Status.Text = "Aguarde... Buscando Status da NF-e."
            Application.DoEvents()


            ' This fresh read of the status is what decides the row colour and the purchase-entry
            ' update below.
            Situacao_Retorno_NFE = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_STATUS_NFE_RETORNO", Ds_Tabela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF, "", "")

            ' Copies the key and document number to the linked purchase entries, as
            ' Atualiza_ChaveNFe_Entrada does, but only for a note sent in this call that came back
            ' with "100".
            If isTransmitiuOutraNF And Situacao_Retorno_NFE = "100" Then
                Criar_Comando_Parametros(" UPDATE dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET NR_CHAVE_NFE = ?, NR_DOCUMENTO = ? WHERE CD_NOTA_EMITIDA = ?", Nr_ChaveNFE, Nr_Documento, Cod_Lancamento_NF).Execute()
            End If

            ' The series is re-read from the launch table with the same filter and passed on with
            ' the document, key and status.
            Call Atualiza_Chave_Lancamento_Serie(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_SERIE_NF", Ds_Tabela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF, "", ""), Nr_Documento, Nr_ChaveNFE, Situacao_Retorno_NFE)

            Me.Cursor = Cursors.Default

            If Situacao_Retorno_NFE = "100" Then

                'NFe Autorizadas
                If Variaveis.X_WebService Then

                    ' A non-numeric launch code leaves the sub here, before the row is coloured
                    ' green.
                    If Not IsNumeric(Cod_Lancamento_NF) Then Exit Sub

                    Dim Mivorio_Tributario As New Mivorio_Tributario
                    ' The connection wrapper is filled from the shared main and log connections,
                    ' and the export settings are loaded before the launch is posted.
                    Dim CnBanco As New jalneMex.Conexao

                    CnBanco.CnBanco_Principal = ConexaoBd.CnBanco
                    CnBanco.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                    CnBanco.X_Database_Log_Principal = X_Database_Log
                    Call Get_Exportacao_Arquivos("frm_Integracao_WS_Mivorio_Tributario", False)

                    If Not X_Gerar_Outras Then
                        ' Billing launches and other-note launches are posted through different
                        ' methods of the integration object.
                        Mivorio_Tributario.LctoFisSai_Faturamento(Cod_Lancamento_NF, True, True)
                    Else
                        Mivorio_Tributario.LctoFisSai_Outras_Notas_Saidas(Cod_Lancamento_NF, True)
                    End If
                End If

                dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.PaleGreen
            Else
                ' Any status other than "100" shows the web service send response as the error
                ' text, reveals the failure column, colours the row coral and deselects it.
                dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "Falha NF-e"
                dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).Cells("DS_ERRO_VALIDACAO").Value = nfe.Retorno_WS_Envio
                dgv_Pesquisa.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = True

                dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.LightCoral
                dgv_Pesquisa.Rows(Nr_Linha_Grid_NF).Selected = False
            End If

        Catch ex As Exception
            ' The exception message is reported together with this method's name. The row's colour
            ' stays as it was before the error.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

#End Region


End Class
