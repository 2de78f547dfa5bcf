' Prints service-invoice receipts for the rows checked in dgv_Nota, choosing a local report layout
' or an online print page according to Ds_Software_NFSE. Relatorio_RPS first reads the stored
' NFS-e status of the lancamento passed in to choose between the final and preliminary paths, and
' records that choice in Variaveis.frm_Chamou. It then clears this session's leftover PDF files
' and builds a shared selection formula in Variaveis.Ds_Formula_Relatorio from the grid before any
' report call. A jalneMex.Conexao carries the main form's session and database state into a
' jalneMex.nfse object, which resolves the certificate and provider links. Any exception goes to
' Trata_Erros.
Partial Public Class frm_Impressao_Coletiva_Notas_Fiscais
    Inherits System.Windows.Forms.Form

    Private Sub Relatorio_RPS(Nr_Documento As String, Cod_Lancamento_NF As String, Cod_Entidade As String)
        Try
            ' Set only when at least one grid row passes the filter below; while it stays False
            ' the method ends before any library object is built or any report is opened.
            Dim X_Imprimir_Selecionado As Boolean = False

            ' Cleared so the OR chain built below starts fresh and does not extend a formula left
            ' by an earlier print in this session.
            Variaveis.Ds_Formula_Relatorio = ""

            ' DoEvents after each status text lets the status bar repaint while the UI thread is
            ' busy with the lookups that follow.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Status da NF-e."
            System.Windows.Forms.Application.DoEvents()
            ' Only the status of the lancamento passed as Cod_Lancamento_NF decides the path: a
            ' value of 4 gives the "_RPS" suffix and any other value gives "_Pre_RPS". Every later
            ' branch compares frm_Chamou against these two strings.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF, "", "") = 4 Then
                Variaveis.frm_Chamou = Me.Name & "_RPS"
            Else
                Variaveis.frm_Chamou = Me.Name & "_Pre_RPS"
            End If

            ' Each file name includes Variaveis.Sessao_ID, so only this session's copies are
            ' removed. The boleto under Arquivos also carries the lancamento code in its name.
            ' Deleting these stale PDFs first keeps an old document from being taken as the new
            ' output.
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Variaveis.Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Variaveis.Sessao_ID & ".pdf")
            End If
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento_NF) & Variaveis.Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento_NF) & Variaveis.Sessao_ID & ".pdf")
            End If
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Variaveis.Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Variaveis.Sessao_ID & ".pdf")
            End If
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Variaveis.Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Variaveis.Sessao_ID & ".pdf")
            End If
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf")
            End If
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Variaveis.Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Variaveis.Sessao_ID & ".pdf")
            End If

            ' Called before the grid is scanned and before any early exit, so
            ' frm_Configuracoes_Impressao is passed to Centra_Pesquisa_Sem_Maximizar even when no
            ' row ends up selected.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' A row joins the formula only when it is checked (X_IMPRIMIR = 1) and has
            ' CD_STATUS_NFSE = 4. The IsDBNull tests short-circuit through AndAlso, so the numeric
            ' comparisons only ever see non-null cells.
            For i As Integer = 0 To dgv_Nota.RowCount - 1
                If Not IsDBNull(dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value) AndAlso
                    dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value = 1 AndAlso
                    Not IsDBNull(dgv_Nota.Rows(i).Cells("CD_STATUS_NFSE").Value) AndAlso
                    dgv_Nota.Rows(i).Cells("CD_STATUS_NFSE").Value = 4 Then

                    ' The first match opens the parenthesis and later matches append with OR. For
                    ' example, checked rows with CD_LANCAMENTO 10 and 12 give
                    ' "({SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 10 OR
                    ' {SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 12", and the closing parenthesis is
                    ' added after the loop.
                    If Trim(Variaveis.Ds_Formula_Relatorio) = "" Then
                        Variaveis.Ds_Formula_Relatorio = "({SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value
                    Else
                        Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & " OR {SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value
                    End If

                    X_Imprimir_Selecionado = True
                End If
            Next

            'Fechando a expressão da fórmula.
            If X_Imprimir_Selecionado = False Then
                ' With nothing selected the method returns without a message, and the formula
                ' stays empty.
                Me.Cursor = System.Windows.Forms.Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            Else
                ' Closes the parenthesis opened by the first match, which completes the formula.
                Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & ")"
            End If

            ' Filled with the main form's user, period, state, status bar, connections, company,
            ' branch and user codes, and UI resources before it is handed to the nfse constructor.
            Dim Lib_nMivorio_Arquivos As New jalneMex.Conexao

            Lib_nMivorio_Arquivos.Ds_Usuario = frm_Principal.st_Usuario.Text
            Lib_nMivorio_Arquivos.Ds_Periodo = frm_Principal.st_Periodo.Text
            Lib_nMivorio_Arquivos.Ds_UF = frm_Principal.st_UF.Text
            ' The status label object itself is passed, not its text.
            Lib_nMivorio_Arquivos.st_Status_Principal = frm_Principal.st_Status
            Lib_nMivorio_Arquivos.Tag_Exportacao = ""

            Lib_nMivorio_Arquivos.frm_Pai_Principal = frm_Principal
            Lib_nMivorio_Arquivos.CnBanco_Principal = CnBanco
            Lib_nMivorio_Arquivos.CnBanco_Log_Principal = CnBanco_Log
            Lib_nMivorio_Arquivos.X_Database_Log_Principal = Variaveis.X_Database_Log
            Lib_nMivorio_Arquivos.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
            Lib_nMivorio_Arquivos.Codigo_Filial_Principal = Variaveis.Codigo_Filial
            Lib_nMivorio_Arquivos.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
            Lib_nMivorio_Arquivos.ErrorProvider_Principal = frm_Principal.ErrorProvider
            Lib_nMivorio_Arquivos.img_Menus_Principal = frm_Principal.img_Menus
            Lib_nMivorio_Arquivos.sta_Menu_Principal = frm_Principal.sta_Menu

            ' Built for the single lancamento passed in, not for each selected grid row. Its
            ' document number and lancamento code belong to that one note.
            Dim Nota_Fiscal_Servico As New jalneMex.nfse(Lib_nMivorio_Arquivos)
            Nota_Fiscal_Servico.Nr_Documento = Nr_Documento
            Nota_Fiscal_Servico.Cod_Lancamento = Cod_Lancamento_NF

            ' The certificate name is cached in Variaveis for the session. It is looked up through
            ' Busca_Nome_X509 only when blank, and if that lookup also returns blank the method
            ' stops without printing.
            If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                Variaveis.Ds_Nome_Certificado = Nota_Fiscal_Servico.Busca_Nome_X509
                If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                    Exit Sub
                End If
            End If
            Nota_Fiscal_Servico.Ds_Nome_Certificado = Variaveis.Ds_Nome_Certificado

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Dim Link_Impressao As String = ""

            ' A print link is requested only on the final path and only for the three providers
            ' that can open a web page. If WebService returns False, the link is blanked and the
            ' user is warned, which sends those branches to their local layout instead.
            If Variaveis.frm_Chamou = Me.Name & "_RPS" Then
                Select Case Ds_Software_NFSE
                    Case "FLY-NOTA", "NOTACONTROL", "BOA-NOTA"
                        If Not Nota_Fiscal_Servico.WebService("Link Impressão RPS", "", Link_Impressao, False) Then
                            Link_Impressao = ""
                            MsgBox("URL para Impressão da NFS-e não Configurada!" & vbCrLf &
                                   "Será Impresso o Relatório Padrão NFS-e." & vbCrLf &
                                   "Verifique as Configurações." & vbCrLf &
                                   "[Menu / NFSe / WebServices].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        End If
                End Select
            End If

            ' On the preliminary path the three web-capable providers always print their local
            ' .lay file. On the final path they go online only when Link_Impressao is filled. The
            ' remaining providers print a fixed layout whichever path was chosen.
            Select Case Ds_Software_NFSE
                Case "FLY-NOTA"
                    If Variaveis.frm_Chamou = Me.Name & "_Pre_RPS" Then
                        Centra_Relatorio("rel_RPS_FLYNOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Else
                        If Trim(Link_Impressao) = "" Then
                            Centra_Relatorio("rel_RPS_FLYNOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            ' The boleto image is opened only when the customer's
                            ' X_ENVIAR_BOLETO_PDF field, found by Cod_Entidade, is set.
                            frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
                            System.Windows.Forms.Application.DoEvents()
                            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cod_Entidade, "", "") Then
                                Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF, Cod_Lancamento_NF)
                            End If
                            ' Sending by e-mail is optional and is asked before the browser opens.
                            ' Answering No skips only frm_Email.
                            If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Centra_Pesquisa_Sem_Maximizar(frm_Email)
                            End If
                            frm_Principal.st_Status.Text = "Aguarde... Verificando Ambiente NFS-e."
                            System.Windows.Forms.Application.DoEvents()
                            ' NR_AMBIENTE from the company and branch configuration picks the
                            ' portal address: 1 opens the first address and any other value opens
                            ' the alternative one. Both addresses build their query from
                            ' Nr_Documento_RPS and Ds_Codigo_RPS.
                            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_AMBIENTE", "TBL_NFSE_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "") = 1 Then
                                System.Diagnostics.Process.Start("https://e-gov.betha.com.br/e-nota/rel_nfse.faces?iNotas=" & Nr_Documento_RPS & "&numeroVerificacao=" & Ds_Codigo_RPS & "&local=V")
                            Else
                                System.Diagnostics.Process.Start("https://e-gov.betha.com.br/e-nota-test/rel_nfse.faces?iNotas=" & Nr_Documento_RPS & "&numeroVerificacao=" & Ds_Codigo_RPS & "&local=V")
                            End If
                        End If
                    End If
                Case "BOA-NOTA"
                    If Variaveis.frm_Chamou = Me.Name & "_Pre_RPS" Then
                        Centra_Relatorio("rel_RPS_BOANOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Else
                        ' This portal query needs Nr_CNPJ_Filial, so a non-numeric value falls
                        ' back to the local layout before the link is even checked.
                        If Not IsNumeric(Nr_CNPJ_Filial) Then
                            Centra_Relatorio("rel_RPS_BOANOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            If Trim(Link_Impressao) = "" Then
                                Centra_Relatorio("rel_RPS_BOANOTA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                            Else
                                If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Centra_Pesquisa_Sem_Maximizar(frm_Email)
                                End If
                                System.Diagnostics.Process.Start("http://isscuritiba.curitiba.pr.gov.br/portalnfse/Default.aspx?doc=" & Nr_CNPJ_Filial & "&num=" & Nr_Documento_RPS & "&cod=" & Ds_Codigo_RPS)
                            End If
                        End If
                    End If
                Case "NOTACONTROL"
                    If Variaveis.frm_Chamou = Me.Name & "_Pre_RPS" Then
                        Centra_Relatorio("rel_RPS_NOTACONTROL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    Else
                        If Trim(Link_Impressao) = "" Then
                            Centra_Relatorio("rel_RPS_NOTACONTROL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Else
                            If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Centra_Pesquisa_Sem_Maximizar(frm_Email)
                            End If
                            ' Here the link is not built in this form; it is handed to
                            ' Get_Link_NFSe together with the certificate name and the provider.
                            Nota_Fiscal_Servico.Get_Link_NFSe(Variaveis.Ds_Nome_Certificado, Ds_Software_NFSE, Link_Impressao, 0)
                        End If
                    End If
                Case "WEBISS"
                    Centra_Relatorio("rel_RPS_WEBISS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                Case "ISSINTEL"
                    Centra_Relatorio("rel_RPS_ISSINTEL.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                Case "PUBLICA"
                    Centra_Relatorio("rel_RPS_PUBLICA.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                Case "EQUIPLANO"
                    Centra_Relatorio("rel_RPS_EQUIPLANO.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                Case "GINFES"
                    Centra_Relatorio("rel_RPS_GINFES.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                Case "ISSNET"
                    Centra_Relatorio("rel_RPS_ISSNET.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                Case "DSFNET"
                    Centra_Relatorio("rel_RPS_RPS.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                ' Municipal systems are matched on Cod_Rais_Municipio from the nfse object. A code
                ' that is not listed prints nothing and shows no message.
                Case "PRÓPRIO DO MUNICÍPIO"
                    Select Case Nota_Fiscal_Servico.Cod_Rais_Municipio
                        Case "4115200" 'Maringá/PR
                            Centra_Relatorio("rel_RPS_Maringa_PR.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Case "4108304" 'Foz do Iguaçu/PR
                            Centra_Relatorio("rel_RPS_Foz_Iguacu_PR.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                        Case "4318705" 'São Leopoldo
                            Centra_Relatorio("rel_RPS_Sao_Leopoldo_PR.lay", "RPS.", "Relatório de RPS", Nothing, "", 0)
                    End Select
            End Select
        Catch ex As System.Exception
            ' Errors from any step, including file deletion, the lookups and the web calls, are
            ' reported through Trata_Erros along with this method's name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
