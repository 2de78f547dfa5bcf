' Automates invoicing of the quote whose code is in lbl_Cod, working through the shared connection
' cnBanco. Item unit prices can first be refreshed from the product catalog. Before invoicing
' there are checks for an already-invoiced status, missing CFOP and stock. Faturar_Lancamento then
' runs one transaction: it may get a document number, calls Obter_ChaveAcesso_NFE for NF-e
' documents and changes the status. Atualizar_Estoque recalculates stock for each item in a second
' transaction. Form-level values X_Gerar_Outras, Ds_Tabela_Gerar_NF, Ds_Tabela_Item_Gerar_NF and
' Ds_Campo_Gerar_NF choose the tables, key field and document kind ("NFV" or "NFO") that every
' method uses.
Imports ADODB

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form

    '
    ' Variaveis Globais
    '

    '
    '
    ' Estruturas Funcoes
    '
    Private Function Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto(Optional ByVal X_Validar As Boolean = True, Optional ByVal X_Atualizar_Vencido As Boolean = False) As Boolean
        ' For each item of the quote, sets VL_UNITARIO to the catalog sale price, recomputes
        ' VL_TOTAL and logs the change. Afterwards the quote's due date can be moved to the server
        ' login date; any exception goes to Trata_Erros.
        Try
            ' The status text and DoEvents let the main form repaint before the blocking database
            ' work starts.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Itens da Nota Atual."
            '
            Call Application.DoEvents()
            '
            Dim rst As New Recordset
            Dim Qry As String = ""
            '
            With rst
                '
                .ActiveConnection = cnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' guard below relies on; a server-side forward-only cursor would report -1.
                .CursorLocation = CursorLocationEnum.adUseClient
                '
                Qry = "SELECT CD_ID, CD_ORCAMENTO, CD_ITEM, CD_MATERIAL, VL_UNITARIO " & _
                      "FROM DBO.TBL_ORCAMENTOS_ITENS " & _
                      "WHERE CD_ORCAMENTO = " & lbl_Cod.Text
                '
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst, Qry)
                '
                Qry = String.Empty
                '
                If .RecordCount > 0 Then
                    '
                    Dim Valor_Venda_Cad_Produto As String = ""
                    '
                    Do While Not .EOF

                        ' The price comes back as a string and may use a comma as the decimal
                        ' separator, so the UPDATE below swaps it for a dot; for example "12,50"
                        ' becomes the SQL literal 12.50.
                        Valor_Venda_Cad_Produto = Busca_Valor_Venda_Cad_Produto(.Fields("CD_MATERIAL").Value)

                        ' This UPDATE must run before the VL_TOTAL one, because VL_TOTAL is
                        ' computed from the stored VL_UNITARIO; with price 12.50 and quantity 4 it
                        ' becomes 50.00. The recordset row still holds the price read when it was
                        ' opened, and the per-item log passes that as the previous value.
                        cnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_UNITARIO = " & Replace(Valor_Venda_Cad_Produto, ",", ".") & " WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value & " AND CD_ITEM =" & .Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)
                        '
                        cnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_TOTAL = VL_UNITARIO * NR_QUANTIDADE WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value & " AND CD_ITEM =" & .Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)
                        '
                        Call Atualiza_Registro_D4(lbl_Cod.Text, rst.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", True, 1)

                        '
                        'Gravar Log Gerar Orçamentos Automaticamente
                        '
                        Call Gravar_Log_Manual(.Fields("CD_ID").Value, "TBL_ORCAMENTOS_ITENS", "txt_VlUnitario", Valor_Venda_Cad_Produto, .Fields("VL_UNITARIO").Value, Me)
                        '
                        .MoveNext()
                        '
                    Loop

                    ' This single quote-level log entry is written only when the quote has at
                    ' least one item.
                    Call Gravar_Log_Manual(lbl_Cod.Text, "TBL_ORCAMENTOS", "txt_VlUnitario", "ATUALIZOU VALOR UNITARIO DE ACORDO COM VALOR DO CADASTRO DO PRODUTO - FUNCAO: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Me)

                End If
                '
                .Close()
                '
            End With
            rst = Nothing
            '
            If X_Atualizar_Vencido AndAlso IsDate(Dt_Servidor_Login) Then

                ' Runs only when X_Atualizar_Vencido is set and Dt_Servidor_Login parses as a
                ' date. The yyyy-MM-dd literal is read the same way by SQL Server whatever its
                ' language setting. GravarMD5 is then called for that quote row, and the textbox
                ' shows the new date.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Data Vencimento Orçamento Atual."
                '
                Call Application.DoEvents()
                '
                cnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET DT_VENCIMENTO = '" & Format(CDate(Dt_Servidor_Login), "yyyy-MM-dd") & "' WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                '
                Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")

                '
                txt_DtVencimento.Text = Dt_Servidor_Login

            End If

        Catch ex As Exception
            ' The message includes the method name so the error report shows where it happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Reads the X_SEG_NR_FORM flag of the current filial (Codigo_Filial) and hands over to
    ''' Documento_Fatura with form 1. Nr_Documento is passed ByRef, so the callee can set the number
    ''' for this method's caller.
    ''' </summary>
    Private Sub Documento_NotaFiscal(ByVal X_NFe As Boolean, ByVal X_NFSe As Boolean, ByVal Cod_Lancamento_NF As String, ByRef Nr_Documento As String)
        Try
            '
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações do Formulário."
            '
            Call Application.DoEvents()

            Dim rst As New Recordset
            Dim Qry As String = ""
            '
            With rst
                '
                .ActiveConnection = cnBanco
                ' A client-side cursor, as in the other methods, so the field can be read right
                ' after the query opens.
                .CursorLocation = CursorLocationEnum.adUseClient
                '
                Qry = "SELECT X_SEG_NR_FORM FROM DBO.TBL_EMPRESAS_FILIAIS WHERE (CD_FILIAL = " & Codigo_Filial & ")"
                '
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst, Qry)
                '
                Qry = String.Empty
                '
                Select Case .Fields("X_SEG_NR_FORM").Value
                    Case False
                        Call Documento_Fatura(1, X_NFe, X_NFSe, Cod_Lancamento_NF, Nr_Documento)
                    Case True
                        Call Documento_Fatura(1, X_NFe, X_NFSe, Cod_Lancamento_NF, Nr_Documento)
                End Select
                '
                .Close()
                '
            End With
            rst = Nothing
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' True only when the status is STATUS_FATURADO and at least one of X_NFe or X_NFSe is set; it
    ''' then also shows the message. With both flags False, it returns False even for an invoiced
    ''' document, and it never changes its ByRef arguments.
    ''' </summary>
    Private Function X_Nota_Faturada(ByRef X_NFe As Boolean, ByRef X_NFSe As Boolean, ByVal Cod_Lancamento_NF As Integer) As Boolean
        '
        'Verificar se Lancamento ja foi Faturado
        '
        If (Documento_Status(Cod_Lancamento_NF) = STATUS_FATURADO And X_NFe) Or (Documento_Status(Cod_Lancamento_NF) = STATUS_FATURADO And X_NFSe) Then
            MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", MsgBoxStyle.Information, My.Application.Info.Title)
            Return True
        Else
            Return False
        End If
        '
    End Function

    ''' <summary>
    ''' The document kind is "NFO" when X_Gerar_Outras is set and "NFV" otherwise, checked under the
    ''' company Codigo_Empresa and the given filial.
    ''' </summary>
    Private Function X_Documento_Faturado_Sefaz(ByVal codigoLancamentoNotaFiscal As Integer, ByVal codigoFilial As Integer) As Boolean

        Return IsDocumentoFaturadoSefaz(If(X_Gerar_Outras, "NFO", "NFV"), codigoLancamentoNotaFiscal, Codigo_Empresa, codigoFilial)

    End Function

    ''' <summary>
    ''' Inverts Busca_CFOP_Lancamento: when that returns True, this returns False, meaning no
    ''' material lacks a CFOP. The filter is the field name in Ds_Campo_Gerar_NF, then " = " and the
    ''' code, e.g. "&lt;field&gt; = 15".
    ''' </summary>
    Private Function X_Material_Sem_CFOP(ByVal Cod_Lancamento_NF As Integer) As Boolean
        '
        Call Atualizar_Menu_Status("Aguarde... Verificando CFOP's.")
        '
        Return If(Busca_CFOP_Lancamento(Ds_Tabela_Item_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF), False, True)
        '
    End Function

    ''' <summary>
    ''' Adds up item quantities per CME, material, lot and warehouse, and checks each total with
    ''' Verifica_Estoque_Material. It returns False on the first group without stock and True when
    ''' all pass or there are no rows. As a side effect it clears
    ''' X_Movimenta_Limite_Credito_Documento_Fatura when any row has X_MOVIMENTA_LIMITE_CREDITO
    ''' False; it never sets that flag to True.
    ''' </summary>
    Private Function X_Produto_Tem_Estoque(ByVal Cod_Lancamento_NF As Integer, ByVal Cod_Filial As Integer) As Boolean
        '
        Call Atualizar_Menu_Status("Aguarde... Verificando Estoque.")
        '
        Dim Qry As String = String.Empty
        Dim rst As New Recordset
        With rst
            '
            .ActiveConnection = cnBanco
            ' When X_Gerar_Outras is not set, the thread then sleeps for
            ' Nr_Segundos_Servidor_Aplicacao seconds after the query opens; a value of 2 freezes
            ' the form for 2000 ms.
            .CursorLocation = CursorLocationEnum.adUseClient
            '
            If X_Gerar_Outras = False Then
                '
                Qry = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, CD_CME, CD_MATERIAL, ISNULL(CD_LOTE, 0) AS CD_LOTE, ISNULL(CD_ALMOXARIFADO, 0) AS CD_ALMOXARIFADO, X_VENDA_ORDEM, X_EXPORTACAO, X_MOVIMENTA_LIMITE_CREDITO " &
                      "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " &
                      "WHERE " & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF & " " &
                      "GROUP BY CD_CME, CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO, X_VENDA_ORDEM, X_EXPORTACAO, X_MOVIMENTA_LIMITE_CREDITO"
            Else
                ' The constant zero columns keep the same column names as the other query, so the
                ' loop reads the same fields. Because 0 equals False in VB, every row in this mode
                ' clears the credit-limit flag.
                Qry = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, CD_CME, CD_MATERIAL, ISNULL(CD_LOTE, 0) AS CD_LOTE, ISNULL(CD_ALMOXARIFADO, 0) AS CD_ALMOXARIFADO, 0 AS X_VENDA_ORDEM, 0 AS X_EXPORTACAO, 0 AS X_MOVIMENTA_LIMITE_CREDITO " &
                      "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " &
                      "WHERE " & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF & " " &
                      "GROUP BY CD_CME, CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO"
            End If
            '
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst, Qry)
            '
            Qry = String.Empty
            '
            If Not X_Gerar_Outras Then Call System.Threading.Thread.Sleep(1000 * Nr_Segundos_Servidor_Aplicacao) ' Como Apos Faturar o Lancamento realiza o Updtade no Estoque, Devemdos Aguardar o Tempo de Latencia do Servidor
            '
            If .RecordCount > 0 Then ' Se Não Tiver Estoque Disponível nos Itens do Orçamento, Lançamento já Foi Feito
                '
                Do While Not .EOF
                    '
                    If Not Verifica_Estoque_Material(.Fields("CD_CME").Value, .Fields("CD_MATERIAL").Value, Cod_Filial, .Fields("NR_QUANTIDADE").Value, .Fields("CD_LOTE").Value, .Fields("CD_ALMOXARIFADO").Value, True, False, 0, False) Then
                        ' The recordset is closed before the early return because the normal Close
                        ' below is skipped.
                        rst.Close()
                        rst = Nothing
                        Return False
                    End If
                    '
                    If .Fields("X_MOVIMENTA_LIMITE_CREDITO").Value = False Then X_Movimenta_Limite_Credito_Documento_Fatura = False
                    '
                    .MoveNext()
                    '
                Loop
                '
            End If
            '
            .Close()
            '
        End With
        ' Reached when every group had stock or the query returned no rows.
        rst = Nothing
        '
        Return True
        '
    End Function

    ''' <summary>
    ''' Builds the parts of the NF-e access key and passes them to nfe.ChaveAcesso_NFE_3_10. The key
    ''' it returns is stored with Grava_Chave_Acesso_NF under "NFV" or "NFO"; errors go to
    ''' Trata_Erros.
    ''' </summary>
    Public Sub Obter_ChaveAcesso_NFE(ByVal Cod_Lancamento_NF As Integer, ByVal NrCPFCNPJ As String, ByVal Nr_SerieDanfe As String, ByVal Nr_Documento As String)
        Try
            Dim nfe As New nfe

            '
            Dim Dt_Atual As DateTime = Busca_DataHora_Servidor(1)
            '
            'Obter Chave Acesso NF-e
            '
            NrCPFCNPJ = Replace(Replace(Replace(NrCPFCNPJ, ".", ""), "/", ""), "-", "")
            '
            Dim cUF As String
            Dim AnoCha As String
            Dim MesCha As String
            Dim CNPJ As String
            Dim Modelo As String
            Dim Serie As String
            Dim numero As String
            Dim tpEMis As String
            Dim Chave As String

            ' The state code is derived from the UF text shown in the main form's status bar.
            cUF = (nfe.UF_N(frm_Principal.st_UF.Text))
            ' Year gives four digits and Mid keeps the last two; Month is converted without
            ' padding, so March yields "3".
            AnoCha = Mid(Year(Dt_Atual), 3, 2)
            MesCha = Month(Dt_Atual)
            CNPJ = NrCPFCNPJ
            Modelo = "55"
            ' CDbl followed by the "000" format pads the series, so "7" becomes "007"; a
            ' non-numeric series throws and is caught below.
            Serie = Format(CDbl(Nr_SerieDanfe), "000")
            numero = Nr_Documento
            ' Assigning the integer 1 to the string gives "1"; cDV starts empty and is passed to
            ' the key builder.
            tpEMis = 1
            '
            Dim cDV As String = ""
            '
            Chave = nfe.ChaveAcesso_NFE_3_10(cUF, AnoCha, MesCha, CNPJ, Modelo, Serie, numero, tpEMis, cDV, "", Cod_Lancamento_NF)
            '
            'Gravar Chave de Acesso Nota Fiscal (NF-e)
            '
            Call Grava_Chave_Acesso_NF(If(X_Gerar_Outras = False, "NFV", "NFO"), Chave, Cod_Lancamento_NF)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs in a transaction. Only pending or cancelled documents get a number (and an NF-e key);
    ''' other statuses skip that step and keep AutoriacaoFaturar True. If the transaction cannot
    ''' start, it returns False at once.
    ''' </summary>
    Private Function Faturar_Lancamento(ByVal Cod_Lancamento_NF As Integer, _
                                        ByRef X_NotaFiscal As Boolean, _
                                        ByRef X_NFe As Boolean, _
                                        ByVal Cod_Filial As Integer, _
                                        ByVal Cod_Serie_NF As Integer, _
                                        ByVal NrCPFCNPJ As String, ByVal NrSerieDanfe As String, ByRef Nr_Documento As String) As Boolean
        '
        Call Atualizar_Menu_Status("Aguarde... Faturando Documento.")
        '
        Dim AutoriacaoFaturar As Boolean = True
        '
        If Not Transacao_Iniciar(Me) Then
            Return False
        End If
        '
        ' Obter Numero do Documento
        '
        If Documento_Status(Cod_Lancamento_NF) = STATUS_PENDENTE Or Documento_Status(Cod_Lancamento_NF) = STATUS_CANCELADO Then
            If Not Obter_Documento_NotaFiscal(X_NFe, Cod_Lancamento_NF, Cod_Filial, Cod_Serie_NF, NrSerieDanfe, NrCPFCNPJ, Nr_Documento) Then
                AutoriacaoFaturar = False
            End If

        End If
        '
        ' Atualizar Status Pendente para Faturado
        '
        If AutoriacaoFaturar Then
            ' Documento_Status is read again for each check, so the cancelled check sees what the
            ' pending update has just written.
            If Documento_Status(Cod_Lancamento_NF) = STATUS_PENDENTE Then Faturar_Lancamento_Pendente(Cod_Lancamento_NF)
            If Documento_Status(Cod_Lancamento_NF) = STATUS_CANCELADO Then Faturar_Lancamento_Cancelado(Cod_Lancamento_NF)
        End If

        ' Transacao_Finalizar is called even when getting the number failed; if it fails, the
        ' result is False as well.
        If Not Transacao_Finalizar(Me) Then
            AutoriacaoFaturar = False
        End If

        Return AutoriacaoFaturar

    End Function

    ''' <summary>
    ''' Documento_NotaFiscal_Numero fills Nr_Documento ByRef. On success an NF-e key may be built,
    ''' and the number is written to the grid: row 3 for sales and row 1 for other documents. The
    ''' grid must therefore have at least 4 or 2 rows, otherwise Rows() throws to the caller.
    ''' </summary>
    Private Function Obter_Documento_NotaFiscal(ByRef X_NFe As Boolean, ByVal Cod_Lancamento_NF As Integer, ByVal Cod_Filial As Integer, ByVal Cod_Serie_NF As Integer, ByVal Nr_SerieDanfe As String, ByVal Nr_CPFCNPJ As String, ByRef Nr_Documento As String) As Boolean
        '
        Call Atualizar_Menu_Status("Aguarde... Pesquisando Número da Última Nota da Filial.")
        '
        If Documento_NotaFiscal_Numero(X_NFe, Nr_Documento, Cod_Filial, Cod_Serie_NF, Cod_Lancamento_NF) Then
            '
            'Obter Chave Acesso NF-e
            '
            If X_NFe Then Obter_ChaveAcesso_NFE(Cod_Lancamento_NF, Nr_CPFCNPJ, Nr_SerieDanfe, Nr_Documento)
            '
            'Gerando Automaticamente Numero Documento com Base no Formulário Configuradodo no Cadastro da Filial
            '
            If Not X_Gerar_Outras Then
                dgv_Pesquisa.Rows(3).Cells("NR_DOCUMENTO").Value = Nr_Documento
            Else
                dgv_Pesquisa.Rows(1).Cells("NR_DOCUMENTO").Value = Nr_Documento
            End If

            '
            Call Atualizar_Menu_Status("Aguarde...")
            '
            Return True
            '
        Else
            '
            Return False
            '
        End If
        '
    End Function

    ''' <summary>
    ''' CD_STATUS 2 plus the emission date, taken from the server clock; CONVERT style 112 gives
    ''' yyyymmdd.
    ''' </summary>
    Private Sub Faturar_Lancamento_Pendente(ByRef Cod_Lancamento_NF As Integer)
        '
        cnBanco.Execute("UPDATE DBO." & Ds_Tabela_Gerar_NF & " SET CD_STATUS = 2, DT_EMISSAO = CONVERT(CHAR(8),GETDATE(),112) WHERE (" & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF & ")")
        '
    End Sub

    ''' <summary>
    ''' Only the status changes here, so a cancelled document keeps its earlier DT_EMISSAO.
    ''' </summary>
    Private Sub Faturar_Lancamento_Cancelado(ByRef Cod_Lancamento_NF As Integer)
        '
        Call Atualizar_Menu_Status("Aguarde... Faturando Documento.")
        '
        'Atualizar Status Cancelado para Faturado
        '
        cnBanco.Execute("UPDATE DBO." & Ds_Tabela_Gerar_NF & " SET CD_STATUS = 2 WHERE (" & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF & ")")
        '
    End Sub

    ''' <summary>
    ''' In its own transaction, joins the header with its items and calls PROCEDURE_CALCULA_ESTOQUE
    ''' once per item. Each call passes the company, movement code 41 (sale) or 43 (other), the
    ''' document code, the item id, the date as yyMMdd, the filial and the material. With no joined
    ''' rows, no procedure runs but the transaction is still finalized.
    ''' </summary>
    Private Function Atualizar_Estoque(ByVal Cod_Lancamento_NF As Integer) As Boolean
        '
        Call Atualizar_Menu_Status("Aguarde... Atualizando Estoque.")
        '
        If Not Transacao_Iniciar(Me) Then
            Return False
        End If
        '
        'Atualizar Estoque
        '
        Dim Qry As String = String.Empty
        Dim rst As New Recordset
        With rst
            '
            .ActiveConnection = cnBanco
            ' A client-side cursor so the RecordCount guard below sees the real count.
            .CursorLocation = CursorLocationEnum.adUseClient
            '
            Qry = "SELECT DBO." & Ds_Tabela_Gerar_NF & "." & Ds_Campo_Gerar_NF & ", DBO." & Ds_Tabela_Item_Gerar_NF & ".CD_ID, DBO." & Ds_Tabela_Gerar_NF & ".DT_EMISSAO, DBO." & Ds_Tabela_Gerar_NF & ".CD_FILIAL, DBO." & Ds_Tabela_Gerar_NF & ".CD_EMPRESA, DBO." & Ds_Tabela_Item_Gerar_NF & ".CD_MATERIAL " &
                  "FROM DBO." & Ds_Tabela_Gerar_NF & " INNER JOIN DBO." & Ds_Tabela_Item_Gerar_NF & " ON DBO." & Ds_Tabela_Gerar_NF & "." & Ds_Campo_Gerar_NF & " = DBO." & Ds_Tabela_Item_Gerar_NF & "." & Ds_Campo_Gerar_NF & " " &
                  "WHERE(DBO." & Ds_Tabela_Gerar_NF & "." & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF & ")"
            '
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst, Qry)
            '
            Qry = String.Empty
            '
            If .RecordCount > 0 Then
                '
                Do While Not .EOF
                    '
                    If Not X_Gerar_Outras Then
                        '
                        cnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 41," & .Fields("CD_LANCAMENTO").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)
                        '
                    Else
                        '
                        cnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 43," & .Fields("CD_NOTA").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)
                        '
                    End If
                    '
                    .MoveNext()
                    '
                Loop
                '
            End If
            '
            .Close()
            '
        End With
        ' The result depends only on Transacao_Finalizar; if Transacao_Iniciar failed, nothing was
        ' queried.
        rst = Nothing
        '
        If Not Transacao_Finalizar(Me) Then
            Return False
        Else
            Return True
        End If
        '
    End Function

End Class
