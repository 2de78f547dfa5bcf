' Loads one quotation row into the form's controls, starts a new blank record, and zero-fills and
' formats the numeric boxes. Localizar opens the recordset TbCotacao for the code in
' Codigo_Pesquisado and copies each usable column into its text box or label. It then calls
' Carrega_Totais and Controla_Botoes(4). Novo may first offer Gravar(0), then runs Type_Cast,
' Formata_Campos and Controla_Botoes(1) in that order, so whatever Type_Cast leaves in the numeric
' boxes is zero-filled and formatted before the buttons change. All three methods show progress in
' frm_Principal.st_Status and pass exceptions to Trata_Erros instead of rethrowing.
Partial Public Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the screen from the view row whose CD_COTACAO equals Codigo_Pesquisado. A code of 0
    ''' does nothing, and a code with no row sets the buttons to state 4 and clears the loading state.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' This check comes first, so a call with no pending code touches neither the controls
            ' nor the recordset.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast runs before TbCotacao is tested, so it happens even when the method then
            ' leaves because the recordset is Nothing.
            Call Type_Cast(Me)

            If TbCotacao Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbCotacao
                ' State 1 is the open state. A recordset left open by an earlier search or save is
                ' closed first, because ADO raises an error when Open is called on an open
                ' recordset.
                If .State = 1 Then .Close()

                Call Loading_Principal(True)

                Dim ssql As String

                ' The code is joined straight into the WHERE clause, e.g. 125 gives "... WHERE
                ' (CD_COTACAO = 125)".
                ssql = "SELECT * FROM DBO.SEL_COMPRAS_COTACAO WHERE (CD_COTACAO = " & Codigo_Pesquisado & ")"
                ' The empty second argument keeps the connection already attached to TbCotacao.
                ' The two 2s fill the cursor-type and lock-type positions.
                .Open(ssql, , 2, 2)
                ' Resetting here means a later call without a new search sees 0 and exits at the
                ' first check.
                Codigo_Pesquisado = Nothing
                ssql = String.Empty
                ' On an empty result the buttons, loading state and status are settled here. The
                ' column copying and Carrega_Totais are skipped, so the controls keep whatever
                ' they held.
                If .RecordCount <= 0 Then Call Controla_Botoes(4) : Call Loading_Principal(False) : frm_Principal.st_Status.Text = "Pronto." : Exit Sub

                ' IsNumeric is False for DBNull, so a null numeric column leaves its control
                ' unchanged. The same code is copied to both txt_Codigo and lbl_Cod.
                If IsNumeric(.Fields("CD_COTACAO").Value) = True Then
                    txt_Codigo.Text = .Fields("CD_COTACAO").Value
                End If

                If IsNumeric(.Fields("CD_COTACAO").Value) = True Then
                    lbl_Cod.Text = .Fields("CD_COTACAO").Value
                End If

                If IsNumeric(.Fields("CD_FILIAL").Value) = True Then
                    txt_Filial.Text = .Fields("CD_FILIAL").Value
                End If

                If IsNumeric(.Fields("CD_STATUS").Value) = True Then
                    ed_Status.Text = .Fields("CD_STATUS").Value
                End If

                If IsNumeric(.Fields("CD_FORNECEDOR").Value) = True Then
                    txt_Fornecedor.Text = .Fields("CD_FORNECEDOR").Value
                End If

                If IsNumeric(.Fields("CD_SOLICITACAO").Value) = True Then
                    txt_Solicitacao.Text = .Fields("CD_SOLICITACAO").Value
                End If

                If IsNumeric(.Fields("CD_SOLICITACAO").Value) = True Then
                    txt_Solicitacao.Text = .Fields("CD_SOLICITACAO").Value
                End If

                If IsNumeric(.Fields("CD_CARTEIRA").Value) = True Then
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                End If

                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) = True Then
                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                End If

                If IsNumeric(.Fields("CD_PRAZO_ENTREGA").Value) = True Then
                    txt_PrEntrega.Text = .Fields("CD_PRAZO_ENTREGA").Value
                End If

                If IsNumeric(.Fields("CD_FRETE").Value) = True Then
                    txt_Frete.Text = .Fields("CD_FRETE").Value
                End If

                If IsNumeric(.Fields("CD_MOEDA").Value) = True Then
                    txt_Moeda.Text = .Fields("CD_MOEDA").Value
                End If

                If IsNumeric(.Fields("VL_FRETE").Value) = True Then
                    txt_VlFrete_NF.Text = .Fields("VL_FRETE").Value
                End If

                If IsNumeric(.Fields("VL_FRETEAP").Value) = True Then
                    txt_VlFrete_Conhecimento.Text = .Fields("VL_FRETEAP").Value
                End If

                If IsNumeric(.Fields("AL_ICMS_FRETEAP").Value) = True Then
                    txt_AliquotaICMS_Conhecimento_Frete.Text = .Fields("AL_ICMS_FRETEAP").Value
                End If

                If IsNumeric(.Fields("VL_OUTRAS").Value) = True Then
                    txt_VlOutras.Text = .Fields("VL_OUTRAS").Value
                End If

                If IsNumeric(.Fields("VL_COTACAO").Value) = True Then
                    txt_VlCotacao.Text = .Fields("VL_COTACAO").Value
                End If

                ' Text columns are tested only for DBNull, so an empty string is still copied.
                If IsDBNull(.Fields("DS_REFERENTE").Value) = False Then
                    txt_Referente.Text = .Fields("DS_REFERENTE").Value
                End If

                If IsDBNull(.Fields("DS_COMPRADOR").Value) = False Then
                    txt_Comprador.Text = .Fields("DS_COMPRADOR").Value
                End If

                If IsDBNull(.Fields("DS_REQUISITANTE").Value) = False Then
                    txtRequisitante.Text = .Fields("DS_REQUISITANTE").Value
                End If

                If IsDBNull(.Fields("DS_OBS").Value) = False Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If IsDBNull(.Fields("DS_IMPOSTOS").Value) = False Then
                    txt_Impostos.Text = .Fields("DS_IMPOSTOS").Value
                End If

                If IsDate(.Fields("DT_EMISSAO").Value) = True Then
                    ' Only the issue date is cut to day/month/four-digit year. The other dates are
                    ' assigned raw, so their text follows the current culture and can include the
                    ' time.
                    txt_DtEmissao.Text = Format(CDate(.Fields("DT_EMISSAO").Value), "dd/MM/yyyy")
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                ' CD_ORIGEM_DADOS is passed without any null test, so Set_Informacoes_Extras may
                ' receive DBNull.
                Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If IsDBNull(.Fields("DS_STATUS").Value) = False Then
                    lbl_Status.Text = .Fields("DS_STATUS").Value
                End If

                If IsDBNull(.Fields("DS_FILIAL").Value) = False Then
                    lbl_Filial.Text = .Fields("DS_FILIAL").Value
                End If

                If IsDBNull(.Fields("DS_FORNECEDOR").Value) = False Then
                    ' Only the supplier name is null-tested. Its tax numbers, city and state are
                    ' joined in the fixed layout "<name>  CNPJ: <cnpj>  INSC. ESTADUAL: <ie>  -
                    ' <city>/<state>".
                    lbl_Fornecedor.Text = .Fields("DS_FORNECEDOR").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_FORNECEDOR").Value &
                        "  INSC. ESTADUAL: " & .Fields("NR_IE_FORNECEDOR").Value &
                        "  -  " & .Fields("DS_CIDADE_FORNECEDOR").Value & "/" & .Fields("DS_UF_FORNECEDOR").Value
                End If

                If IsDBNull(.Fields("DS_SOLICITANTE").Value) = False Then
                    lbl_Solicitacao.Text = "SOLICITANTE: " & .Fields("DS_SOLICITANTE").Value
                End If

                If IsDBNull(.Fields("DS_CARTEIRA").Value) = False Then
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                End If

                If IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) = False Then
                    lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                End If

                If IsDBNull(.Fields("DS_PRAZO_ENTREGA").Value) = False Then
                    lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value
                End If

                If IsDBNull(.Fields("DS_FRETE").Value) = False Then
                    lbl_Frete.Text = .Fields("DS_FRETE").Value
                End If

                If IsDBNull(.Fields("DS_MOEDA").Value) = False Then
                    lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                End If

                If IsDBNull(.Fields("DS_LOGIN_AUTORIZOU").Value) = False Then
                    lbl_Usuario_Autorizou.Text = .Fields("DS_LOGIN_AUTORIZOU").Value
                End If

                If IsDate(.Fields("DT_AUTORIZACAO").Value) = True Then
                    lbl_DtAutorizacao.Text = .Fields("DT_AUTORIZACAO").Value
                End If

                ' Whether CD_USUARIO_REPROVOU is numeric decides the visibility of all four
                ' rejection controls. The Else branch hides them again, so a rejected record
                ' loaded earlier does not leave them showing. Inside, the date and the name are
                ' each still checked separately.
                If IsNumeric(.Fields("CD_USUARIO_REPROVOU").Value) = True Then
                    ed_Usuario_Reprovacao.Visible = True
                    lbl_Usuario_Reprovacao.Visible = True
                    ed_DtReprovacao.Visible = True
                    lbl_DtReprovacao.Visible = True

                    If IsDate(.Fields("DT_REPROVACAO").Value) = True Then
                        lbl_DtReprovacao.Text = .Fields("DT_REPROVACAO").Value
                    End If

                    If IsDBNull(.Fields("DS_USUARIO_REPROVOU").Value) = False Then
                        lbl_Usuario_Reprovacao.Text = .Fields("DS_USUARIO_REPROVOU").Value
                    End If

                Else
                    ed_Usuario_Reprovacao.Visible = False
                    lbl_Usuario_Reprovacao.Visible = False
                    ed_DtReprovacao.Visible = False
                    lbl_DtReprovacao.Visible = False
                End If

                ' This ends the loading state begun above on the normal path. The empty-result
                ' exit ends it itself.
                Call Loading_Principal(False)

            End With

            ' The focused control's text is stored only when neither Frm_Chamou nor Frm_Nome
            ' equals "CHAMOU_CADASTRO".
            If Not Frm_Chamou = "CHAMOU_CADASTRO" And Not Frm_Nome = "CHAMOU_CADASTRO" Then
                If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text
            End If

            ' Totals are loaded only after every header field is filled and the loading state is
            ' off.
            Call Carrega_Totais()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            ' Trata_Erros gets the message plus the method name. An exception skips every later
            ' step, including the final "Pronto." status.
            Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 may leave early or offer a save, and Comando 2 closes TbCotacao. Any other value
    ''' goes straight to the reset steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' This exit happens after the status was set to the "Aguarde" text, which then
                ' stays on the bar.
                If btn_Novo.Enabled = False Then Exit Sub

                ' The prompt appears only while btn_Editar is disabled. Answering No skips Gravar,
                ' and the screen is still reset.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing the open recordset here means the next Localizar starts from a closed
                ' TbCotacao.
                If TbCotacao.State = 1 Then TbCotacao.Close()
            End If

            '***LIMPA OS CAMPOS
            Call Type_Cast(Me)

            ' Formata_Campos must follow Type_Cast so the boxes it leaves are zero-filled before
            ' formatting.
            Call Formata_Campos()

            ' The buttons switch to state 1 only after the fields are ready.
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Every numeric box holds formatted number text afterwards. A non-numeric or empty box becomes
    ''' zero first, so the Format and CDbl calls below always get a number.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            '***CORRIGE POSSÍVEIS ERROS APÓS LIMPAR OS CAMPOS

            If Not IsNumeric(txt_AliquotaICMS_Conhecimento_Frete.Text) = True Then
                ' Assigning 0 to Text stores "0". Without it, Format would pass text such as an
                ' empty string through unformatted.
                txt_AliquotaICMS_Conhecimento_Frete.Text = 0
            End If

            If Not IsNumeric(txt_VlFrete_Conhecimento.Text) = True Then
                txt_VlFrete_Conhecimento.Text = 0
            End If

            If Not IsNumeric(txt_VlFrete_NF.Text) = True Then
                txt_VlFrete_NF.Text = 0
            End If

            If Not IsNumeric(txt_VlOutras.Text) = True Then
                txt_VlOutras.Text = 0
            End If

            If Not IsNumeric(txt_VlCotacao.Text) = True Then
                txt_VlCotacao.Text = 0
            End If

            If Not IsNumeric(ed_NrItens.Text) = True Then
                ' ed_NrItens is zero-filled but not formatted below, so the item count stays plain
                ' integer text.
                ed_NrItens.Text = 0
            End If

            If Not IsNumeric(ed_VlBase_ICMS.Text) = True Then
                ed_VlBase_ICMS.Text = 0
            End If

            If Not IsNumeric(ed_VlICMS.Text) = True Then
                ed_VlICMS.Text = 0
            End If

            If Not IsNumeric(ed_VlICMS_Subst.Text) = True Then
                ed_VlICMS_Subst.Text = 0
            End If

            If Not IsNumeric(ed_VlIPI.Text) = True Then
                ed_VlIPI.Text = 0
            End If

            If Not IsNumeric(ed_VlProdutos.Text) = True Then
                ed_VlProdutos.Text = 0
            End If

            If Not IsNumeric(ed_VlTotalNF.Text) = True Then
                ed_VlTotalNF.Text = 0
            End If

            ' "Standard" gives group separators and two decimals in the current culture, e.g.
            ' "1234.5" becomes "1,234.50" under en-US settings.
            txt_AliquotaICMS_Conhecimento_Frete.Text = Format(txt_AliquotaICMS_Conhecimento_Frete.Text, "Standard")
            txt_VlFrete_Conhecimento.Text = Format(txt_VlFrete_Conhecimento.Text, "Standard")
            txt_VlFrete_NF.Text = Format(txt_VlFrete_NF.Text, "Standard")
            txt_VlOutras.Text = Format(txt_VlOutras.Text, "Standard")
            ' CDbl cannot fail on non-numeric text here because the check above already replaced
            ' it with 0. The pattern keeps four decimals, e.g. 1234.5 becomes "1,234.5000" under
            ' en-US settings.
            txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")
            ed_VlBase_ICMS.Text = Format(ed_VlBase_ICMS.Text, "Standard")
            ed_VlICMS.Text = Format(ed_VlICMS.Text, "Standard")
            ed_VlICMS_Subst.Text = Format(ed_VlICMS_Subst.Text, "Standard")
            ed_VlIPI.Text = Format(ed_VlIPI.Text, "Standard")
            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")
            ed_VlTotalNF.Text = Format(ed_VlTotalNF.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            ' A failure part way through leaves the earlier boxes formatted and the later ones as
            ' they were.
            Trata_Erros(ex.Message & vbNewLine &
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
