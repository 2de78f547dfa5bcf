' Loads one current-account record from the database into the form's controls, resets the form for
' a new entry, and normalizes its money and percentage boxes. Localizar reads the record named by
' Codigo_Pesquisado through the shared TbUnidade recordset, copies each usable column into its
' control, then fetches the balance and the financial-entity description and puts the buttons into
' editing mode. Novo may first offer to save an entry in progress, then calls Type_Cast and
' Formata_Campos and puts the buttons into inclusion mode. Codigo_Pesquisado must be set before
' Localizar runs; it is cleared after the query, so a repeated call exits at once.
Imports dalroLor.frm_View_Pdv_Geral
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.TalsaRo

Partial Public Class frm_Financeiro_Conta_Corrente
    Inherits Form

    ' Controla_Botoes commands: 1 new record, 4 record shown (editing allowed).
    Private Class Regras_Negocio
        ''' <summary>
        ''' Localizar passes Alterar once a record has been loaded; Novo passes Incluir after the
        ''' form has been reset.
        ''' </summary>
        Public Enum Botao_Enum As Byte
            Incluir = 1
            Alterar = 4
        End Enum
    End Class

#Region "Rotinas"
    Private Sub Localizar()
        Try

            ' Zero means there is nothing to look up; because the code is zeroed after the query,
            ' this also stops a second call from reloading.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            ' Lets the status-bar text repaint before the blocking query runs.
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbUnidade

                ' State 1 is the open state; the shared recordset is closed first because opening
                ' an already open recordset fails.
                If .State = 1 Then .Close()

                ' The code is joined straight into the filter, so a Codigo_Pesquisado of 15 gives
                ' WHERE (CD_CONTA_CORRENTE = 15).
                Dim Sql As String =
                "SELECT * FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                "WHERE (CD_CONTA_CORRENTE = " & Codigo_Pesquisado & ")"

                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Codigo_Pesquisado = 0

                Sql = String.Empty

                ' With no matching row, the loading indicator started above is ended and the
                ' method exits without touching the controls or the buttons.
                If .RecordCount <= 0 Then

                    Call Loading_Fim(False) : Exit Sub
                End If

                ' The IsNumeric checks also reject DBNull, so a null column leaves its control
                ' holding whatever text it had before.
                If IsNumeric(.Fields("CD_CONTA_CORRENTE").Value) Then txt_Codigo.Text = .Fields("CD_CONTA_CORRENTE").Value

                If IsNumeric(.Fields("CD_CONTA_CORRENTE").Value) Then lbl_Cod.Text = .Fields("CD_CONTA_CORRENTE").Value

                If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value

                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value

                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Entidade.Text = .Fields("CD_ENTIDADE").Value

                ' The financial entity is shown only when the entity code is numeric as well.
                If (IsNumeric(TbUnidade.Fields("CD_ENTIDADE_FINANCEIRA").Value) And IsNumeric(TbUnidade.Fields("CD_ENTIDADE").Value)) Then txtEntidadeFinanceira.Text = TbUnidade.Fields("CD_ENTIDADE_FINANCEIRA").Value

                If IsNumeric(.Fields("CD_BACEN").Value) Then txt_Bacen.Text = .Fields("CD_BACEN").Value

                If IsNumeric(.Fields("CD_VINCULADO").Value) Then txtCodigoVinculado.Text = .Fields("CD_VINCULADO").Value

                If IsNumeric(.Fields("CD_CONTA_CTB").Value) Then txt_Conta_CTB.Text = .Fields("CD_CONTA_CTB").Value

                If IsNumeric(.Fields("CD_TIPO").Value) Then txt_Tipo.Text = .Fields("CD_TIPO").Value

                If IsNumeric(.Fields("NR_REDE_TEF").Value) Then txt_NrRede_TEF.Text = .Fields("NR_REDE_TEF").Value

                ' Text columns are guarded with IsDBNull instead, so an empty string is still
                ' copied.
                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE").Value) Then txt_Conta.Text = .Fields("DS_CONTA_CORRENTE").Value

                If Not IsDBNull(.Fields("DS_TEXTO_BOLETO").Value) Then txt_Boleto.Text = .Fields("DS_TEXTO_BOLETO").Value

                If Not IsDBNull(.Fields("NR_AGENCIA").Value) Then txt_NrAgencia.Text = .Fields("NR_AGENCIA").Value

                If Not IsDBNull(.Fields("NR_AGENCIA_DV").Value) Then txt_NrAgencia_DV.Text = .Fields("NR_AGENCIA_DV").Value

                If Not IsDBNull(.Fields("NR_CONTACORRENTE").Value) Then txt_NrConta.Text = .Fields("NR_CONTACORRENTE").Value

                If Not IsDBNull(.Fields("NR_CONTACORRENTE_DV").Value) Then txt_NrConta_DV.Text = .Fields("NR_CONTACORRENTE_DV").Value

                If Not IsDBNull(.Fields("DS_PARAM_MOVIMENTO").Value) Then txt_param_movimento.Text = .Fields("DS_PARAM_MOVIMENTO").Value

                If IsNumeric(.Fields("PR_MULTA_BOLETO").Value) Then txt_PrMulta.Text = .Fields("PR_MULTA_BOLETO").Value

                If IsNumeric(.Fields("PR_JUROS_BOLETO").Value) Then txt_PrJuros.Text = .Fields("PR_JUROS_BOLETO").Value

                If IsNumeric(.Fields("PR_DESC_BOLETO").Value) Then txt_PrDesconto.Text = .Fields("PR_DESC_BOLETO").Value

                If IsNumeric(.Fields("VL_ACREC_BOLETO").Value) Then txt_PrAcrescimo.Text = .Fields("VL_ACREC_BOLETO").Value

                If IsNumeric(.Fields("NR_DIAS_DESCONTO_BOLETO").Value) Then txt_NrDias_Desconto_Boleto.Text = .Fields("NR_DIAS_DESCONTO_BOLETO").Value

                If IsNumeric(.Fields("VL_LIMITE").Value) Then txt_VlLimite.Text = .Fields("VL_LIMITE").Value

                If IsNumeric(.Fields("VL_SALDO").Value) Then ed_VlSaldo.Text = .Fields("VL_SALDO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' Flag columns are used directly as list indexes, with 0 selecting the first item
                ' and 1 the second. A null value or an index beyond the list raises an exception,
                ' and the Catch below then ends the load.
                cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)

                cmb_GeraMovimento.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_MOV").Value)

                cmb_FluxoCaixa.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBE_FLUXO_CAIXA").Value)

                cmb_Transitoria.SelectedIndex = Convert.ToInt32(.Fields("X_TRANSITORIA").Value)

                cmb_Conta_Adiantamento.SelectedIndex = Convert.ToInt32(.Fields("X_CONTA_ADIANTAMENTO").Value)

                cmb_Conta_Adiantamento_Cliente.SelectedIndex = Convert.ToInt32(.Fields("X_CONTA_ADIANTAMENTO_CLIENTE").Value)

                cmb_Exibir_Todas_Filiais.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_TODAS_FILIAIS").Value)

                cmb_Gera_DDA.SelectedIndex = Convert.ToInt32(.Fields("X_CONTA_DDA").Value)

                ' A layout of 240 selects the second item. A null layout or any other number, for
                ' example 400, selects the first.
                If Not IsDBNull(TbUnidade.Fields("NR_LAYOUT_DDA").Value) AndAlso TbUnidade.Fields("NR_LAYOUT_DDA").Value = 240 Then
                    cmbLayoutDDA.SelectedIndex = 1
                Else
                    cmbLayoutDDA.SelectedIndex = 0
                End If

                ' Depends on txt_Bacen having been filled above. The combo is enabled only when a
                ' layout is stored and the bank code reads exactly "48".
                cmbLayoutDDA.Enabled = IIf(Not IsDBNull(TbUnidade.Fields("NR_LAYOUT_DDA").Value) AndAlso
                                        txt_Bacen.Text = "48", True, False)

                If IsNumeric(TbUnidade.Fields("NR_REMESSA_DDA").Value) Then txtNumeroUltimaRemessa.Text = TbUnidade.Fields("NR_REMESSA_DDA").Value

                If Not IsDBNull(.Fields("DS_RELATORIO").Value) Then txt_Nome_Relatorio.Text = .Fields("DS_RELATORIO").Value

                If Not IsDBNull(.Fields("NR_CONVENIO_DDA").Value) Then txt_nrConvenioDDA.Text = .Fields("NR_CONVENIO_DDA").Value

                ' Relacionamentos
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value

                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value

                ' The guard checks only DS_BANCO. NR_BANCO is joined with " - ", so bank 1 named X
                ' shows as "1 - X".
                If Not IsDBNull(.Fields("DS_BANCO").Value) Then lbl_Bacen.Text = .Fields("NR_BANCO").Value & " - " & .Fields("DS_BANCO").Value

                If Not IsDBNull(.Fields("DS_CONTA").Value) Then lbl_Conta_CTB.Text = .Fields("DS_CONTA").Value

                If Not IsDBNull(.Fields("DS_TIPO").Value) Then lbl_Tipo.Text = .Fields("DS_TIPO").Value

                ' Saldo Atual

                ed_VlSaldo.Text = Busca_Saldo_Conta_Corrente("(CD_USUARIO = " & Codigo_Usuario & ") AND (CD_CONTA_CORRENTE =" & lbl_Cod.Text & ")", lbl_Cod.Text)

                ' The label is overwritten only when a non-empty description comes back; otherwise
                ' it keeps its previous text.
                Dim entidadeFinanceiraAuxiliar = BuscaDescricaoEntidadeFinanceira()

                If Not String.IsNullOrEmpty(entidadeFinanceiraAuxiliar) Then

                    lblEntidadeFinanceira.Text = entidadeFinanceiraAuxiliar

                End If

            End With

            ' Unless the cadastro screen opened this form, the focused control's text is copied
            ' into the shared Variaveis.txt_DescCampo.
            If Variaveis.frm_Chamou <> "CHAMOU_CADASTRO" And Variaveis.frm_Nome <> "CHAMOU_CADASTRO" Then

                If Me.ActiveControl IsNot Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text

            End If

            ' Runs only after a row was found and copied, switching the buttons to the editing
            ' state.
            Call Controla_Botoes(Regras_Negocio.Botao_Enum.Alterar)

            frm_Principal.st_Status.Text = "Pronto."

        Catch oErro As Exception

            ' The method name is appended so the error report shows which routine failed.
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub
    ''' <summary>
    ''' Comando 0 is a user request and runs the pending-entry checks. Comando 2 also closes the
    ''' shared recordset. Other values skip both steps and go straight to the reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            If Comando = 0 Then

                ' A disabled Novo button means a new record cannot be started now, so the request
                ' is ignored.
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Editar button is taken as an entry in progress. The user is asked
                ' whether to save it first; answering No discards it.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' A save that did not complete leaves Salvar enabled: the entry is kept.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If

                End If

            End If

            ' Closing the recordset here means the next Localizar opens it fresh; other commands
            ' leave it open.
            If Comando = 2 Then If TbUnidade.State = 1 Then TbUnidade.Close()

            Call Type_Cast(Me)

            ' Runs after Type_Cast so that any empty or non-numeric money box ends up showing a
            ' formatted zero.
            Call Formata_Campos()

            Call Controla_Botoes(Regras_Negocio.Botao_Enum.Incluir)
            ' A new record always starts with the layout combo locked; only Localizar can enable
            ' it, for bank 48.
            cmbLayoutDDA.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub
    ''' <summary>
    ''' Each money or percentage box that is not numeric is first set to 0, so the Standard format
    ''' below always receives a number.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."

            Application.DoEvents()

            ' VALORES MONETÁRIOS

            If Not IsNumeric(ed_VlSaldo.Text) Then

                ' Assigning the integer 0 to Text stores the string "0" through implicit
                ' conversion.
                ed_VlSaldo.Text = 0

            End If

            If Not IsNumeric(txt_PrAcrescimo.Text) Then

                txt_PrAcrescimo.Text = 0

            End If

            If Not IsNumeric(txt_PrDesconto.Text) Then

                txt_PrDesconto.Text = 0

            End If

            If Not IsNumeric(txt_PrJuros.Text) Then

                txt_PrJuros.Text = 0

            End If

            If Not IsNumeric(txt_PrMulta.Text) Then

                txt_PrMulta.Text = 0

            End If

            If Not IsNumeric(txt_VlLimite.Text) Then

                txt_VlLimite.Text = 0

            End If

            ' Standard is the named format with thousand separators and two decimals from the
            ' current culture. Under a US culture, 1234.5 becomes 1,234.50.
            ed_VlSaldo.Text = Format(ed_VlSaldo.Text, "Standard")

            txt_PrAcrescimo.Text = Format(txt_PrAcrescimo.Text, "Standard")

            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")

            txt_PrJuros.Text = Format(txt_PrJuros.Text, "Standard")

            txt_PrMulta.Text = Format(txt_PrMulta.Text, "Standard")

            txt_VlLimite.Text = Format(txt_VlLimite.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch oErro As Exception

            ' Errors are reported the same way as in the other routines, tagged with the method
            ' name.
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub
#End Region

End Class
