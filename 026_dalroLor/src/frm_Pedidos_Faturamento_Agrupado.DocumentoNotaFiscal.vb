' Gives a generated note its document number and NSU from the branch's series counters, then
' generates accounting entries, delivery-control rows and printed messages, and checks for
' instalments. Verifica_Origem has to run first, because it sets the shared fields
' Ds_Tabela_Gerar_NF, Ds_Campo_Gerar_NF, Ds_Tabela_Parcela_Gerar_NF and X_Gerar_Outras that every
' other method reads to choose between sales-note and other-note tables. Keys reach most SQL text
' through Codigo_Numerico. The newer helpers instead pass parameters through Executar_Consulta.
' Failures are mostly reported through Trata_Erros, except in the numbering function, which only
' returns 0.
Imports ADODB
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Repositorio

''' <summary>
''' The document number, accounting, delivery control, messages and instalment check of a generated
''' invoice, the same steps the automatic quotation billing (frm_Orcamentos_Gerar_Dados_Automaticos)
''' runs for each note it generates.
''' </summary>
Partial Public Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 1 when the note has a number and an NSU, and 0 otherwise. Nr_Documento_NF is ByRef:
    ''' when the caller passes non-numeric text, the newly assigned number is written back to it.
    ''' </summary>
    Private Function Documento_NotaFiscal_Numero(ByVal X_NFe As Boolean, ByRef Nr_Documento_NF As String, ByVal Cod_Filial As String, ByVal Cod_Serie_NF As String, ByVal Cod_Lancamento_NF As String) As Byte

        Dim Ok_Nr_Nota_Gerado As Long = 1

        ' CRIANDO A CONEXAO COM O BANCO 
        Dim CnAux As New ADODB.Connection

        Try

            ' A second connection with the same connection string keeps the series counter update
            ' in its own transaction, apart from the main connection that updates the note.
            CnAux.ConnectionString = ConexaoBd.CnBanco.ConnectionString
            CnAux.Open()
            Dim RsDados As New ADODB.Recordset

            Dim Lnk_Select_Tabela_Principal As String = ""

            ' BUSCANDO NÚMERO DA ÚLTIMA NOTA EMITIDA 
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nr. Documento."
            Application.DoEvents()
            Aguarda_Tempo()

            With RsDados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' ISNULL makes a series that has never been used read as 0, so its first note
                ' becomes number 1.
                Lnk_Select_Tabela_Principal = "SELECT ISNULL(NR_ULTIMA_NOTA,0) AS NR_DOCUMENTO " &
                                              "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " &
                                              "WHERE (CD_SERIE = " & Codigo_Numerico(Cod_Serie_NF) & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Numerico(Cod_Filial) & ")"

                Abrir_RecordSet_SemNoLOCK(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsDados, Lnk_Select_Tabela_Principal)
                Lnk_Select_Tabela_Principal = String.Empty
                If .RecordCount > 0 Then

                    ' When the caller already supplies a numeric number, it is kept as is. The
                    ' duplicate check and the series update are skipped, and the function goes on
                    ' to the NSU step as a success.
                    If Not IsNumeric(Nr_Documento_NF) Then

                        ' For example, a last note of 1500 gives 1501. The sum is stored as text
                        ' in the ByRef argument.
                        Nr_Documento_NF = .Fields("NR_DOCUMENTO").Value + 1

                        ' The origin code passed to the series helpers is "NFV" for the sales
                        ' table and "NFO" for any other table. If the number is already used in
                        ' the series, the function fails instead of reusing it.
                        If Not Busca_Duplicidade_Lancamento_Serie(Cod_Serie_NF, Nr_Documento_NF, CStr(IIf(Ds_Tabela_Gerar_NF = "TBL_NOTAS_FATURAMENTO", "NFV", "NFO")), Cod_Lancamento_NF, CStr(Codigo_Empresa), Cod_Filial) Then

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Nr. da Nota do Documento."
                            Application.DoEvents()

                            ' The note receives its number first. The series counter is advanced
                            ' only after that, so both end up holding the same number.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO." & Ds_Tabela_Gerar_NF & " SET NR_DOCUMENTO = " & Codigo_Numerico(Nr_Documento_NF) & " WHERE (" & Ds_Campo_Gerar_NF & " = " & Codigo_Numerico(Cod_Lancamento_NF) & ")")

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Última NF Emitida."
                            Application.DoEvents()

                            ' The transaction on CnAux covers only the series counter update. The
                            ' note update above has already run on the main connection.
                            CnAux.BeginTrans()
                            CnAux.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_ULTIMA_NOTA = " & Codigo_Numerico(Nr_Documento_NF) & " WHERE (CD_SERIE = " & Codigo_Numerico(Cod_Serie_NF) & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Numerico(Cod_Filial) & ")")
                            CnAux.CommitTrans()
                            CnAux.Close()
                            CnAux = Nothing

                            ' This receives the same series, number, origin and key that the
                            ' duplicate check above used.
                            Gravar_Lancamento_Serie(Cod_Serie_NF, Nr_Documento_NF, CStr(IIf(Ds_Tabela_Gerar_NF = "TBL_NOTAS_FATURAMENTO", "NFV", "NFO")), Cod_Lancamento_NF, CStr(Codigo_Empresa), Cod_Filial)

                        Else

                            Exibe_Duplicidade_Lancamento_Serie(Cod_Serie_NF, Nr_Documento_NF, CStr(IIf(Ds_Tabela_Gerar_NF = "TBL_NOTAS_FATURAMENTO", "NFV", "NFO")), Cod_Lancamento_NF, CStr(Codigo_Empresa), Cod_Filial)
                            Ok_Nr_Nota_Gerado = 0

                        End If

                    End If
                Else

                    ' Having no counter row means the note's series is not registered for this
                    ' company and branch, so no number can be assigned.
                    MsgBox("Série da Nota Fiscal Informada no Lançamento " & Cod_Lancamento_NF & " não está Vinculada a Filial Atual", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Ok_Nr_Nota_Gerado = 0

                End If

                .Close()

            End With

            ' The NSU step also runs when the caller supplied the document number, because that
            ' path keeps the flag at 1.
            If Ok_Nr_Nota_Gerado = 1 Then

                ' BUSCANDO NÚMERO DA ÚLTIMA NSU EMITIDA 
                With RsDados
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Lnk_Select_Tabela_Principal = "SELECT ISNULL(NR_ULTIMA_NSU,0) AS NR_NSU " &
                                                  "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " &
                                                  "WHERE (CD_SERIE = " & Codigo_Numerico(Cod_Serie_NF) & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Numerico(Cod_Filial) & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsDados, Lnk_Select_Tabela_Principal)
                    Lnk_Select_Tabela_Principal = String.Empty
                    If .RecordCount > 0 Then

                        frm_Principal.st_Status.Text = "Aguarde... Gerando NSU."
                        Application.DoEvents()
                        ' Both the note and the series counter get the last NSU plus 1. For
                        ' example, 41 becomes 42 in both places, and a null counter gives 1.
                        ' DT_GERACAO_NSU takes the server's date.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO." & Ds_Tabela_Gerar_NF & " SET NR_NSU = " & .Fields("NR_NSU").Value + 1 & ", DT_GERACAO_NSU = GETDATE() WHERE (" & Ds_Campo_Gerar_NF & " = " & Codigo_Numerico(Cod_Lancamento_NF) & ")")
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Última NF Emitida."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_ULTIMA_NSU = " & .Fields("NR_NSU").Value + 1 & " WHERE (CD_SERIE = " & Codigo_Numerico(Cod_Serie_NF) & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Numerico(Cod_Filial) & ")")

                    Else

                        MsgBox("Série da Nota Fiscal Informada no Lançamento " & Cod_Lancamento_NF & " não está Vinculada a Filial Atual", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        Ok_Nr_Nota_Gerado = 0
                    End If

                    .Close()

                End With

            End If

            RsDados = Nothing
            Documento_NotaFiscal_Numero = CByte(Ok_Nr_Nota_Gerado)

        Catch ex As Exception
            ' Any exception yields 0 without a message, so the caller sees only the failure code.
            Ok_Nr_Nota_Gerado = 0
            Documento_NotaFiscal_Numero = CByte(Ok_Nr_Nota_Gerado)
        End Try

    End Function

    Private Sub Gera_Contabilizacao(ByVal Cod_Lancamento_NF As String, ByVal Cod_Filial As String, ByVal Cod_Forma_Pagamento As String)

        Try

            ' Accounting is skipped silently for other-operation notes, for non-numeric arguments
            ' and when X_Contabilizar is off.
            If X_Gerar_Outras Then Exit Sub

            If Not IsNumeric(Cod_Lancamento_NF) Then Exit Sub
            If Not IsNumeric(Cod_Filial) Then Exit Sub
            If Not IsNumeric(Cod_Forma_Pagamento) Then Exit Sub

            If Not X_Contabilizar Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento."
            Application.DoEvents()
            ' The numeric checks above keep the concatenated values numeric text. The key and the
            ' branch are the only values taken from the arguments.
            ConexaoBd.CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & Cod_Lancamento_NF & ", 1," & Cod_Filial & ", 1, 1")
            frm_Principal.st_Status.Text = "Contabilização Efetuada Com Sucesso."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Gera_Contabilizacao_Baixas(ByVal Cod_Lancamento_NF As String)

        Try

            ' Uses the same silent guards as Gera_Contabilizacao.
            If X_Gerar_Outras Then Exit Sub

            If Not IsNumeric(Cod_Lancamento_NF) Then Exit Sub

            If Not X_Contabilizar Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Contabilização Baixas Contas a Receber."
            Application.DoEvents()

            Dim RsDados As New ADODB.Recordset
            Dim Lnk_Select_Tabela_Principal As String

            ' ---------------------------------------------------------------------------------------------
            ' Faz um select para determinar quantas baixas de titulos a receber existem nesta nota de servico
            ' ---------------------------------------------------------------------------------------------
            With RsDados

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The join finds the write-offs of the receivable titles that belong to this note.
                ' Each row gives the instalment, the item and the title's branch.
                Lnk_Select_Tabela_Principal = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_ITEM, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA, " &
                                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL " &
                                                     "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " &
                                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO " &
                                                     "WHERE dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO = " & Cod_Lancamento_NF

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsDados, Lnk_Select_Tabela_Principal)
                Lnk_Select_Tabela_Principal = String.Empty

                ' ---------------------------------------------------------------------------------------------
                ' Contabilizando baixas de títulos a receber
                ' ---------------------------------------------------------------------------------------------
                frm_Principal.st_Status.Text = "Gerando Contabilização Baixa do Contas a Receber."
                Application.DoEvents()
                ' One procedure call is made per write-off, with type 6 and that row's branch,
                ' instalment and item. A note without write-offs makes no call.
                While Not .EOF
                    ConexaoBd.CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & .Fields("CD_NOTA_FATURAMENTO").Value & ", 6, " & .Fields("CD_FILIAL").Value & ", " & .Fields("NR_PARCELA").Value & ", " & .Fields("CD_ITEM").Value)
                    .MoveNext()
                End While

                frm_Principal.st_Status.Text = "Pronto.."
                .Close()
            End With
            RsDados = Nothing
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Gera_Controle_Entrega(ByVal Cod_Lancamento_NF As String)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando se usa Controle de Entrega."
            Application.DoEvents()
            ' The flag is read for the logged-in company and branch, not for the note's own
            ' branch.
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_USA_CONTROLE_ENTREGA", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Controle de Entrega."
                Application.DoEvents()
                If Not X_Gerar_Outras Then
                    ' Sales notes add credit quantities, with CD_CLIENTE as the entity and DS_CME
                    ' as the history text. The current user is recorded as both creator and last
                    ' updater.
                    ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_CONTROLE_ENTREGAS(CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,       DS_ORIGEM, DS_HISTORICO, DT_LANCAMENTO, NR_DOCUMENTO, NR_QUANTIDADE_CREDITO, VL_LANCAMENTO, NR_QUANTIDADE_VENDIDA, CD_NOTA_FATURAMENTO) " &
                                           "SELECT" & vbTab & vbTab & vbTab & "                       CD_CLIENTE,  CD_EMPRESA, CD_FILIAL, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_ORIGEM, DS_CME,       DT_LANCAMENTO, NR_DOCUMENTO, NR_QUANTIDADE_CREDITO, VL_LANCAMENTO, NR_QUANTIDADE,         CD_LANCAMENTO" &
                                           "       FROM DBO.SEL_GERA_CONTROLE_ENTREGA_NOTA_FATURAMENTO WHERE CD_LANCAMENTO = " & Codigo_Numerico(Cod_Lancamento_NF))
                Else
                    ' Other-operation notes add debit quantities and also carry the transporter.
                    ' Nothing is deleted first, unlike in Gera_Mensagens, so each call inserts
                    ' rows again.
                    ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_CONTROLE_ENTREGAS(CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,       DS_ORIGEM, CD_TRANSPORTADOR, DS_HISTORICO, DT_LANCAMENTO, NR_DOCUMENTO, NR_QUANTIDADE_DEBITO, VL_LANCAMENTO, NR_QUANTIDADE_VENDIDA, CD_OUTRAS_NOTAS) " &
                                           "SELECT" & vbTab & vbTab & vbTab & "                       CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_ORIGEM, CD_TRANSPORTADOR, DS_CME,       DT_LANCAMENTO, NR_DOCUMENTO, NR_QUANTIDADE_DEBITO, VL_LANCAMENTO, NR_QUANTIDADE,         CD_NOTA" &
                                           "         FROM DBO.SEL_GERA_CONTROLE_ENTREGA_OUTRAS_NOTAS WHERE CD_NOTA = " & Codigo_Numerico(Cod_Lancamento_NF))
                End If
                frm_Principal.st_Status.Text = "Controle de Entrega Gerado com Sucesso."
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Gera_Mensagens(ByVal Cod_Lancamento_NF As String)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária - Mensagens."
            Application.DoEvents()
            If Not X_Gerar_Outras Then
                ' The messages are deleted before they are inserted, so running the generation
                ' again replaces the messages instead of doubling them.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS WHERE CD_LANCAMENTO = " & Codigo_Numerico(Cod_Lancamento_NF))
            Else
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_EMITIDAS_MENSAGENS WHERE CD_NOTA = " & Codigo_Numerico(Cod_Lancamento_NF))
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Mensagens."
            Application.DoEvents()

            If Not X_Gerar_Outras Then
                ' UNION merges product and service messages for the note and drops rows that are
                ' identical in both views.
                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_NOTAS_FATURAMENTO_MENSAGENS(CD_LANCAMENTO, CD_MENSAGEM, DS_MENSAGEM) " &
                                          "SELECT" & vbTab & vbTab & vbTab & "                                 CD_LANCAMENTO, CD_MENSAGEM, DS_MENSAGEM FROM DBO.SEL_GERA_NOTAS_FATURAMENTO_MENSAGENS          WHERE CD_LANCAMENTO = " & Codigo_Numerico(Cod_Lancamento_NF) &
                                          " UNION SELECT" & vbTab & vbTab & vbTab & "                                 CD_LANCAMENTO, CD_MENSAGEM, DS_MENSAGEM FROM DBO.SEL_GERA_NOTAS_FATURAMENTO_MENSAGENS_SERVICOS WHERE CD_LANCAMENTO = " & Codigo_Numerico(Cod_Lancamento_NF))
            Else
                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_NOTAS_EMITIDAS_MENSAGENS(CD_NOTA, CD_MENSAGEM, DS_MENSAGEM) " &
                                          "SELECT" & vbTab & vbTab & vbTab & "                              CD_NOTA, CD_MENSAGEM, DS_MENSAGEM FROM DBO.SEL_GERA_NOTAS_EMITIDAS_MENSAGENS WHERE CD_NOTA = " & Codigo_Numerico(Cod_Lancamento_NF))
            End If

            frm_Principal.st_Status.Text = "Mensagens Geradas com Sucesso."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the note key when the instalment table has at least one row for it, and 0 when it
    ''' has none. On an exception the error is reported and the Long default 0 is returned.
    ''' </summary>
    Private Function Documento_Verifica_Parcela(ByVal Cod_Lancamento_NF As String) As Long

        Try

            Dim RsDados As New ADODB.Recordset
            Dim Lnk_Select_Tabela_Principal As String = ""

            With RsDados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Lnk_Select_Tabela_Principal = "SELECT " & Ds_Campo_Gerar_NF & " " &
                                              "FROM DBO." & Ds_Tabela_Parcela_Gerar_NF & " " &
                                              "WHERE (" & Ds_Campo_Gerar_NF & " = " & Codigo_Numerico(Cod_Lancamento_NF) & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsDados, Lnk_Select_Tabela_Principal)
                Lnk_Select_Tabela_Principal = String.Empty

                If .RecordCount = 0 Then
                    Documento_Verifica_Parcela = 0
                Else
                    ' Only the first row is read; its key equals Cod_Lancamento_NF, because the
                    ' WHERE clause filters on that key.
                    Documento_Verifica_Parcela = CLng(.Fields(Ds_Campo_Gerar_NF).Value)
                End If

            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    Private Function Codigo_Numerico(ByVal Valor As String) As String
        ' Normalises a key before it is put into SQL text. For example, "0042" becomes "42".
        ' Non-numeric text raises an InvalidCastException to the caller.
        Return CLng(Valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Writes the document number into the note being billed (its table and key field).</summary>
    Private Sub AtualizarNumeroDocumentoNota(ByVal Nr_Documento As String, ByVal Cod_Lancamento_NF As String)
        ' Val reads the leading number and turns empty text into 0, so an empty document number
        ' writes 0 instead of raising.
        Executar_Consulta("UPDATE DBO." & Ds_Tabela_Gerar_NF & " SET NR_DOCUMENTO = ? WHERE " & Ds_Campo_Gerar_NF & " = ?",
                          CLng(Val(Nr_Documento)), CLng(Val(Cod_Lancamento_NF)))
    End Sub

    ''' <summary>
    ''' Keeps the last number of the series at the number just given, so ObterNovoNumeroDocumento
    ''' gives the next one; a series already past it is left as it is, and "0" (other notes) changes nothing.
    ''' </summary>
    Private Sub AtualizarNumeroDocumentoSerieNotas(ByVal Nr_Documento As String, ByVal Cod_Serie_NF As Object, ByVal Cod_Empresa As Long, ByVal Cod_Filial As Long)
        ' The guard ISNULL(NR_ULTIMA_NOTA, 0) < new number lets the counter only move up. With a
        ' last note of 1500, giving 1502 updates the counter, while giving 1498 or 1500 leaves it
        ' unchanged.
        Executar_Consulta("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_ULTIMA_NOTA = ? WHERE CD_SERIE = ? AND CD_EMPRESA = ? AND CD_FILIAL = ? AND ISNULL(NR_ULTIMA_NOTA, 0) < ?",
                          CLng(Val(Nr_Documento)), CLng(Val(Cod_Serie_NF)), Cod_Empresa, Cod_Filial, CLng(Val(Nr_Documento)))
    End Sub

    ''' <summary>
    ''' Points the generation at the note's tables: NFV is a sales note (TBL_NOTAS_FATURAMENTO*,
    ''' CD_LANCAMENTO); any other origin is an other-operations note (TBL_NOTAS_EMITIDAS*, CD_NOTA),
    ''' as frm_Orcamentos_Gerar_Dados_Automaticos does.
    ''' </summary>
    Private Sub Verifica_Origem(ByVal Origem As String)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Origem Lançamento."
            Application.DoEvents()
            ' The comparison is exact and case-sensitive, so any value other than "NFV" selects
            ' the other-notes tables. The fields set here are read by every method above.
            If Origem = "NFV" Then
                Ds_Tabela_Parcela_Gerar_NF = "TBL_NOTAS_FATURAMENTO_PARCELAS"
                Ds_Tabela_Item_Gerar_NF = "TBL_NOTAS_FATURAMENTO_ITENS"
                Ds_Tabela_Gerar_NF = "TBL_NOTAS_FATURAMENTO"
                Ds_Campo_Gerar_NF = "CD_LANCAMENTO"
                X_Gerar_Outras = False
            Else
                Ds_Tabela_Parcela_Gerar_NF = "TBL_NOTAS_EMITIDAS_PARCELAS"
                Ds_Tabela_Item_Gerar_NF = "TBL_NOTAS_EMITIDAS_ITENS"
                Ds_Tabela_Gerar_NF = "TBL_NOTAS_EMITIDAS"
                Ds_Campo_Gerar_NF = "CD_NOTA"
                X_Gerar_Outras = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
