' Handles several actions on the loaded invoice record. These are opening NF-e lookup screens,
' opening the correction-letter form, resending the cancellation email, jumping to the linked
' quote, printing the Romaneio report and searching price tables. Most handlers first require
' lbl_Cod.Text to be numeric, so they do nothing until a record is loaded, and some also gate on
' the cached _statusNfe code. The form passes context to the forms it opens through the shared
' globals frm_Nome, frm_Chamou and Codigo_Pesquisado, which are set before each form is shown.
' Most handlers pass exceptions to Trata_Erros with the current method name appended.
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    Private Sub btn_NFeConsultaDisponiblidadeDosServicosOnLine_Click(sender As Object, e As EventArgs)
        Try
            ' Both NF-e lookup handlers open the same frm_Nfe_Consulta, so this suffix on frm_Nome
            ' is the only thing that tells that form which query was requested.
            frm_Nome = Me.Name & "_Disponibilidade"
            Call Procedures.Centra_Pesquisa(frm_Nfe_Consulta, "", False, False)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_NFeConsultaRelacaoDosWebServicesOnLine_Click(sender As Object, e As EventArgs)
        Try
            ' The "_WebService" suffix selects the other mode of the same lookup form.
            frm_Nome = Me.Name & "_WebService"
            Call Procedures.Centra_Pesquisa(frm_Nfe_Consulta, "", False, False)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Carta_Correcao_Eletronica_Click(sender As Object, e As EventArgs) Handles btn_Carta_Correcao_Eletronica.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Only status 100 opens the correction-letter form; any other value, including an
            ' unset default, shows the warning instead.
            If _statusNfe = 100 Then
                Call Centra_Detalhamento(frm_Notas_Faturamento_Carta_Correcao, 1)
            Else
                Call MsgBox("Status da Documento Atual não Permite Lançamento de Carta de Correção Eletrônica!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_NFe_ReEnviar_XML_Cancelamento_Click(sender As Object, e As EventArgs) Handles btn_NFe_ReEnviar_XML_Cancelamento.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Only status 101, which the message treats as cancelled, may continue; every other
            ' status stops here.
            If _statusNfe <> 101 Then
                Call MsgBox("Status da NF-e Diferente de Cancelamento!" & vbNewLine & "Impossível Re-Enviar XML de Cancelanento.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Re-Enviar Email com o Protocolo de Cancelamento para o Destinatário? " & ed_Documento.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' Clears this session's Danfe, Dacte and Boleto PDFs, plus the per-invoice Boleto
                ' in Arquivos, before the email form opens. Each delete is guarded by Exists, so
                ' missing files are simply skipped.
                If IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_" & Sessao_ID & ".pdf") Then
                    IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_" & Sessao_ID & ".pdf")
                End If

                If IO.File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & "Boleto_" & lbl_Cod.Text & "_" & Sessao_ID & ".pdf") Then
                    IO.File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\" & "Boleto_" & lbl_Cod.Text & "_" & Sessao_ID & ".pdf")
                End If

                If IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Dacte_" & Sessao_ID & ".pdf") Then
                    IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Dacte_" & Sessao_ID & ".pdf")
                End If

                If IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Boleto_" & Sessao_ID & ".pdf") Then
                    IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Boleto_" & Sessao_ID & ".pdf")
                End If
                ' The "_Cancelamento" suffix on frm_Chamou tells the email form which kind of send
                ' started it.
                frm_Chamou = Me.Name & "_Cancelamento"
                Call Centra_Pesquisa_Sem_Maximizar(frm_Email)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub lbl_Orcamento_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbl_Orcamento.LinkClicked
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' A null or non-numeric CD_ORCAMENTO means no linked quote, so the click does nothing.
            If IsNumeric(TbNotaFaturamento.Fields("CD_ORCAMENTO").Value) Then
                frm_Nome = "CHAMOU_CADASTRO"
                frm_Chamou = Me.Name
                Codigo_Pesquisado = CLng(TbNotaFaturamento.Fields("CD_ORCAMENTO").Value)
                frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Orçamento Padrão."
                ' Lets the status text repaint before the blocking configuration lookup runs.
                Application.DoEvents()

                Dim Tela_Orcamento As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_TELA_ORCAMENTO_ABRIR", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                ' A value of "0" opens frm_Orcamentos and "1" opens frm_Orcamentos_Balcao. Any
                ' other number, such as "2", opens nothing, and a non-numeric result such as an
                ' empty string falls back to frm_Orcamentos.
                If IsNumeric(Tela_Orcamento) Then
                    Select Case Tela_Orcamento
                        Case CStr(0)
                            Call CentraMDIFilho(frm_Principal, frm_Orcamentos, 1)
                        Case CStr(1)
                            Call CentraMDIFilho(frm_Principal, frm_Orcamentos_Balcao, 1)
                    End Select
                Else
                    Call CentraMDIFilho(frm_Principal, frm_Orcamentos, 1)
                End If
            End If


        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


    Private Sub btn_Imprimir_Romaneio_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Romaneio.Click
        ImprimirRomaneio()
    End Sub

    Private Sub ImprimirRomaneio()
        If IsNumeric(lbl_Cod.Text) AndAlso MsgBox("Deseja Imprimir o Romaneio?", vbQuestion + vbYesNo, "Atenção") = vbYes Then

            ' Both queries pass False as the value to use when nothing is found.
            Dim usuarioLiberadoReImprimir As Boolean = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_PERMITE_REIMPRESSAO_ROMANEIO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Codigo_Usuario}", False, False)

            ' Blocks only a reprint by a user without permission. The first print of an invoice is
            ' always allowed, and permitted users may print any number of times. lbl_Cod.Text was
            ' checked as numeric above before being placed in the SQL.
            If Not usuarioLiberadoReImprimir AndAlso Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_IMPRIMIU_ROMANEIO FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {lbl_Cod.Text}", False, False) Then
                MsgBox("Romaneio impresso anteriormente, Usuário sem permissão para Reimpressão do Romaneio!", MsgBoxStyle.Exclamation, "TalneTix")
                Return
            End If

            ' The report runs before the flag is written. If the UPDATE then fails, the user sees
            ' the error, but the report has already printed and the invoice stays unflagged.
            Call Relatorio(1)
            Try
                CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO SET X_IMPRIMIU_ROMANEIO = 1 WHERE CD_LANCAMENTO = {lbl_Cod.Text}")
                ' GravarMD5 is called with the same row filter right after the flag changes.
                GravarMD5($"CD_LANCAMENTO = {lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")
            Catch ex As Exception
                MsgBox($"Erro.: {ex.Message}", MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.GotFocus
        Call ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub

    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try

            ' Setting frm_Nome to this form's name tells the price-table search which form to
            ' return the choice to.
            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
