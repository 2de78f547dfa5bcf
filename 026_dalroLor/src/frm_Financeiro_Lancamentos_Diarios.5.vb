' Shows one daily current-account entry in this form and resets the form for a new entry.
' Localizar reads the row for the key in Codigo_Pesquisado through the TbTransferencias recordset
' and fills the text boxes, labels and the state used elsewhere in the class (original account
' values, contaCtbCorrente, X_Conciliado). Novo may offer to save through Gravar, then clears and
' formats the fields through Formata_Campos. Both methods finish with Controla_Botoes, and both
' disable the foreign-currency value boxes until a currency is present.
Imports ADODB
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Financeiro_Lancamentos_Diarios
    Inherits System.Windows.Forms.Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum EvOpcoes As Byte
        Novo = 1
        Localizar = 4
    End Enum

    ''' <summary>
    ''' Does nothing when Codigo_Pesquisado is 0. The key is reset to 0 right after the query opens,
    ''' so calling again without a new search exits here.
    ''' </summary>
    Private Sub Localizar()

        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            ' The currency value boxes start disabled and are enabled again only when the record
            ' has a numeric CD_MOEDA.
            txtVlTituloMoedaEntrada.Enabled = False
            lablVlTituloMoedaEntrada.Enabled = False
            txtVlTituloMoedaSaida.Enabled = False
            lablVlTituloMoedaSaida.Enabled = False

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbTransferencias

                Dim StrSql As String = ""
                ' State 1 is adStateOpen. An ADO recordset must be closed before Open is called
                ' again.
                If .State = 1 Then .Close()

                Call Loading_Principal(True)

                StrSql = "SELECT * FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"
                .Open(StrSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                StrSql = String.Empty

                ' With no row it returns after Loading_Fim. Loading_Principal(False), the label
                ' fill and Controla_Botoes are then skipped, so the button state stays as it was.
                If .RecordCount <= 0 Then

                    Call Loading_Fim(False)
                    Exit Sub

                Else

                    ' Each column is copied only when it passes its IsNumeric, IsDBNull or IsDate
                    ' check. A null column leaves the control's current text untouched.
                    If IsNumeric(.Fields("CD_LANCAMENTO").Value) = True Then txt_Codigo.Text = .Fields("CD_LANCAMENTO").Value
                    If IsNumeric(.Fields("CD_LANCAMENTO").Value) = True Then lbl_Cod.Text = .Fields("CD_LANCAMENTO").Value
                    If IsNumeric(.Fields("CD_FILIAL").Value) = True Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                    If IsNumeric(.Fields("CD_ENTIDADE").Value) = True Then txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                    If IsNumeric(.Fields("NR_DOCUMENTO").Value) = True Then txt_Documento.Text = .Fields("NR_DOCUMENTO").Value
                    If IsNumeric(.Fields("NR_CHEQUE").Value) = True Then txt_NrCheque.Text = .Fields("NR_CHEQUE").Value
                    If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) = True Then txt_Ordem_Servico.Text = .Fields("CD_ORDEM_SERVICO").Value
                    If IsNumeric(.Fields("CD_CONTA_CORRENTE").Value) = True Then
                        txt_Conta_Corrente.Text = .Fields("CD_CONTA_CORRENTE").Value
                        ' Uses a second query keyed by the account code just placed in
                        ' txt_Conta_Corrente to fetch that account's accounting account into
                        ' contaCtbCorrente.
                        contaCtbCorrente = retornarValorConsulta(Of String)($"SELECT CD_CONTA_CTB FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {txt_Conta_Corrente.Text}", Nothing, False)
                    End If
                    If IsNumeric(.Fields("CD_MOEDA").Value) = True Then
                        txt_Moeda.Text = .Fields("CD_MOEDA").Value
                        txtVlTituloMoedaEntrada.Enabled = True
                        lablVlTituloMoedaEntrada.Enabled = True
                        txtVlTituloMoedaSaida.Enabled = True
                        lablVlTituloMoedaSaida.Enabled = True
                    End If
                    If IsDBNull(.Fields("DS_OBS").Value) <> True Then txt_OBS.Text = .Fields("DS_OBS").Value
                    If IsDBNull(.Fields("DS_REFERENTE").Value) <> True Then txt_Referente.Text = .Fields("DS_REFERENTE").Value
                    If IsDBNull(.Fields("DS_ESPECIE").Value) <> True Then txt_Especie.Text = .Fields("DS_ESPECIE").Value
                    ' The launch and accounting dates are formatted as dd/MM/yyyy. The register
                    ' and update dates below use the default conversion of the field value.
                    If IsDate(.Fields("DT_LANCAMENTO").Value) = True Then txt_DtLancamento.Text = Format(CDate(.Fields("DT_LANCAMENTO").Value), "dd/MM/yyyy")
                    If IsDate(.Fields("DT_CONTABIL").Value) = True Then txt_DtContabil.Text = Format(.Fields("DT_CONTABIL").Value, "dd/MM/yyyy")
                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    If IsNumeric(.Fields("VL_ENTRADA").Value) = True Then txt_VlEntrada.Text = .Fields("VL_ENTRADA").Value
                    If IsNumeric(.Fields("VL_SAIDA").Value) = True Then txt_VlSaida.Text = .Fields("VL_SAIDA").Value
                    If IsNumeric(.Fields("CD_CAIXA").Value) Then txtCaixa.Text = .Fields("CD_CAIXA").Value

                    If IsNumeric(.Fields("CD_CAIXA").Value) Then
                        ' The cash-box description is fetched only when txtCaixa received a value.
                        ' Otherwise the label is cleared.
                        lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(CStr(.Fields("CD_CAIXA").Value)), "")
                    End If

                    If IsNumeric(.Fields("CD_CONTA_ENTRADA").Value) = True Then
                        txt_Conta_Contabil_Entrada.Text = .Fields("CD_CONTA_ENTRADA").Value
                        ' contaEntradaOriginal, contaSaidaOriginal and tabelaContabilOriginal keep
                        ' the values as loaded. The user can still edit the matching text boxes.
                        contaEntradaOriginal = .Fields("CD_CONTA_ENTRADA").Value
                    End If
                    If IsNumeric(.Fields("CD_CONTA_SAIDA").Value) = True Then
                        txt_Conta_Contabil_Saida.Text = .Fields("CD_CONTA_SAIDA").Value
                        contaSaidaOriginal = .Fields("CD_CONTA_SAIDA").Value
                    End If
                    If IsNumeric(.Fields("CD_HISTORICO").Value) = True Then txt_Historico.Text = .Fields("CD_HISTORICO").Value
                    If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) = True Then txt_Conta_Gerencial.Text = .Fields("CD_CONTA_GERENCIAL").Value
                    If IsDBNull(.Fields("CD_TABELA_CONTABIL").Value) <> True Then
                        txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                        tabelaContabilOriginal = .Fields("CD_TABELA_CONTABIL").Value
                    End If
                    If IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) <> True Then lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                    ' The origin is "2" when VL_SAIDA is numeric and above zero, otherwise "3".
                    ' For example, 150.00 gives "2", and 0 or null gives "3".
                    txt_Origem.Text = If(IsNumeric(.Fields("VL_SAIDA").Value) AndAlso .Fields("VL_SAIDA").Value > 0, "2", "3")
                    Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                    ' X_Conciliado is True only when CD_USUARIO_CONCILIACAO holds a number.
                    If IsNumeric(.Fields("CD_USUARIO_CONCILIACAO").Value) Then
                        X_Conciliado = True
                    Else
                        X_Conciliado = False
                    End If

                End If

                ' This point is reached only when a row was found, because the empty case returned
                ' earlier.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) <> True Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) <> True Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                ' Only DS_ENTIDADE is null-checked. The CPF/CNPJ, state registration, city and UF
                ' columns are concatenated as they come.
                If IsDBNull(.Fields("DS_ENTIDADE").Value) <> True Then _
                    lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_ENTIDADE").Value &
                                         "  INSC. ESTADUAL: " & .Fields("NR_IE_ENTIDADE").Value & "  -  " & .Fields("DS_CIDADE_ENTIDADE").Value & "/" &
                                         .Fields("DS_UF_ENTIDADE").Value
                If IsDBNull(.Fields("DS_FILIAL").Value) <> True Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If IsDBNull(.Fields("DS_HISTORICO").Value) <> True Then lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                If IsDBNull(.Fields("DS_CONTA_CORRENTE").Value) <> True Then lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                If IsDBNull(.Fields("DS_CONTA_ENTRADA").Value) <> True Then lbl_Conta_Contabil_Entrada.Text = .Fields("DS_CONTA_ENTRADA").Value
                If IsDBNull(.Fields("DS_CONTA_SAIDA").Value) <> True Then lbl_Conta_Contabil_Saida.Text = .Fields("DS_CONTA_SAIDA").Value
                If IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) <> True Then lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                If IsDBNull(.Fields("DS_MOEDA").Value) <> True Then lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                If IsDBNull(.Fields("DT_EMISSAO_ORDEM_SERVICO").Value) <> True Then lbl_Ordem_Servico.Text = .Fields("DT_EMISSAO_ORDEM_SERVICO").Value
                ' Appends the current account's accounting code, and its description when present,
                ' to the current-account label.
                If IsNumeric(.Fields("CD_CONTA_CTB_CONTA_CORRENTE").Value) Then
                    lbl_Conta_Corrente.Text = lbl_Conta_Corrente.Text & " - " & .Fields("CD_CONTA_CTB_CONTA_CORRENTE").Value
                    If IsDBNull(.Fields("DS_CONTA_CTB_CONTA_CORRENTE").Value) <> True Then lbl_Conta_Corrente.Text = lbl_Conta_Corrente.Text & ": " & .Fields("DS_CONTA_CTB_CONTA_CORRENTE").Value
                End If

                ' The quotation and the currency entry and exit values fall back to 0 when the
                ' column is not numeric.
                If IsNumeric(TbTransferencias.Fields("VL_COTACAO_MOEDA").Value) Then
                    txt_VlCotacao.Text = TbTransferencias.Fields("VL_COTACAO_MOEDA").Value
                Else
                    txt_VlCotacao.Text = 0.0
                End If

                If IsNumeric(TbTransferencias.Fields("VL_ENTRADA_MOEDA").Value) Then
                    txtVlTituloMoedaEntrada.Text = TbTransferencias.Fields("VL_ENTRADA_MOEDA").Value
                Else
                    txtVlTituloMoedaEntrada.Text = 0.0
                End If

                If IsNumeric(TbTransferencias.Fields("VL_SAIDA_MOEDA").Value) Then
                    txtVlTituloMoedaSaida.Text = TbTransferencias.Fields("VL_SAIDA_MOEDA").Value
                Else
                    txtVlTituloMoedaSaida.Text = 0.0
                End If

                Call Loading_Principal(False)

            End With

            ' Stores the active control's text in txt_DescCampo unless frm_Chamou or frm_Nome
            ' equals "CHAMOU_CADASTRO".
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Me.ActiveControl IsNot Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            ' Sends button state 4 only after a record has been shown successfully.
            Call Controla_Botoes(EvOpcoes.Localizar)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Passes the exception message and this method's name, taken by reflection, to
            ' Trata_Erros along with the form name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' With Comando 0, it stops when btn_Novo is disabled. If btn_Editar is disabled it asks
    ''' whether to save and calls Gravar(0) on Yes. Comando 2 closes the recordset first. Any other
    ''' value goes straight to the reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                End If
            End If

            If Comando = 2 Then
                If TbTransferencias.State = 1 Then TbTransferencias.Close()
            End If

            ' Type_Cast runs before Formata_Campos, so the value boxes are formatted after the
            ' form has been processed.
            Call Type_Cast(Me)
            Call Formata_Campos()

            ' After sending button state 1, the currency value boxes are disabled, as in
            ' Localizar, until a currency is loaded.
            Call Controla_Botoes(EvOpcoes.Novo)

            txtVlTituloMoedaEntrada.Enabled = False
            lablVlTituloMoedaEntrada.Enabled = False
            txtVlTituloMoedaSaida.Enabled = False
            lablVlTituloMoedaSaida.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Puts both value boxes into "Standard" numeric form: thousands separators and two decimals,
    ''' following the current culture.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Non-numeric or empty text becomes 0 first, so Format always gets a number. For
            ' example, "" becomes 0 and then "0.00", and 1500 becomes "1,500.00" under an English
            ' culture.
            If IsNumeric(txt_VlEntrada.Text) = False Then txt_VlEntrada.Text = 0
            If IsNumeric(txt_VlSaida.Text) = False Then txt_VlSaida.Text = 0

            ' The text from the line above is formatted in place.
            txt_VlEntrada.Text = Format(txt_VlEntrada.Text, "Standard")
            txt_VlSaida.Text = Format(txt_VlSaida.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Errors go to Trata_Erros with this method's name. The status text is not set back to
            ' "Pronto." on that path.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
