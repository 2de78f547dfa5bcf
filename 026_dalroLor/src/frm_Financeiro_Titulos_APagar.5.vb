' Loads one accounts-payable title into the form and prepares the form for a new entry. Both
' routines share the ADO recordset TbTitulos_APagar and the status-bar text on frm_Principal.
' Localizar takes its key from Codigo_Pesquisado and reads the matching row from a database view.
' It copies the row's codes, descriptions, dates and values into the form's controls, records the
' original accounting fields, and ends in button state 4. Novo can offer to save the current
' record and can close the recordset before resetting the fields, and it ends in button state 1.
Imports ADODB
Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

    ' Campos locais para verificar tabelas contábeis

    Private Sub Localizar()
        Try
            ' A zero key means nothing was selected. Because the key is reset to zero after each
            ' query, a second call with no new selection returns here without touching the form.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)

            ' Without a recordset object there is nothing to open, so the form is left as
            ' Type_Cast set it.
            If TbTitulos_APagar Is Nothing Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status-bar message repaint before the query blocks the UI thread.
            Application.DoEvents()
            Loading_Inicia(False)

            With TbTitulos_APagar
                Dim SQL As String = ""

                ' A state of 1 is adStateOpen. ADO raises an error when Open is called on a
                ' recordset that is already open, so the previous query is closed first.
                If .State = 1 Then
                    .Close()
                End If

                Loading_Principal(True)

                SQL = "SELECT * FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"

                ' The view is opened with a dynamic cursor and pessimistic locking. The key is a
                ' number concatenated straight into the WHERE clause, so at most one launch is
                ' expected.
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' The key is used up here, so each search runs once per selection.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' When no row matches, the method stops and the controls keep their current
                ' contents.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each IsNumeric or IsDBNull guard skips Null columns, so the matching control
                ' keeps its current text rather than raising a conversion error.
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then
                    txt_Codigo.Text = .Fields("CD_LANCAMENTO").Value
                End If

                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then
                    lbl_Cod.Text = .Fields("CD_LANCAMENTO").Value
                End If

                If IsNumeric(.Fields("CD_FILIAL").Value) Then
                    txt_Filial.Text = .Fields("CD_FILIAL").Value
                End If

                If IsNumeric(.Fields("CD_FORNECEDOR").Value) Then
                    txt_Fornecedor.Text = .Fields("CD_FORNECEDOR").Value
                End If

                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                End If

                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                End If

                If IsNumeric(.Fields("CD_PORTADOR").Value) Then
                    txt_Portador.Text = .Fields("CD_PORTADOR").Value
                End If

                ' Unlike the guarded assignments around it, this one always writes. A Null
                ' management account clears both the code box and its description label to an
                ' empty string.
                txt_Cta_Gerencial.Text = If(IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value), .Fields("CD_CONTA_GERENCIAL").Value, "")
                lbl_Cta_Gerencial.Text = If(Not IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value), .Fields("DS_CONTA_GERENCIAL").Value, "")

                If IsNumeric(.Fields("CD_CONTA_CREDITO").Value) Then
                    txt_Conta_Credito.Text = .Fields("CD_CONTA_CREDITO").Value

                    ' *** INÍCIO - Campo Contábil ***
                    contaCreditoOriginal = .Fields("CD_CONTA_CREDITO").Value
                    ' *** FINAL - Campo Contábil ***
                End If

                If IsNumeric(.Fields("CD_CONTA_DEBITO").Value) Then
                    txt_Conta_Debito.Text = .Fields("CD_CONTA_DEBITO").Value

                    ' *** INÍCIO - Campo Contábil ***
                    contaDebitoOriginal = .Fields("CD_CONTA_DEBITO").Value
                    ' *** FINAL - Campo Contábil ***
                End If

                If IsNumeric(.Fields("CD_HISTORICO").Value) Then
                    txt_Historico.Text = .Fields("CD_HISTORICO").Value
                End If

                If IsNumeric(.Fields("CD_MOEDA").Value) Then
                    txt_Moeda.Text = .Fields("CD_MOEDA").Value
                End If

                If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then
                    txt_Documento.Text = .Fields("NR_DOCUMENTO").Value
                End If

                If IsNumeric(.Fields("NR_CHAVE_NFE").Value) Then
                    txt_NFE.Text = .Fields("NR_CHAVE_NFE").Value
                End If

                If Not IsDBNull(.Fields("DS_ESPECIE").Value) Then
                    txt_Especie.Text = .Fields("DS_ESPECIE").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If Not IsDBNull(.Fields("DS_REFERENTE").Value) Then
                    txt_Referente.Text = .Fields("DS_REFERENTE").Value
                End If

                ' Only values that IsDate accepts are shown, using the value's default string
                ' conversion.
                If IsDate(.Fields("DT_LANCAMENTO").Value) Then
                    txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
                End If

                If IsDate(.Fields("DT_EMISSAO").Value) Then
                    txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                If IsNumeric(.Fields("VL_TITULO").Value) Then
                    txt_VlTitulo.Text = .Fields("VL_TITULO").Value
                End If

                If IsNumeric(.Fields("VL_TITULO_MOEDA").Value) Then
                    txt_VlTitulo_Moeda.Text = .Fields("VL_TITULO_MOEDA").Value
                End If

                If IsNumeric(.Fields("VL_COTACAO").Value) Then
                    txt_VlCotacao.Text = .Fields("VL_COTACAO").Value
                End If

                If Not IsDBNull(.Fields("CD_TABELA_CONTABIL").Value) Then
                    txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value

                    ' *** INÍCIO - Campo Contábil ***
                    tabelaContabilOriginal = .Fields("CD_TABELA_CONTABIL").Value
                    ' *** FINAL - Campo Contábil ***
                End If

                If Not IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) Then
                    lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                End If

                ' IsDBNull is tested first with AndAlso, so a Null flag is never compared to True.
                ' A True flag hides Panel17 and Panel16, while Null or False shows both.
                If Not IsDBNull(.Fields("X_FORNECEDOR_DESPESA").Value) AndAlso .Fields("X_FORNECEDOR_DESPESA").Value = True Then
                    Panel17.Visible = False
                    Panel16.Visible = False
                Else
                    Panel17.Visible = True
                    Panel16.Visible = True
                End If

                'Campos Informações Extras
                ' **** INICIO INFORMACOES EXTRAS  ****

                Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                ' **** FINAL DE INFORMACOES EXTRAS  ****

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If Not IsDBNull(.Fields("DS_FORNECEDOR").Value) Then
                    ' The supplier label joins the name, CNPJ, state registration, city and state
                    ' into one line. It is built only when the supplier name is present.
                    lbl_Fornecedor.Text = .Fields("DS_FORNECEDOR").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_FORNECEDOR").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE_FORNECEDOR").Value & "  -  " & .Fields("DS_CIDADE_FORNECEDOR").Value & "/" & .Fields("DS_UF_FORNECEDOR").Value
                End If

                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then
                    lbl_Filial.Text = .Fields("DS_FILIAL").Value
                End If

                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                End If

                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then
                    lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                End If

                If Not IsDBNull(.Fields("DS_PORTADOR").Value) Then
                    lbl_Portador.Text = .Fields("DS_PORTADOR").Value
                End If

                If Not IsDBNull(.Fields("DS_CONTA_CREDITO").Value) Then
                    lbl_Conta_Credito.Text = .Fields("DS_CONTA_CREDITO").Value
                End If

                If Not IsDBNull(.Fields("DS_CONTA_DEBITO").Value) Then
                    lbl_Conta_Debito.Text = .Fields("DS_CONTA_DEBITO").Value
                End If

                If Not IsDBNull(.Fields("DS_HISTORICO").Value) Then
                    lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                End If

                If Not IsDBNull(.Fields("DS_MOEDA").Value) Then
                    lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                End If

                Loading_Principal(False)
            End With

            ' Only when neither frm_Chamou nor frm_Nome equals "CHAMOU_CADASTRO" is the focused
            ' control's text copied into txt_DescCampo.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Me.ActiveControl IsNot Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            ' State 4 is the button layout used after a record has been loaded.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
            Exit Sub
        Catch ex As Exception
            ' Any failure reports the message and the name of this method through Trata_Erros, and
            ' the form stays as far as it was filled.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the path. With 0 the command comes from the New action and may prompt to
    ''' save first. With 2 the open recordset is closed. Any other value only resets the fields and
    ''' buttons.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' A disabled New button cancels the request before anything is cleared.
                If btn_Novo.Enabled = False Then Exit Sub

                ' When Edit is disabled, the user is asked whether to save. Answering Yes calls
                ' Gravar(0) before the fields are reset, and answering No discards the current
                ' input.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing the recordset here means the next Localizar starts from a closed state.
                If TbTitulos_APagar.State = 1 Then
                    TbTitulos_APagar.Close()
                End If
            End If

            Type_Cast(Me)
            ' Type_Cast and then Formata_Campos reset the controls for a blank entry.
            Formata_Campos()

            ' State 1 is the button layout for entering a new record.
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
            Exit Sub
        Catch ex As Exception
            ' Errors are reported the same way as in Localizar, tagged with this method's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
