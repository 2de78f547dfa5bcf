' Loads one accounts-receivable title into this form and controls whether its competence field can
' be edited. Localizar takes the code stored in Variaveis.Codigo_Pesquisado, opens the shared
' recordset TbTitulos_AReceber on a view filtered by that code, and copies each column into its
' textbox or label, guarding each copy with a number, date or null check. It also keeps the
' original credit, debit and accounting-table codes in fields and sets the _habilitaCompetencia
' flag. habilitaCompetencia applies that flag to the controls, so it reflects the current record
' only after Localizar has set it. Errors in Localizar are passed to Trata_Erros along with the
' method name.
Imports System.Reflection

Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless a code has been placed in Variaveis.Codigo_Pesquisado, so callers must
    ''' set it before calling.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub

            ' The recordset is checked for Nothing only after Type_Cast(Me) has run; if it is
            ' still Nothing, the method exits without touching the status bar.
            Type_Cast(Me)

            If TbTitulos_AReceber Is Nothing Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            With TbTitulos_AReceber
                Dim Pesquisa As String = ""

                ' An ADO recordset cannot be opened while it is already open, so the result of the
                ' previous search is closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Loading_Principal(True)

                Pesquisa = "SELECT * " & _
                           "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER " & _
                           "WHERE (CD_LANCAMENTO = " & Variaveis.Codigo_Pesquisado & ")"
                ' Missing.Value leaves out the connection argument, so Open uses the connection
                ' already attached to the recordset. Missing comes from the System.Reflection
                ' import.
                .Open(Pesquisa, Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Resetting the code right after the query makes a repeated call without a new
                ' search exit at the first check. If Open throws, the code is not reset.
                Variaveis.Codigo_Pesquisado = 0

                Pesquisa = System.String.Empty

                ' With no matching row, the method returns before the status text and buttons are
                ' updated.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Null columns fail IsNumeric and IsDate, so those controls are skipped rather
                ' than cleared and keep whatever text they already held.
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then txt_Codigo.Text = .Fields("CD_LANCAMENTO").Value
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then lbl_Cod.Text = .Fields("CD_LANCAMENTO").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value

                If IsNumeric(.Fields("CD_CLIENTE").Value) Then txt_Cliente.Text = .Fields("CD_CLIENTE").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_MOEDA").Value) Then txt_Moeda.Text = .Fields("CD_MOEDA").Value
                If IsNumeric(.Fields("CD_PORTADOR").Value) Then txt_Portador.Text = .Fields("CD_PORTADOR").Value

                ' Unlike most fields, this textbox and its label are always assigned, and get an
                ' empty string when the column is not numeric or is null.
                txt_Cta_Gerencial.Text = If(IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value), .Fields("CD_CONTA_GERENCIAL").Value, "")
                lbl_Cta_Gerencial.Text = If(IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) = False, .Fields("DS_CONTA_GERENCIAL").Value, "")

                If IsNumeric(.Fields("CD_CONTA_CREDITO").Value) Then
                    txt_Conta_Credito.Text = .Fields("CD_CONTA_CREDITO").Value
                    ' The loaded code is kept in a field separate from the editable textbox.
                    contaCreditoOriginal = .Fields("CD_CONTA_CREDITO").Value
                End If

                If IsNumeric(.Fields("CD_CONTA_DEBITO").Value) Then
                    txt_Conta_Debito.Text = .Fields("CD_CONTA_DEBITO").Value
                    contaDebitoOriginal = .Fields("CD_CONTA_DEBITO").Value
                End If

                If IsNumeric(.Fields("CD_HISTORICO").Value) Then txt_Historico.Text = .Fields("CD_HISTORICO").Value
                ' The NF-e key is copied only when the whole value passes IsNumeric.
                If IsNumeric(.Fields("NR_CHAVE_NFE").Value) Then txt_NFE.Text = .Fields("NR_CHAVE_NFE").Value
                If IsNumeric(.Fields("VL_TITULO").Value) Then txt_VlTitulo.Text = .Fields("VL_TITULO").Value
                If IsNumeric(.Fields("VL_TITULO_MOEDA").Value) Then txt_VlTitulo_Moeda.Text = .Fields("VL_TITULO_MOEDA").Value
                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsNumeric(.Fields("CD_AVALISTA").Value) Then txt_Avalista.Text = .Fields("CD_AVALISTA").Value
                If IsNumeric(.Fields("VL_COTACAO").Value) Then txt_VlCotacao.Text = .Fields("VL_COTACAO").Value
                If IsDBNull(.Fields("NR_CONTRATO").Value) = False Then txt_NrContrato.Text = .Fields("NR_CONTRATO").Value
                If IsDBNull(.Fields("NR_DOCUMENTO").Value) = False Then txt_Documento.Text = .Fields("NR_DOCUMENTO").Value
                If IsDBNull(.Fields("NR_DOCUMENTO").Value) = False Then txt_Documento.Text = .Fields("NR_DOCUMENTO").Value
                If IsDBNull(.Fields("DS_ESPECIE").Value) = False Then txt_Especie.Text = .Fields("DS_ESPECIE").Value
                If IsDBNull(.Fields("DS_OBS").Value) = False Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDBNull(.Fields("DS_REFERENTE").Value) = False Then txt_Referente.Text = .Fields("DS_REFERENTE").Value
                ' The NFS-e number is shown inside a prefixed label, not in its own textbox.
                If IsDBNull(.Fields("NR_NUMERO_NFSE").Value) = False Then lbl_NFSe.Text = "NFS-e Nr.: " & .Fields("NR_NUMERO_NFSE").Value

                ' Dates are copied into the controls as text converted from the column value.
                If IsDate(.Fields("DT_LANCAMENTO").Value) Then txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
                If IsDate(.Fields("DT_EMISSAO").Value) Then txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' The accounting-table code is guarded by IsDBNull rather than IsNumeric, so any
                ' non-null value is copied and kept as the original.
                If IsDBNull(.Fields("CD_TABELA_CONTABIL").Value) = False Then
                    txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                    tabelaContabilOriginal = .Fields("CD_TABELA_CONTABIL").Value
                End If

                If IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) = False Then lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value

                If IsDate(.Fields("DT_COMPETENCIA").Value) Then
                    ' With "MMyyyy", the first two characters are the month and the next four are
                    ' the year, so "071999" becomes "07/1999".
                    Dim GetData As String = Format(CDate(.Fields("DT_COMPETENCIA").Value), "MMyyyy")
                    txt_DtCompetencia.Text = String.Format("{0}/{1}", GetData.Substring(0, 2), GetData.Substring(2, 4))
                End If

                If IsNumeric(.Fields("CD_FUNCIONARIO").Value) Then
                    txt_Funcionario.Text = .Fields("CD_FUNCIONARIO").Value
                    ' The employee panel is visible only when the record has a numeric employee
                    ' code.
                    pnl_Funcionario.Visible = True
                Else
                    pnl_Funcionario.Visible = False
                End If

                ' The origin-data column is passed without a null check.
                Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                ' Only DS_CLIENTE is null-checked. The document, state registration, city and
                ' state columns are joined after it into one descriptive line.
                If IsDBNull(.Fields("DS_CLIENTE").Value) = False Then lbl_Cliente.Text = .Fields("DS_CLIENTE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_CLIENTE").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE_CLIENTE").Value & "  -  " & .Fields("DS_CIDADE_CLIENTE").Value & "/" & .Fields("DS_UF_CLIENTE").Value
                If IsDBNull(.Fields("DS_FILIAL").Value) = False Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If IsDBNull(.Fields("DS_CARTEIRA").Value) = False Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) = False Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                If IsDBNull(.Fields("DS_PORTADOR").Value) = False Then lbl_Portador.Text = .Fields("DS_PORTADOR").Value
                If IsDBNull(.Fields("DS_CONTA_CREDITO").Value) = False Then lbl_Conta_Credito.Text = .Fields("DS_CONTA_CREDITO").Value
                If IsDBNull(.Fields("DS_CONTA_DEBITO").Value) = False Then lbl_Conta_Debito.Text = .Fields("DS_CONTA_DEBITO").Value
                If IsDBNull(.Fields("DS_VENDEDOR").Value) = False Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                If IsDBNull(.Fields("DS_HISTORICO").Value) = False Then lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                If IsDBNull(.Fields("DS_MOEDA").Value) = False Then lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                If IsDBNull(.Fields("DS_AVALISTA").Value) = False Then lbl_Avalista.Text = .Fields("DS_AVALISTA").Value
                If IsDBNull(.Fields("DS_FUNCIONARIO").Value) = False Then lbl_Funcionario.Text = .Fields("DS_FUNCIONARIO").Value

                ' The warning is shown whenever the credit-limit flag is not True.
                If .Fields("X_MOVIMENTA_LIMITE_CREDITO").Value = True Then
                    lbl_Movimenta_Limite_Credito.Visible = False
                Else
                    lbl_Movimenta_Limite_Credito.Text = "LANÇAMENTO NÃO MOVIMENTA LIMITE DE CRÉDITO"
                    lbl_Movimenta_Limite_Credito.Visible = True
                End If

                ' The grouped-invoice notice is hidden only when the flag equals False.
                If .Fields("X_BOLETO_AGRUPADO").Value = False Then
                    lbl_Fatura_Agrupada.Visible = False
                Else
                    lbl_Fatura_Agrupada.Text = "LANÇAMENTO POSSUI AGRUPAMENTO DE FATURAS"
                    lbl_Fatura_Agrupada.Visible = True
                End If

                ' A title linked to a billing note gets a false flag, which locks the competence
                ' field once habilitaCompetencia applies it. This method does not apply it itself.
                If IsNumeric(.Fields("CD_NOTA_FATURAMENTO").Value) = True Then
                    _habilitaCompetencia = False
                Else
                    _habilitaCompetencia = True
                End If

                Call Formata_Campos()
                Call Loading_Principal(False)

                ' The client code published for other code comes from the textbox, so when
                ' CD_CLIENTE was not numeric it carries the textbox's earlier text.
                Variaveis.Codigo_Cliente = txt_Cliente.Text

            End With

            ' Runs after the With block, using the code in the textbox, which holds the previous
            ' text if CD_LANCAMENTO was not numeric.
            ImprimirBoletos.ObterBoletos(Me, txt_Codigo.Text, 0)

            ' The active control's text is saved to Variaveis.txt_DescCampo only when neither
            ' caller marker equals "CHAMOU_CADASTRO".
            If Not Variaveis.frm_Chamou = "CHAMOU_CADASTRO" And Not Variaveis.frm_Nome = "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The current method's name is added to the message through reflection, so the error
            ' report shows where it was raised.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Label7 and txt_DtCompetencia are enabled or disabled together, using the flag that Localizar
    ''' sets from CD_NOTA_FATURAMENTO.
    ''' </summary>
    Private Sub habilitaCompetencia()
        If _habilitaCompetencia = True Then
            Label7.Enabled = True
            txt_DtCompetencia.Enabled = True
        Else
            Label7.Enabled = False
            txt_DtCompetencia.Enabled = False
        End If
    End Sub

End Class
