' Sends the billing notes ticked in the grid by e-mail and registers their documents in the Edoc
' integration. Enviar_Email_NFe takes the rows ticked in X_TRANSMITIR and handles them one at a
' time. For each one it leaves only that row ticked, sorts it by status and species into
' listaLancamentos, and opens or reloads frm_Email with frm_Chamou set for that kind.
' MarcarTransmitir then re-ticks the whole selection. EnviarEDoc sends either all ticked rows or a
' single launch through EnviarDocumentosEdoc, which validates the client, builds attachments,
' sends to each recipient and flags the note as integrated; ObterDatasVencimento supplies the
' installment due dates.
Imports ADODB
Imports AutoMapper
Imports Microsoft.Web.WebView2
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Bibliotecas.Colunas
Imports Mivorio.Empresarial.Bibliotecas.Enums
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaVenda
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.TalsaRo


Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    Private Sub Enviar_Email_NFe()

        Dim listaNotasSelecionadasEnviar As List(Of DataGridViewRow) = Nothing

        Try

            ' An empty grid returns at once, before listaLancamentos is cleared.
            If dgv_Nota.Rows.Count <= 0 Then Exit Sub

            Dim nrDanfeImpressas = 0

            Dim IsDanfe1 As Long = 0
            Dim IsNfes1 As Long = 0
            Dim IsNfs1 As Long = 0

            ' listaLancamentos is cleared only here, so launch codes build up across every
            ' iteration of the loop below.
            listaLancamentos.Clear()

            ' Commits a checkbox edit still pending in the current cell, so a tick the user just
            ' made is counted in X_TRANSMITIR.
            dgv_Nota.EndEdit()

            Ds_Nota.Tables("SEL_NOTAS_FATURAMENTO").GetChanges()

            ' The selection is captured before any row is unticked, so this list keeps every
            ' originally ticked row for the whole loop and for the Finally block.
            listaNotasSelecionadasEnviar = (From linha As DataGridViewRow In dgv_Nota.Rows
                    Where Not IsDBNull(linha.Cells("X_TRANSMITIR").Value) AndAlso CBool(linha.Cells("X_TRANSMITIR").Value)
                    Select linha).ToList()

            Dim frmEmail = frm_Email

            frmEmail.TransmissaoFaturamentoAgrupado = True

            ' Answering No leaves before any row is unticked; Finally still runs MarcarTransmitir,
            ' which only re-ticks the same rows.
            If MsgBox("Confirma envio de email de notas?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then

                Exit Sub

            End If

            For Each linha As DataGridViewRow In listaNotasSelecionadasEnviar

                Dim notasAEnviar As New List(Of DataGridViewRow)

                ' Unticks every other selected row, comparing by grid Index, so while this row is
                ' handled it is the only one marked in X_TRANSMITIR.
                Call DesmarcarTransmitir(linha, listaNotasSelecionadasEnviar)

                notasAEnviar.Add(linha)

                'NFE
                Dim NFE = (From linhas As DataGridViewRow In notasAEnviar
                        Where linhas.Cells("CD_STATUS_NFE_RETORNO").Value = "100"
                        Select CInt(linhas.Cells("CD_LANCAMENTO").Value)).ToList()

                ' Each query below runs over a one-row list, so each count is 0 or 1. The four
                ' filters exclude each other (status 100 versus not, species NFSE, NFS or other),
                ' so a row lands in at most one list.
                IsNfes1 = NFE.Count

                NFE.ForEach(Sub(x) listaLancamentos.Add(x)) 'ADICIONANDO AS NFEs NA LISTA

                'DANFE
                Dim Danfe = (From linhas As DataGridViewRow In notasAEnviar
                        Where linhas.Cells("CD_STATUS_NFE_RETORNO").Value <> "100" And
                              linhas.Cells("DS_ESPECIE_NF").Value = "NFSE" And
                              (linhas.Cells("CD_STATUS_NFSE").Value = "4" OrElse
                               linhas.Cells("CD_STATUS_NFE_RETORNO").Value = "103")
                        Select CInt(linhas.Cells("CD_LANCAMENTO").Value)).ToList()

                ' Example: a row with status 103 and species NFSE counts here even when
                ' CD_STATUS_NFSE is not 4.
                IsDanfe1 = Danfe.Count

                Danfe.ForEach(Sub(x) listaLancamentos.Add(x)) 'ADICIONANDO AS DANFEs NA LISTA

                'NFSe
                Dim NFSe = (From linhas As DataGridViewRow In notasAEnviar
                    Where linhas.Cells("CD_STATUS_NFE_RETORNO").Value <> "100" And
                          linhas.Cells("DS_ESPECIE_NF").Value = "NFS" And
                          linhas.Cells("CD_STATUS").Value = "2"
                        Select CInt(linhas.Cells("CD_LANCAMENTO").Value)).ToList()

                ' Rows of species NFS with CD_STATUS 2 are counted in nrDanfeImpressas, not in
                ' IsNfs1.
                nrDanfeImpressas = NFSe.Count

                NFSe.ForEach(Sub(x) listaLancamentos.Add(x))

                'NF
                Dim NF = (From linhas As DataGridViewRow In notasAEnviar
                          Where linhas.Cells("CD_STATUS_NFE_RETORNO").Value <> "100" And
                              linhas.Cells("DS_ESPECIE_NF").Value <> "NFS" And
                              linhas.Cells("DS_ESPECIE_NF").Value <> "NFSE" And
                              linhas.Cells("CD_STATUS").Value = "2"
                        Select CInt(linhas.Cells("CD_LANCAMENTO").Value)).ToList()

                ' Any species other than NFS or NFSE, with CD_STATUS 2 and a status other than
                ' 100, counts as NF.
                IsNfs1 = NF.Count
                NF.ForEach(Sub(x) listaLancamentos.Add(x))

                Imp_Estilo = Imp_Estilo_Usuario : Imp_Destino = 2 'GRAFICA

                ' The label shows the first non-zero count in this priority: NFe, NFSE, NFS, then
                ' other NF.
                If IsNfes1 > 0 Then
                    lbl_NrDanfe_Impressas.Text = IsNfes1
                ElseIf IsDanfe1 > 0 Then
                    lbl_NrDanfe_Impressas.Text = IsDanfe1
                ElseIf nrDanfeImpressas > 0 Then
                    lbl_NrDanfe_Impressas.Text = nrDanfeImpressas
                ElseIf IsNfs1 > 0 Then
                    lbl_NrDanfe_Impressas.Text = IsNfs1
                Else
                    lbl_NrDanfe_Impressas.Text = 0
                End If

                ' A row that fits no list (for example NF with CD_STATUS 1) shows the warning and
                ' ends the whole method, so the remaining selected rows are skipped; Finally
                ' re-ticks them.
                If IsNfes1 <= 0 And IsDanfe1 <= 0 And IsNfs1 <= 0 And nrDanfeImpressas <= 0 Then
                    MsgBox("NENHUMA NOTA FOI SELECIONADA!" + vbNewLine +
                              "O ENVIO DE EMAIL É PERMITIDO APENAS PARA NF-e AUTORIZADA.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                If IsDanfe1 > 0 And IsNfs1 > 0 Then
                    MsgBox("PARA O ENVIO DE EMAIL DEVEM SER SELECIONADAS NOTAS DA MESMA ESPÉCIE.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                'LIMPANDO LIXO DE BOLETOS PARA EVITAR ANEXO DE BOLETO INDEVIDO (CARACTERÍSTICA REFERENCIA PARA FORMULARIO E ABERTURA DE TELA PARA O USUARIO INTERESSADO)
                CnBanco.Execute("DELETE FROM DBO.TMP_BOLETOS WHERE CD_USUARIO = " & Codigo_Usuario)

                ' Chooses the frm_Chamou suffix by kind. Here NF (IsNfs1) is tested before NFS
                ' (nrDanfeImpressas), which reverses the label's order for those two.
                If IsNfes1 > 0 Then

                    frm_Chamou = Name & "_Danfe"
                    Centra_Pesquisa_Sem_Maximizar(frm_Email)

                ElseIf IsDanfe1 > 0 Then

                    frm_Chamou = Name & "_NFSe"
                    Centra_Pesquisa_Sem_Maximizar(frm_Email)

                ElseIf IsNfs1 > 0 Then

                    frm_Chamou = Name & "_NF"
                    ' Once the e-mail form has confirmed a transmission, later NF rows advance its
                    ' column counter and reload it instead of reopening it. Example: with 3
                    ' selected rows, TerminouTransmissao becomes True when ContadorColunas reaches
                    ' 2 after the increment.
                    If frmEmail.ConfirmouTransmissao Then
                        frmEmail.ContadorColunas += 1
                        frmEmail.TerminouTransmissao = listaNotasSelecionadasEnviar.Count = frmEmail.ContadorColunas + 1
                        frmEmail.FormLoad()
                    Else
                        frmEmail = frm_Email
                        Centra_Pesquisa_Sem_Maximizar(frmEmail)

                    End If


                ElseIf nrDanfeImpressas > 0 Then

                    frm_Chamou = $"{Name}_NFS"
                    Centra_Pesquisa_Sem_Maximizar(frm_Email)

                End If

                ' Restores every tick so the next iteration's DesmarcarTransmitir again starts
                ' from the full selection.
                Call MarcarTransmitir(listaNotasSelecionadasEnviar)

            Next

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Finally also runs after Exit Sub and after errors, so the user's ticks come back in
            ' every such case. The list is Nothing only if the failure happens before it is built.
            If listaNotasSelecionadasEnviar IsNot Nothing Then Call MarcarTransmitir(listaNotasSelecionadasEnviar)
        End Try


    End Sub

    ''' <summary>
    ''' Sets X_TRANSMITIR to True on each row in the list; an empty list changes nothing.
    ''' </summary>
    Private Sub MarcarTransmitir(ByVal notasAEnviar As List(Of DataGridViewRow))

        For Each linha As DataGridViewRow In notasAEnviar
            linha.Cells("X_TRANSMITIR").Value = True
        Next

    End Sub

    ''' <summary>
    ''' Clears X_TRANSMITIR on every listed row except the one whose Index matches notaAEnviar.
    ''' </summary>
    Private Sub DesmarcarTransmitir(ByVal notaAEnviar As DataGridViewRow, ByVal notasAEnviar As List(Of DataGridViewRow))

        For Each linha As DataGridViewRow In notasAEnviar
            If linha.Index <> notaAEnviar.Index Then
                linha.Cells("X_TRANSMITIR").Value = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' With codigoLancamento 0, sends every ticked grid row; otherwise it sends that launch alone,
    ''' and only when dadosIntegracao asks for automatic integration. Returns the concatenated
    ''' messages. After an exception it shows a message, and the function, having no Return there,
    ''' yields Nothing.
    ''' </summary>
    Private Function EnviarEDoc(ByVal codigoLancamento As Integer, ByVal codigoCliente As Integer) As String

        Try

            ' With no rows in TBL_CONFIGURACOES_EDOC_CLIENTES, a single-launch call returns empty,
            ' but a call with 0 still goes on to validation.
            If RetornarValorConsulta(Of Integer)("SELECT COUNT(*) FROM TBL_CONFIGURACOES_EDOC_CLIENTES", 0, False) = 0 AndAlso codigoLancamento <> 0 Then
                Return ""
            End If

            Dim integracaoEdoc As New IntegracaoEDoc

            If Not integracaoEdoc.ValidarUrlIntegracao(Codigo_Filial, Codigo_Usuario) Then
                MsgBox("Informe os dados de integração e o token do usuário para efetuar a integração dos documentos.", MsgBoxStyle.Information, "Atenção")
                Return ""
            End If

            Dim sb As New Text.StringBuilder

            ' Rows with a null X_TRANSMITIR are skipped before the True comparison.
            If codigoLancamento = 0 Then

                For i = 0 To dgv_Nota.RowCount - 1
                    If Not IsDBNull(dgv_Nota.Rows(i).Cells("X_TRANSMITIR").Value) AndAlso dgv_Nota.Rows(i).Cells("X_TRANSMITIR").Value = True Then

                        sb.Append(EnviarDocumentosEdoc(CInt(dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value), CInt(dgv_Nota.Rows(i).Cells("CD_CLIENTE").Value), dadosIntegracao, dgv_Nota.Rows(i).Cells("DT_EMISSAO").Value, dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value))

                    End If
                Next

            ElseIf dadosIntegracao?.integrarAutomaticamente Then

                ' The launch is loaded from the repository only to get its emission date and
                ' document number.
                Dim nota As Mivorio.Empresarial.BD.Tabelas.NotaFiscal = _notaVendaRepositorio.ObterNotaVenda(codigoLancamento)
                sb = EnviarDocumentosEdoc(codigoLancamento, codigoCliente, dadosIntegracao, nota.DataEmissao.Value, nota.NumeroDocumento)

            End If

            ' When neither branch runs, the empty builder yields an empty string.
            Return sb.ToString

        Catch ex As Exception
            MsgBox("Houve um erro ao tentar cadastrar os documentos no Edoc, verifique os dados de configuração.", MsgBoxStyle.Information, "Atenção")
        End Try

    End Function

    Private Function EnviarDocumentosEdoc(codigoLancamento As Integer, codigoCliente As Integer, dadosIntegracao As DadosIntegracaoEdoc, dataEmissao As String, numeroDocumento As String) As Text.StringBuilder

        Try

            Dim integracaoEdoc As New IntegracaoEDoc
            ' An empty reply means the client could not be validated, and only the problem line
            ' below is returned.
            Dim jsonRetorno = integracaoEdoc.ValidarClienteEdoc(codigoCliente, dadosIntegracao)
            Dim sb As New Text.StringBuilder

            If jsonRetorno <> "" Then

                Dim notaFiscal = ObterInformacoesNota(codigoLancamento)

                ' Attachments are generated before any recipient is sent to.
                Call GerarAnexosEnvioEdoc(codigoLancamento, notaFiscal, configuracoesEmpresa, "Venda")

                ' Commas count as separators, the parts are trimmed and blanks dropped. Example:
                ' "a@x; b@y,," gives two recipients, and an empty field gives none.
                Dim destinatarios = notaFiscal.email.Replace(",", ";").Split(";"c).Select(Function(x) x.Trim()).Where(Function(x) x <> "").ToList()

                For Each email In destinatarios
                    Dim usuarioEdoc As New UsuarioEdoc
                    usuarioEdoc.Email = email
                    ' Hyphens are removed from the client name sent with each recipient.
                    usuarioEdoc.Nome = notaFiscal.nome.Replace("-", "")

                    ' Sends once per recipient and appends each returned text.
                    sb.Append(integracaoEdoc.PrepararArquivosEnvio(dadosIntegracao, jsonRetorno, codigoLancamento, Codigo_Filial, codigoCliente, usuarioEdoc, dataEmissao, ObterDatasVencimento(codigoLancamento), numeroDocumento, notaFiscal.valorNota))

                Next

                ' Any returned text containing the launch code counts as a failure. The note is
                ' flagged X_INTEGRADO_EDOC only when none does, and GravarMD5 then runs for the
                ' same row.
                If Not sb.ToString.Contains(codigoLancamento) Then

                    CnBanco.Execute(String.Format("UPDATE TBL_NOTAS_FATURAMENTO SET X_INTEGRADO_EDOC = 1 WHERE CD_LANCAMENTO = {0}", codigoLancamento))

                    Call GravarMD5($"CD_LANCAMENTO = {codigoLancamento}", "TBL_NOTAS_FATURAMENTO", "")

                End If

            Else
                sb.AppendLine($"Nota {codigoLancamento} | Problema ao cadastrar o cliente, verifique a inscrição federal e token de acesso.")
            End If

            Return sb

        Catch ex As Exception
            MsgBox("Houve um erro ao tentar cadastrar os documentos no Edoc, verifique os dados de configuração.", MsgBoxStyle.Information, "Atenção")
            ' Returns an empty builder so that a caller looping over rows appends nothing for this
            ' note.
            Return New Text.StringBuilder
        End Try

    End Function

    ''' <summary>
    ''' Both branches below add one dd/MM/yyyy string per installment: 3 installments give 3 dates,
    ''' and none gives an empty list.
    ''' </summary>
    Private Function ObterDatasVencimento(ByVal codigoLancamento As String) As List(Of String)

        Dim datas As New List(Of String)
        Dim titulosParcelas = _buscaFinanceiroServico.BuscarParcelasNotaFaturamento(codigoLancamento)

        If titulosParcelas.Count = 0 Then
            Return datas
        End If

        If titulosParcelas.Count > 1 Then

            For Each parcelas As TituloReceberParcela In titulosParcelas
                datas.Add(parcelas.DataVencimento.Date.ToString("dd/MM/yyyy"))
            Next

        Else
            datas.Add(titulosParcelas.First.DataVencimento.Date.ToString("dd/MM/yyyy"))
        End If

        Return datas

    End Function

End Class
