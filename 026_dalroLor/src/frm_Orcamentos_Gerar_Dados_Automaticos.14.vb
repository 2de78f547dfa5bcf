' Turns a note into an accounts-receivable title with its installments, and reads a document
' status, both through the shared ADO connection ConexaoBd.CnBanco. Gera_Contas_AReceber first
' checks whether a title already references the note. When none does, it inserts a header by
' INSERT ... SELECT from a generation view, looks the new header's CD_LANCAMENTO back up by the
' same note key, and copies each installment row into the installments table under that key. The
' form-level flag X_Gerar_Outras switches the header query and insert between billing-note and
' issued-note columns. Errors in either method go to Trata_Erros, and recordsets are closed in
' Finally blocks.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form

    'Declaração de Variaveis
    ''' <summary>
    ''' Returns the CD_STATUS of the row whose key column equals the given code. A non-numeric code,
    ''' a missing row or any error leaves the default 0.
    ''' </summary>
    Private Function Documento_Status(ByVal Cod_Lancamento_NF As String) As Byte

        Dim RsTemp As New ADODB.Recordset

        Try

            ' Exit Try still runs the Finally block, so the recordset is closed and no query is
            ' sent.
            If IsNumeric(Cod_Lancamento_NF) = False Then Exit Try

            Dim SQL As String = ""

            With RsTemp
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            End With

            ' Table and key column come from the form-level Ds_Tabela_Gerar_NF and
            ' Ds_Campo_Gerar_NF. The code is concatenated unquoted, so it must be the numeric
            ' value checked above; for example, code 15 gives WHERE (column = 15).
            SQL = "SELECT CD_STATUS FROM " & "DBO." & Ds_Tabela_Gerar_NF & " WHERE " & "(" & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTemp, SQL)
            SQL = String.Empty

            ' With no matching row the recordset is at EOF, so reading the field raises and the
            ' Catch reports it through Trata_Erros.
            Documento_Status = RsTemp.Fields("CD_STATUS").Value

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(RsTemp)
        End Try

    End Function
    ''' <summary>
    ''' Returns True when the title already exists or after the header and installments are
    ''' inserted, and False when any step throws. Cod_Moeda and Vl_Cotacao only matter on the
    ''' billing-note path, where a numeric currency code with a positive rate fills the
    ''' foreign-currency columns.
    ''' </summary>
    Private Function Gera_Contas_AReceber(ByVal X_Movimenta_Limite_Credito As Boolean, ByVal Cod_Moeda As String, ByVal Vl_Cotacao As String,
                                          ByVal Cod_Lancamento_NF As String, ByVal Num_Documento As String) As Boolean
        Dim RsTemp_SEL As New ADODB.Recordset
        Dim RsTemp_LAN As New ADODB.Recordset
        Dim RsTemp_PRC As New ADODB.Recordset
        Try

            Dim Cod_Lancamento As Long = 0

            ' Long.Parse throws on non-numeric text, which sends the call to the Catch with False.
            ' Otherwise the code is rewritten in invariant form, so "0042" becomes "42", before it
            ' is concatenated into every query below.
            Cod_Lancamento_NF = Long.Parse(Cod_Lancamento_NF, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Titulos a Receber."
            ' DoEvents lets the status bar repaint before the blocking database calls that follow.
            Application.DoEvents()

            Dim SQL As String = ""

            With RsTemp_SEL
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            End With

            If X_Gerar_Outras = False Then
                'Verificar se o Titulo Ja Foi Gerado
                SQL = "SELECT CD_LANCAMENTO FROM " & "DBO.TBL_FINANCEIRO_TITULOS_ARECEBER" & " WHERE CD_NOTA_FATURAMENTO " & " = " & Cod_Lancamento_NF
            Else
                'Verificar se o Titulo Ja Foi Gerado
                SQL = "SELECT CD_LANCAMENTO FROM " & "DBO.TBL_FINANCEIRO_TITULOS_ARECEBER" & " WHERE CD_NOTA_EMITIDA " & " = " & Cod_Lancamento_NF
            End If
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTemp_SEL, SQL)
            SQL = String.Empty

            ' A header already tied to this note makes the call succeed with no inserts, so
            ' repeated calls do not duplicate the title; the check looks only at the header, never
            ' at installments.
            If RsTemp_SEL.RecordCount > 0 Then
                RsTemp_SEL.Close()
                RsTemp_SEL = Nothing

                Gera_Contas_AReceber = True
                Exit Function

            ElseIf RsTemp_SEL.RecordCount = 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Receber."
                Application.DoEvents()
                If X_Gerar_Outras = False Then
                    ' Only the billing-note path uses Num_Documento, normalized like the note
                    ' code; the issued-note insert takes NR_DOCUMENTO from its view instead.
                    Num_Documento = Long.Parse(Num_Documento, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
                    ' Vl_Cotacao is a string compared with 0 through implicit conversion.
                    ' VL_TITULO_MOEDA is VL_TOTAL divided by the rate, which goes through CDbl and
                    ' CStr and has its decimal comma swapped for a dot so SQL reads a number: with
                    ' rate "5,25" and VL_TOTAL 1050 the column gets 1050 / 5.25 = 200.
                    If IsNumeric(Cod_Moeda) = True AndAlso Vl_Cotacao > 0 Then
                        'Gerar a Conta A Receber Com Moeda Estrangeira
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA_FATURAMENTO, " &
                                                   "   CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, CD_MOEDA, VL_TITULO_MOEDA, " &
                                                   "                            VL_COTACAO, DS_ESPECIE,    X_MOVIMENTA_LIMITE_CREDITO) SELECT 	    		       		             CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO,          46, " &
                                                   "             CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_EMISSAO,    NR_PARCELAS, DS_OBS, " & Num_Documento & ", VL_TOTAL,  CD_MOEDA, VL_TOTAL / " & Replace(CStr(CDbl(Vl_Cotacao)), ",", ".") & ", VL_COTACAO, 'NF', " &
                                                   "     " & Convert.ToInt32(X_Movimenta_Limite_Credito) & " FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF)

                    Else
                        ' Same header columns without VL_TITULO_MOEDA and VL_COTACAO. In both
                        ' billing-note inserts DT_EMISSAO also fills DT_LANCAMENTO, and the
                        ' Boolean flag is written as 1 or 0 via Convert.ToInt32.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA_FATURAMENTO, " &
                                                   "   CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, CD_MOEDA,  DS_ESPECIE,    X_MOVIMENTA_LIMITE_CREDITO) SELECT 	    		       		             CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO,          46, " &
                                                   "             CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_EMISSAO,    NR_PARCELAS, DS_OBS, " & Num_Documento & ", VL_TOTAL,  CD_MOEDA, 'NF', " &
                                                    "     " & Convert.ToInt32(X_Movimenta_Limite_Credito) & " FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF)

                    End If

                Else

                    ' The issued-note header reads from SEL_GERA_TITULOS_ARECEBER_NOTAS_EMITIDAS
                    ' and maps CD_ENTIDADE to CD_CLIENTE and CD_NOTA to CD_NOTA_EMITIDA. It sets
                    ' neither currency nor the credit-limit flag, so X_Movimenta_Limite_Credito
                    ' has no effect on this path.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, " &
                                               " CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA_EMITIDA, CD_ORIGEM_DADOS, " &
                                               "CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO,   DS_ESPECIE) SELECT 	    		       		             CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA,         46, " &
                                               "             CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_EMISSAO,    NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TOTAL,   'NF'  " &
                                               "    FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_EMITIDAS WHERE CD_NOTA = " & Cod_Lancamento_NF)

                End If

            End If

            RsTemp_SEL.Close()
            RsTemp_SEL = Nothing
            RsTemp_SEL = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Gerado pelo Cabeçalho."
            Application.DoEvents()

            With RsTemp_LAN
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            End With

            ' The new header key is found by the same note column used in the existence check.
            ' With several matches only the first row's key is used; with none, the installments
            ' below are written with CD_LANCAMENTO 0.
            If X_Gerar_Outras = False Then
                SQL = "SELECT CD_LANCAMENTO FROM " & "DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " & " WHERE CD_NOTA_FATURAMENTO " & " = " & Cod_Lancamento_NF
            Else
                SQL = "SELECT CD_LANCAMENTO FROM " & "DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " & " WHERE CD_NOTA_EMITIDA " & " = " & Cod_Lancamento_NF
            End If
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTemp_LAN, SQL)
            SQL = String.Empty

            If RsTemp_LAN.RecordCount = 0 Then
                Cod_Lancamento = 0
            Else
                Cod_Lancamento = RsTemp_LAN.Fields("CD_LANCAMENTO").Value
            End If

            RsTemp_LAN.Close()
            RsTemp_LAN = Nothing
            RsTemp_LAN = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas do Titulos a Receber."
            Application.DoEvents()

            With RsTemp_PRC
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            End With

            ' Installments always come from TBL_NOTAS_FATURAMENTO_PARCELAS matched on
            ' CD_LANCAMENTO, whichever value X_Gerar_Outras has.
            SQL = "SELECT CD_LANCAMENTO, CD_CARTEIRA, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA FROM " & "DBO.TBL_NOTAS_FATURAMENTO_PARCELAS " _
                               & " WHERE CD_LANCAMENTO " & " = " & Cod_Lancamento_NF

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTemp_PRC, SQL)
            SQL = String.Empty

            If RsTemp_PRC.RecordCount > 0 Then
                ' Each row becomes one INSERT. A null CD_CARTEIRA is written as the literal NULL,
                ' the due date as a yyyy-MM-dd string read with CONVERT style 102, and VL_PARCELA
                ' with its decimal comma replaced by a dot.
                Do While RsTemp_PRC.EOF <> True
                    'Gerar Todas as Parcelas
                    If X_Gerar_Outras = False Then
                        ' The foreign-currency branch adds VL_PARCELA_MOEDA as VL_PARCELA divided
                        ' by the rate, for example 525 / 5.25 = 100.
                        If IsNumeric(Cod_Moeda) = True AndAlso Vl_Cotacao > 0 Then

                            'Gerar a Conta A Receber Com Moeda Estrangeira
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS(    CD_LANCAMENTO,           CD_CARTEIRA," &
                                                   "                                                             NR_PARCELA,                         CD_USUARIO,             CD_USUARIOAT, " &
                                                   "      DT_VENCIMENTO,                                                                                     VL_PARCELA," &
                                                   "                                       VL_PARCELA_MOEDA) VALUES " &
                                                   "                                                     (" & Cod_Lancamento & " , " &
                                                   IIf(IsDBNull(RsTemp_PRC.Fields("CD_CARTEIRA").Value) = True, "NULL", RsTemp_PRC.Fields("CD_CARTEIRA").Value) & ", " & RsTemp_PRC.Fields("NR_PARCELA").Value & ", " &
                                                   Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(RsTemp_PRC.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " &
                                                   Replace(RsTemp_PRC.Fields("VL_PARCELA").Value, ",", ".") & ", " & Replace(RsTemp_PRC.Fields("VL_PARCELA").Value / CDbl(Vl_Cotacao), ",", ".") & ")")

                        Else

                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS(    CD_LANCAMENTO,           CD_CARTEIRA," &
                                                   "                                                             NR_PARCELA,                         CD_USUARIO,             CD_USUARIOAT, " &
                                                   "      DT_VENCIMENTO,                                                                                     VL_PARCELA) VALUES " &
                                                   "                                                     (" & Cod_Lancamento & " , " &
                                                   IIf(IsDBNull(RsTemp_PRC.Fields("CD_CARTEIRA").Value) = True, "NULL", RsTemp_PRC.Fields("CD_CARTEIRA").Value) & ", " & RsTemp_PRC.Fields("NR_PARCELA").Value & ", " &
                                                   Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(RsTemp_PRC.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " &
                                                   Replace(RsTemp_PRC.Fields("VL_PARCELA").Value, ",", ".") & ")")

                        End If

                    Else

                        ' The issued-note branch writes the same values in a different column
                        ' order and never fills VL_PARCELA_MOEDA.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS(    CD_LANCAMENTO, " &
                                                "                       NR_PARCELA, CD_USUARIO, CD_USUARIOAT, CD_CARTEIRA," &
                                                "                                                            DT_VENCIMENTO,                                                                                     VL_PARCELA) VALUES " &
                                                "                                                     (" & Cod_Lancamento & " , " & RsTemp_PRC.Fields("NR_PARCELA").Value & ", " &
                                                Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " &
                                                IIf(IsDBNull(RsTemp_PRC.Fields("CD_CARTEIRA").Value) = True, "NULL", RsTemp_PRC.Fields("CD_CARTEIRA").Value) & ", " &
                                                " CONVERT(DATETIME, '" & Format(CDate(RsTemp_PRC.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " &
                                                Replace(RsTemp_PRC.Fields("VL_PARCELA").Value, ",", ".") & ")")

                    End If

                    ' MoveNext advances toward EOF; without it the loop would insert the same
                    ' installment forever.
                    RsTemp_PRC.MoveNext()
                Loop
            End If

            RsTemp_PRC.Close()
            RsTemp_PRC = Nothing
            RsTemp_PRC = Nothing

            frm_Principal.st_Status.Text = "Pronto. Titulos Gerados com Sucesso."
            Cod_Lancamento = 0

            Gera_Contas_AReceber = True

        Catch ex As Exception
            ' No transaction is opened here, so a failure after the header insert leaves the
            ' header and any installments already written in place. A later call for the same note
            ' then returns True at the existence check.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Gera_Contas_AReceber = False
        Finally
            ' Finally runs on every exit, including the early return for an existing title, to
            ' release all three recordsets.
            Fechar_Recordset(RsTemp_SEL)
            Fechar_Recordset(RsTemp_LAN)
            Fechar_Recordset(RsTemp_PRC)
        End Try

    End Function
End Class
