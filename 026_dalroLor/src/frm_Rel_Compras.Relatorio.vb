' Opens the purchase report that the screen selects. The chosen report in cmb_Relatorio, and for
' two of them the chosen layout, decide three things: the suffixed caller name in frm_Chamou, the
' user filter in Ds_Formula_Relatorio over the matching temporary table, and the .lay file passed
' to Centra_Relatorio. The shared values (dates, model, print style, frm_Chamou_Relatorio) are
' published first, and frm_Chamou is cleared once the report call returns.
Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Publishes the chosen dates and options to frm_Principal, then opens the layout of the report
    ''' and layout texts over the temporary rows of the current user that the report routine filled.
    ''' </summary>
    Private Sub Relatorio()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' A blank or space-only report name is published as an empty string; any other name is
            ' copied unchanged.
            If Trim(Ds_Nome_Relatorio) <> "" Then
                frm_Principal.Ds_Nome_Relatorio = Ds_Nome_Relatorio
            Else
                frm_Principal.Ds_Nome_Relatorio = ""
            End If

            ' The dates are passed on as typed; nothing in this method checks them.
            frm_Principal.Dt_Inicial_Relatorios = txt_DtInicial.Text
            frm_Principal.Dt_Final_Relatorios = txt_DtFinal.Text
            ' The model's list position is passed on, and it is -1 when nothing is selected.
            frm_Principal.X_Sintetico_Relatorios = cmb_Modelo.SelectedIndex

            nomeRelatorioEdoc = Me.Name

            If cmb_Modo_Impressao.Text = "Gráfico" Then
                Imp_Estilo = 1
            Else
                Imp_Estilo = 2
            End If

            ' frm_Chamou_Relatorio keeps the full form name, while frm_Chamou below gets the form
            ' name plus a suffix for each report.
            frm_Chamou_Relatorio = Me.Name

            ' "frm_Rel_Compras" is 15 characters, so frm_Chamou is the form name plus the report's suffix.
            Select Case cmb_Relatorio.Text

                ' The case value comes from FormatarMensagemRamoAtividade, so the combo text must
                ' match the formatted label, not the literal "Compras". A report text that matches
                ' no case opens nothing.
                Case _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Compras")
                    ' Any layout other than the two named ones, including an empty layout, falls
                    ' to the plain purchase report.
                    Select Case cmb_Layout.Text
                        Case "Números de Série"
                            frm_Chamou = Mid(Me.Name, 1, 15) & "_Numero_Series"
                            Ds_Formula_Relatorio = "{SRE_TMP_COMPRAS.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Compras_Numero_Series.lay", Me.Text, "RELATÓRIO DE COMPRAS - NÚMEROS DE SÉRIE.", Nothing, "", 0)
                        Case "Centro de Custo"
                            frm_Chamou = Mid(Me.Name, 1, 15) & "_Custos"
                            ' Only this layout reads TMP_CUSTOS; with Codigo_Usuario 7 the formula
                            ' becomes "{TMP_CUSTOS.CD_USUARIO} = 7".
                            Ds_Formula_Relatorio = "{TMP_CUSTOS.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Compras_Centro_Custo.lay", Me.Text, "RELATÓRIO DE COMPRAS POR CENTRO DE CUSTO.", Nothing, "", 0)
                        Case Else
                            frm_Chamou = Mid(Me.Name, 1, 15) & "_Compras"
                            Ds_Formula_Relatorio = "{SRE_TMP_COMPRAS.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Compras.lay", Me.Text, "RELATÓRIO DE COMPRAS.", Nothing, "", 0)
                    End Select

                Case _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Outras Entradas")
                    frm_Chamou = Mid(Me.Name, 1, 15) & "_Outras_Entradas"
                    Ds_Formula_Relatorio = "{SRE_TMP_OUTRAS_ENTRADAS.CD_USUARIO} = " & Codigo_Usuario
                    Centra_Relatorio("rel_Compras_Outras_Entradas.lay", Me.Text, "RELATÓRIO DE OUTRAS ENTRADAS.", Nothing, "", 0)

                ' This label and the next two are compared as literal text, without
                ' FormatarMensagemRamoAtividade.
                Case "Impostos Retidos"
                    frm_Chamou = Mid(Me.Name, 1, 15) & "_Impostos_Retidos"
                    Ds_Formula_Relatorio = "{SRE_TMP_COMPRAS_IMPOSTOS_RETIDOS.CD_USUARIO} = " & Codigo_Usuario
                    Centra_Relatorio("rel_Compras_Impostos_Retidos.lay", Me.Text, "RELATÓRIO DE IMPOSTOS RETIDOS.", Nothing, "", 0)

                Case "Cotação"
                    frm_Chamou = Mid(Me.Name, 1, 15) & "_Cotacao"
                    Ds_Formula_Relatorio = "{SRE_TMP_COMPRAS_COTACAO.CD_USUARIO} = " & Codigo_Usuario
                    Centra_Relatorio("rel_Compras_Cotacoes.lay", Me.Text, "RELATÓRIO DE COTAÇÕES DE COMPRA.", Nothing, "", 0)

                Case "Solicitação"
                    frm_Chamou = Mid(Me.Name, 1, 15) & "_Solicitacao"
                    Ds_Formula_Relatorio = "{SRE_TMP_COMPRAS_SOLICITACAO.CD_USUARIO} = " & Codigo_Usuario
                    Centra_Relatorio("rel_Compras_Solicitacoes.lay", Me.Text, "RELATÓRIO DE SOLICITAÇÕES DE COMPRA.", Nothing, "", 0)

                Case _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Ordem de Compra")
                    ' Both purchase order layouts share the same caller name and formula; only the
                    ' .lay file changes.
                    frm_Chamou = Mid(Me.Name, 1, 15) & "_Ordem_Compra"
                    Ds_Formula_Relatorio = "{SRE_TMP_COMPRAS_ORDEM_COMPRA.CD_USUARIO} = " & Codigo_Usuario
                    Select Case cmb_Layout.Text
                        Case "Controle Parcial Compras"
                            Centra_Relatorio("rel_Compras_Ordens_Compra_Controle_Parcial.lay", Me.Text, "RELATÓRIO DE ORDENS DE COMPRA - CONTROLE PARCIAL.", Nothing, "", 0)
                        Case Else
                            Centra_Relatorio("rel_Compras_Ordens_Compra.lay", Me.Text, "RELATÓRIO DE ORDENS DE COMPRA.", Nothing, "", 0)
                    End Select

            End Select

            ' This line runs only when no exception is thrown; after an exception, frm_Chamou
            ' keeps the suffixed name.
            frm_Chamou = ""

        Catch ex As Exception
            ' The exception object is not passed on; Trata_Erros gets only its message and the
            ' method name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
