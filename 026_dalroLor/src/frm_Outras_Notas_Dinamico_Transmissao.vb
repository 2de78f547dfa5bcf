' Looks up the status of the notes listed in dgv_Nota through web services, colours grid rows by
' status and validation failure, generates payments for a launch, and keeps the launch date range
' boxes consistent. ProcessarNotasSelecionadas walks the rows and calls RealizarConsultaLote for
' each matching key. RealizarConsultaLote needs PrepararCertificado to succeed, then uses EhNfCom
' to choose between the NFCom query and the NF-e protocol query. Ds_Nome_Certificado is shared
' form state: it is filled once and reused by every later query.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports System.Text
Imports Mivorio.Empresarial.Negocios.Faturamento.NFCom

Partial Public Class frm_Outras_Notas_Dinamico
    Inherits System.Windows.Forms.Form

#Region "Transmissao de NFs"
    ''' <summary>
    ''' Each row is selected as it is visited and deselected only after a query is started for it,
    ''' so rows that do not match stay selected. The label ends up showing the launch code of the
    ''' last row.
    ''' </summary>
    Private Sub ProcessarNotasSelecionadas(notasSelecionadas As List(Of String))

        For Each row As DataGridViewRow In dgv_Nota.Rows
            row.Selected = True

            Dim codigoLancamento = row.Cells("CD_LANCAMENTO").Value
            Dim chaveNFe = row.Cells("NR_CHAVE_NFE").Value
            Dim serieNFe = row.Cells("CD_SERIE_NF").Value

            lbl_Codigo_Lancamento_NF.Text = row.Cells("CD_LANCAMENTO").Value

            ' A numeric key matches even when it is not in notasSelecionadas.
            If IsNumeric(chaveNFe) OrElse notasSelecionadas.Contains(chaveNFe) Then
                RealizarConsultaLote(chaveNFe, serieNFe)
                row.Selected = False
            End If

        Next

    End Sub

    ''' <summary>
    ''' Without a certificate, no query is made. NFCom series go only to ConsultarNfCom and never
    ''' fall through to the NF-e query.
    ''' </summary>
    Private Async Function RealizarConsultaLote(chaveNfe As String, serieNfe As String) As Task

        Dim nfe As New nfe

        If Not PrepararCertificado(nfe) Then Exit Function

        If EhNfCom(serieNfe) Then
            ConsultarNfCom(nfe, chaveNfe)
            Exit Function
        End If

        ConsultarNfePadrao(nfe, chaveNfe, serieNfe)

    End Function

    ''' <summary>
    ''' When the certificate central is in use, the result is True and Ds_Nome_Certificado is not
    ''' touched. Otherwise Busca_Nome_X509 runs only while the name is blank, so the first name
    ''' found is kept for later calls. False is returned while the name stays blank.
    ''' </summary>
    Private Function PrepararCertificado(nfe As nfe) As Boolean

        If CentralCertificadosServico.ObterUsoCentralCertificados Then
            Return True
        End If

        If String.IsNullOrWhiteSpace(Ds_Nome_Certificado) Then
            Ds_Nome_Certificado = nfe.Busca_Nome_X509()
        End If

        Return Not String.IsNullOrWhiteSpace(Ds_Nome_Certificado)
    End Function

    Private Function EhNfCom(serieNfe As String) As Boolean

        Dim serie As Long
        ' A series that does not parse as Long, such as "A1", is never treated as NFCom. Only the
        ' parsed number is written into the SQL.
        If Not Long.TryParse(serieNfe, serie) Then Return False

        Dim sql As New StringBuilder

        sql.AppendLine("SELECT CASE")
        sql.AppendLine("    WHEN CD_SINTEGRA = 62 THEN CAST(1 AS BIT)")
        sql.AppendLine("    ELSE CAST(0 AS BIT)")
        sql.AppendLine("END AS t1")
        sql.AppendLine("FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS")
        sql.AppendLine($"WHERE CD_SERIE = {serie}")
        sql.AppendLine($"  AND CD_FILIAL = {Codigo_Filial}")
        sql.AppendLine($"  AND CD_EMPRESA = {Codigo_Empresa}")
        sql.AppendLine($"  AND X_ATIVO = 1")

        ' Gives True only when an active series row for this company and branch has CD_SINTEGRA
        ' 62. With no matching row, FirstOrDefault gives False, and the note takes the NF-e path.
        Return _contexto.ExecutarComando(Of Boolean)(sql.ToString).FirstOrDefault

    End Function

    Private Sub ConsultarNfCom(nfe As nfe, chavenfe As String)

        Dim servicoNfCom As New NFComunicacaoServico(Codigo_Empresa, Codigo_Filial)

        ' The query XML is generated for the note's environment before the web service call for
        ' the same key.
        servicoNfCom.GerarXmlConsultaNfcom(chavenfe, nfe.Ambiente_NFE)

        nfe.WSConsultaNfcom(Ds_Nome_Certificado, nfe.RetornarWebServiceNfcom("NFComConsulta"), chavenfe, 13)

    End Sub

    Private Sub ConsultarNfePadrao(nfe As nfe, chavenfe As String, serieNfe As String)

        ' Uses the last four characters of the main form's version label. For example, a label
        ' ending in "4.00" uses the 3.10 call with the event reception flag. Any other version
        ' makes no query.
        Select Case Strings.Right(frm_Principal.st_Versao_NFE.Text, 4)
            Case "1.00"
                nfe.WS_Consulta_NFE(Ds_Nome_Certificado, nfe.WS_Endereco("NfeConsultaProtocolo"), chavenfe, 13)
            Case "3.10", "4.00"
                nfe.WS_Consulta_NFE_3_10(Ds_Nome_Certificado, nfe.WS_Endereco("NfeConsultaProtocolo"), chavenfe, 13, X_Recepcao_NFE_Eventos)
        End Select

    End Sub

#End Region

#Region "Grid"
    Private Sub AtualizarGridNotas(grid As DataGridView, falhas() As String)

        If grid Is Nothing OrElse grid.RowCount = 0 Then Exit Sub

        Dim possuiFalhas As Boolean = False

        ' Failures are matched to rows by position, so falhas(i) belongs to row i.
        For indiceLinha As Integer = 0 To grid.RowCount - 1

            Dim row As DataGridViewRow = grid.Rows(indiceLinha)
            AtualizarFalhaLinha(row, falhas, indiceLinha, possuiFalhas)
            AtualizarStatusLinha(row)
        Next

        ' The column is shown only when at least one row got a non-blank failure in this pass.
        grid.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = possuiFalhas
    End Sub

    Private Sub AtualizarFalhaLinha(row As DataGridViewRow, falhas() As String, index As Integer, ByRef possuiFalha As Boolean)
        Dim falha As String = Nothing
        ' A missing array, or an index past its end, counts as no failure. With two failures and
        ' three rows, the third row's failure cells are cleared.
        If falhas IsNot Nothing AndAlso index < falhas.Length Then
            falha = falhas(index)
        End If

        If Not String.IsNullOrWhiteSpace(falha) Then
            ' Caso haja falha, define o erro na linha
            possuiFalha = True
            row.Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "Falha NFS-e"
            row.Cells("DS_ERRO_VALIDACAO").Value = falha

        Else
            ' Caso não haja falha, limpa os valores dos campos
            row.Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = String.Empty
            row.Cells("DS_ERRO_VALIDACAO").Value = String.Empty

        End If
    End Sub

    Private Sub AtualizarStatusLinha(row As DataGridViewRow)

        ' Caso a nota esteja autorizada, pinta a linha de verde e faz o tick na coluna X_TRANSMITIR
        If row.Cells("CD_STATUS_NFSE").Value?.ToString() = "4" Then
            row.DefaultCellStyle.BackColor = Color.PaleGreen
            row.Cells("X_TRANSMITIR").Value = True
        Else
            row.DefaultCellStyle.BackColor = Color.LightCoral
        End If

    End Sub
#End Region

#Region "Métodos Auxiliares"
    Private Sub GerarPagamentoAutomaticamente(codigoLancamento As Integer)
        Try
            ' The payment must exist before its installments are generated. The service stored in
            ' _lancamentoServico replaces any earlier one.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.LancamentoNotaFiscal,
                                                                        Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber,
                                                                        codigoLancamento)

            _lancamentoServico.GerarPagamento()

            _lancamentoServico.GerarParcelasAutomaticamente()

        Catch ex As Exception
            ' A failure in either step is reported with this method's name and not rethrown, so a
            ' payment may be left without installments.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' A valid start date is copied into the end date, and clearing the start clears the end. An
    ''' invalid date cancels validation, so focus stays in the box.
    ''' </summary>
    Private Sub txt_DtLancamento_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento_Inicial.Validating
        Try

            If Trim(txt_DtLancamento_Inicial.Text) <> "" Then
                If Not Format_Data(txt_DtLancamento_Inicial, txt_DtLancamento_Inicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtLancamento_Final.Text = txt_DtLancamento_Inicial.Text
                End If
            Else
                txt_DtLancamento_Final.Text = ""
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento_Inicial)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento_Final)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_DtLancamento_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento_Final.Validating
        Try

            If Trim(txt_DtLancamento_Final.Text) <> "" Then
                If Not Format_Data(txt_DtLancamento_Final, txt_DtLancamento_Final.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    'valida com a data de inicio
                    If IsDate(txt_DtLancamento_Inicial.Text) AndAlso CDate(txt_DtLancamento_Final.Text) < CDate(txt_DtLancamento_Inicial.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento_Final, "A Data de Lançamento Final deve ser Maior que a Data de Lançamento Inicial.")
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento_Inicial)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento_Final)
                    End If
                End If
            Else
                ' Reached only with a blank end box, which IsDate rejects, so the blank is copied
                ' into the start box and both end up empty.
                If Not IsDate(txt_DtLancamento_Final.Text) Then
                    txt_DtLancamento_Inicial.Text = txt_DtLancamento_Final.Text
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

End Class
