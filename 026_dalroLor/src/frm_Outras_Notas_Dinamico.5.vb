' Cross-writes remarks between an issued note and the billing invoice it links to. The note's own
' view row supplies issuer, address, document and redespacho-carrier details, which are appended
' to the invoice's DS_OBS. Then the invoice's client details are appended to the note's DS_OBS.
' Both updates go through the shared connection ConexaoBd.CnBanco, and each is followed by
' Procedures.GravarMD5 on the changed row. When the note has no numeric link, or the linked
' invoice row is missing, the work goes to Atualiza_Observacoes_Transportador_Redespacho instead.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios

Imports Mivorio.Empresarial.Entities.Entidades.Entidade
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.TalsaRo.Integrador
Imports Mivorio.Empresarial.Entities.Entidades_IntegracaoAPIPE_PDV
Imports Mivorio.Empresarial.Entities.Entidades_RelatorioPortalAutorizador.Resultado.InformacoesNFCe
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Imports Mivorio.Empresarial.Entities.Entidades.Nota_Faturamento.EntNota_Fiscal_Lancamento_Vendedor

Partial Public Class frm_Outras_Notas_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cod_Lancamento_NF is spliced unquoted into three WHERE clauses, so it must be the note code
    ''' in numeric text form. Cod_Transportador_Redespacho and Ds_Observacao are used only on the
    ''' fallback path, where they are passed on unchanged. The result is the two DS_OBS updates, or
    ''' whatever the fallback does.
    ''' </summary>
    Private Sub Atualiza_Observacoes_Venda_Ordem(ByVal Cod_Transportador_Redespacho As String,
                                                 ByVal Ds_Observacao As String,
                                                 ByVal Cod_Lancamento_NF As String)
        Try

            Dim objVendaOrdem As ADODB.Recordset = New ADODB.Recordset
            Dim Sql As String = ""

            Dim Cod_Lancamento As String = ""
            Dim Ds_Entidade As String = ""

            Dim Flg_Existe_Nota As Boolean = False

            ' Application.DoEvents lets the status bar repaint before the blocking database calls
            ' that follow; the same pattern repeats before each stage.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando NF Venda Ordem Referenciada."
            System.Windows.Forms.Application.DoEvents()

            ' Reads the note's link to a billing invoice. Any non-numeric result, such as an empty
            ' value when the note has no link, fails the IsNumeric test below and leads to the
            ' fallback.
            Cod_Lancamento = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                                         "CD_NOTA_FATURAMENTO_VENDA_ORDEM", "TBL_NOTAS_EMITIDAS",
                                                         "(CD_NOTA = " & Cod_Lancamento_NF & ")", "", "")

            Flg_Existe_Nota = False
            ' A numeric link counts only if TBL_NOTAS_FATURAMENTO really has that CD_LANCAMENTO; a
            ' link whose row is gone (count 0) leaves the flag False.
            If IsNumeric(Cod_Lancamento) Then
                If Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento) > 0 Then
                    Flg_Existe_Nota = True
                Else
                    Flg_Existe_Nota = False
                End If
            End If

            ' Flg_Existe_Nota can only be True when the code is numeric, so the flag alone decides
            ' the branch. And evaluates both sides without short-circuiting, which changes nothing
            ' here.
            If IsNumeric(Cod_Lancamento) And Flg_Existe_Nota = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados NF Venda Ordem."
                System.Windows.Forms.Application.DoEvents()

                ' One client-side recordset is reused for both lookups; the client cursor is what
                ' gives RecordCount a real row count for the checks below.
                With objVendaOrdem
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS " &
                          "WHERE (CD_NOTA = " & Cod_Lancamento_NF & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, objVendaOrdem, Sql)

                    Sql = String.Empty

                    If .RecordCount > 0 Then

                        ' Each present field is appended with its separator, and a NULL field is
                        ' skipped together with its separator. Example: city X and UF SP give
                        ' "X/SP, "; with city NULL only "SP, " is added.
                        If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                            Ds_Entidade = "EMITENTE: " & .Fields("DS_ENTIDADE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("DS_ENDERECO_ENTIDADE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_ENDERECO_ENTIDADE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_NUMERO_ENTIDADE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_NUMERO_ENTIDADE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("DS_BAIRRO_ENTIDADE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_BAIRRO_ENTIDADE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("DS_CIDADE_ENTIDADE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_CIDADE_ENTIDADE").Value & "/"
                        End If
                        If Not IsDBNull(.Fields("DS_UF_ENTIDADE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_UF_ENTIDADE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_IE_ENTIDADE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_IE_ENTIDADE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_CPFCNPJ_ENTIDADE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_CPFCNPJ_ENTIDADE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then
                            Ds_Entidade = Ds_Entidade & "NF - " & .Fields("NR_DOCUMENTO").Value & ", "
                        End If
                        ' The carrier name is followed by a comma with no space, unlike the other
                        ' parts of the text.
                        If Not IsDBNull(.Fields("DS_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & "Transportador Redespacho - " & .Fields("DS_TRANSPORTADOR_REDESPACHO").Value & ","
                        End If
                        If Not IsDBNull(.Fields("DS_ENDERECO_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_ENDERECO_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_NUMERO_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_NUMERO_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("DS_CIDADE_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_CIDADE_TRANSPORTADOR_REDESPACHO").Value & "/"
                        End If
                        If Not IsDBNull(.Fields("DS_UF_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_UF_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_IE_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_IE_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If
                        ' The last part carries no separator, so when it is NULL the text ends in
                        ' ", ". With every field NULL the text is empty and the UPDATE still runs.
                        If Not IsDBNull(.Fields("NR_CPFCNPJ_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_CPFCNPJ_TRANSPORTADOR_REDESPACHO").Value
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações Venda Ordem."
                        System.Windows.Forms.Application.DoEvents()

                        ' The linked invoice's remarks get the new text appended after a single
                        ' space, or the text alone when they are empty. Single quotes are doubled
                        ' so the text stays inside the SQL string literal.
                        If IsDBNull(.Fields("DS_OBS").Value) Then
                            ' The branch is picked by DS_OBS of this note's view row, while ISNULL
                            ' in the SQL acts on the invoice's own DS_OBS. Example with text T:
                            ' invoice remarks "A" give "A T" in either branch; invoice remarks
                            ' NULL give "T" in the first branch but " T" in the second.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = ISNULL(DS_OBS + ' ', '') + '" & Replace(Ds_Entidade, "'", "''") &
                                                      "' WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                        Else
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = ISNULL(DS_OBS, '') + ' " & Replace(Ds_Entidade, "'", "''") & "'" &
                                                          " WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                        End If
                        ' Called with the same CD_LANCAMENTO filter as the UPDATE just executed,
                        ' so it targets the invoice row that was changed.
                        Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", Cod_Lancamento), "TBL_NOTAS_FATURAMENTO", "")

                    End If

                    ' This second stage runs whether or not the note's view returned a row in the
                    ' first stage.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados NF Venda."
                    System.Windows.Forms.Application.DoEvents()

                    ' State 1 is ADO's open state; the recordset must be closed before
                    ' Abrir_RecordSet reuses it for the invoice query.
                    If .State = 1 Then .Close()

                    Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO " &
                          "WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, objVendaOrdem, Sql)

                    Sql = String.Empty
                    If .RecordCount > 0 Then

                        ' Reset so nothing from the first stage leaks into the text written back
                        ' to the note. The layout matches the first stage but uses the invoice's
                        ' client columns and NR_IE.
                        Ds_Entidade = ""
                        If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then
                            Ds_Entidade = "EMITENTE: " & .Fields("DS_CLIENTE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("DS_ENDERECO_CLIENTE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_ENDERECO_CLIENTE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_NUMERO_CLIENTE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_NUMERO_CLIENTE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("DS_BAIRRO_CLIENTE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_BAIRRO_CLIENTE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("DS_CIDADE_CLIENTE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_CIDADE_CLIENTE").Value & "/"
                        End If
                        If Not IsDBNull(.Fields("DS_UF_CLIENTE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_UF_CLIENTE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_IE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_IE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_CPFCNPJ_CLIENTE").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_CPFCNPJ_CLIENTE").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then
                            Ds_Entidade = Ds_Entidade & "NF - " & .Fields("NR_DOCUMENTO").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("DS_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & "Transportador Redespacho - " & .Fields("DS_TRANSPORTADOR_REDESPACHO").Value & ","
                        End If
                        If Not IsDBNull(.Fields("DS_ENDERECO_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_ENDERECO_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_NUMERO_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_NUMERO_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("DS_CIDADE_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_CIDADE_TRANSPORTADOR_REDESPACHO").Value & "/"
                        End If
                        If Not IsDBNull(.Fields("DS_UF_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("DS_UF_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_IE_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_IE_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If
                        If Not IsDBNull(.Fields("NR_CPFCNPJ_TRANSPORTADOR_REDESPACHO").Value) Then
                            Ds_Entidade = Ds_Entidade & .Fields("NR_CPFCNPJ_TRANSPORTADOR_REDESPACHO").Value
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações Venda Ordem."
                        System.Windows.Forms.Application.DoEvents()

                        ' This note's remarks get the text appended after a single space. When they are
                        ' NULL, the text goes in alone if the linked invoice has no remarks, and after a
                        ' leading space if it has.
                        If IsDBNull(.Fields("DS_OBS").Value) Then
                            ' The spaces after the closing quote are only SQL whitespace before
                            ' WHERE and add nothing to the stored text.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = ISNULL(DS_OBS + ' ', '') + '" & Replace(Ds_Entidade, "'", "''") &
                                                      "'           WHERE (CD_NOTA = " & Cod_Lancamento_NF & ")")
                        Else
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = ISNULL(DS_OBS, '') + ' " & Replace(Ds_Entidade, "'", "''") & "'" &
                                                          " WHERE (CD_NOTA = " & Cod_Lancamento_NF & ")")
                        End If

                        ' Same pairing as in the first stage, now for the note row keyed by
                        ' CD_NOTA.
                        Procedures.GravarMD5(String.Format("CD_NOTA = {0}", Cod_Lancamento_NF), "TBL_NOTAS_EMITIDAS", "")

                    End If
                    .Close()

                End With
                objVendaOrdem = Nothing
            Else
                ' Fallback when there is no usable link: the three arguments go unchanged to the
                ' carrier-remarks routine, and neither DS_OBS is touched here.
                Call Atualiza_Observacoes_Transportador_Redespacho(Cod_Transportador_Redespacho, Ds_Observacao, Cod_Lancamento_NF)
            End If

        Catch ex As Exception
            ' Any failure, including one between the two UPDATEs, is only reported. Statements
            ' already executed stay applied, so the invoice may hold its appended text while the
            ' note does not, and the status bar keeps its last message.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
