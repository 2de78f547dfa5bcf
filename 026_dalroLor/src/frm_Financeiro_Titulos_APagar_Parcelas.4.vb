' Loads one instalment of a payable title into the form's edit controls, recomputes the title's
' total and rebuilds the instalments grid. Localizar reads the pending instalment number in
' Codigo_Pesquisado and the title code in ed_Lancamento, fills the controls from
' TbTitulos_APagarParcelas, then calls Carrega_Totais_Parcelas, which calls Carrega_Grid_Parcelas
' and Formata_Campos. Novo and Carrega_Dados_Cabecalho prepare the form for a new instalment, the
' latter copying header values from frm_Financeiro_Titulos_APagar. The queries convert
' ed_Lancamento with CLng, so it must hold a number before any of them run. Each method sends any
' exception with its own name to Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.Negocios.SuporteNegocios
Imports Mivorio.Empresarial.Entities.Financeiro

Partial Public Class frm_Financeiro_Titulos_APagar_Parcelas
    Inherits Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum CHAMADA As Byte
        ''' <summary>
        ''' This is the enum's only member; Novo passes the literal 1 to Controla_Botoes instead of
        ''' a member.
        ''' </summary>
        LOCALIZAR = 4
    End Enum

    ''' <summary>
    ''' Needs Codigo_Pesquisado to hold the instalment number and ed_Lancamento the title code,
    ''' because both are concatenated into the query. On success the loading indicator started here
    ''' is ended by Carrega_Grid_Parcelas, reached through Carrega_Totais_Parcelas.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' An unset search key returns before any status text or loading indicator appears.
            If Codigo_Pesquisado = Nothing Then

                Exit Sub

            End If

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            BuscaChavesFornecedor()
            Dim SQL As String

            With TbTitulos_APagarParcelas

                ' State 1 is ADO's open state; closing first lets the same Recordset be reopened
                ' with new SQL, since opening an already open Recordset raises an error.
                If .State = 1 Then .Close()

                ' For instalment 3 of title 1250 the filter reads "(NR_PARCELA= 3) AND
                ' (CD_LANCAMENTO = 1250)". If ed_Lancamento is not numeric, CLng raises before the
                ' query runs.
                SQL = "SELECT " _
                         & "CD_LANCAMENTO, " _
                         & "CD_ID, " _
                         & "CD_USUARIO, " _
                         & "DS_LOGIN, " _
                         & "DS_OBS, " _
                         & "CD_USUARIOAT, " _
                         & "DS_LOGINAT, " _
                         & "DT_ACEITE_BOLETO, " _
                         & "DT_CADASTRO, " _
                         & "DT_ATUALIZACAO, " _
                         & "DT_VENCIMENTO, " _
                         & "NR_PARCELA, " _
                         & "CD_CARTEIRA, " _
                         & "VL_PARCELA, " _
                         & "VL_PARCELA_MOEDA, " _
                         & "DS_CODIGO_BARRA, " _
                         & "DS_BORDERO, " _
                         & "DS_LINHA_DIGITAVEL, " _
                         & "CD_ID_CONTA_ANALISE_CREDITO_DDA, " _
                         & "DS_CODIGO_RECEITA, " _
                         & "DT_PAGAMENTO, " _
                         & "CD_LACRE_CONECTIVIDADE, " _
                         & "CD_DV, " _
                         & "VL_VALOR_INSS, " _
                         & "VL_VALOR_OUTRAS_ENTIDADES, " _
                         & "CD_CAIXA, " _
                         & "DS_CHAVE_PIX " _
                     & "FROM " _
                         & "DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " _
                     & "WHERE " _
                         & "(NR_PARCELA= " & Codigo_Pesquisado & ") " _
                             & "AND " _
                                 & "(CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ")"

                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Clearing the key means a repeated call without a new search stops at the guard
                ' above.
                Codigo_Pesquisado = Nothing
                SQL = String.Empty

                ' With no matching row, only the loading indicator is ended; totals, grid and
                ' button state are not refreshed.
                If .RecordCount <= 0 Then

                    Loading_Fim(False)
                    Exit Sub

                End If

                ' The IsNumeric, IsDate and IsDBNull checks skip null columns, so a control keeps
                ' whatever it held after Type_Cast.
                If IsNumeric(.Fields("CD_ID").Value) Then

                    lbl_ID.Text = .Fields("CD_ID").Value

                End If

                If IsNumeric(.Fields("NR_PARCELA").Value) Then

                    ed_NrParcela.Text = .Fields("NR_PARCELA").Value

                End If

                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                    txtCarteira.Text = .Fields("CD_CARTEIRA").Value
                End If

                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                    ' The wallet description lookup runs only when the code was actually written
                    ' to txtCarteira.
                    lblCarteira.Text = If(txtCarteira.Text <> "", ObterDescricaoCarteira(.Fields("CD_CARTEIRA").Value), "")
                End If

                If IsNumeric(.Fields("VL_PARCELA").Value) Then
                    txt_VlParcela.Text = .Fields("VL_PARCELA").Value
                End If

                'Requisição 65028 N9
                If IsNumeric(.Fields("VL_PARCELA_MOEDA").Value) Then
                    txt_VlParcela_Moeda.Text = .Fields("VL_PARCELA_MOEDA").Value
                End If

                If IsNumeric(.Fields("VL_VALOR_INSS").Value) Then
                    txt_ValorInss.Text = .Fields("VL_VALOR_INSS").Value
                End If

                If IsNumeric(.Fields("VL_VALOR_OUTRAS_ENTIDADES").Value) Then
                    txt_ValorOutrasEntidades.Text = .Fields("VL_VALOR_OUTRAS_ENTIDADES").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then

                    txt_OBS.Text = .Fields("DS_OBS").Value

                End If

                If Not IsDBNull(.Fields("DS_BORDERO").Value) Then

                    txt_NumeroBordero.Text = .Fields("DS_BORDERO").Value

                End If

                If IsDate(.Fields("DT_VENCIMENTO").Value) Then

                    txt_DtVencimento.Text = .Fields("DT_VENCIMENTO").Value

                End If

                If IsDate(.Fields("DT_PAGAMENTO").Value) Then

                    txt_DtPagamento.Text = .Fields("DT_PAGAMENTO").Value

                End If

                If IsDate(.Fields("DT_ACEITE_BOLETO").Value) Then

                    txt_DtAceite_Boleto.Text = .Fields("DT_ACEITE_BOLETO").Value

                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then

                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then

                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                End If

                If IsNumeric(.Fields("CD_CAIXA").Value) Then
                    txtCaixa.Text = .Fields("CD_CAIXA").Value
                End If

                If IsNumeric(.Fields("CD_CAIXA").Value) Then
                    ' Same pattern as the wallet: the cash description is fetched only when
                    ' txtCaixa holds a code.
                    lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(.Fields("CD_CAIXA").Value), "")
                End If


                If Not IsDBNull(.Fields("DS_CODIGO_BARRA").Value) Then

                    txt_CodBarrasBoleto.Text = .Fields("DS_CODIGO_BARRA").Value

                End If

                If Not IsDBNull(.Fields("DS_LINHA_DIGITAVEL").Value) Then

                    txt_LinhaDigitavel.Text = .Fields("DS_LINHA_DIGITAVEL").Value

                End If

                If Not IsDBNull(.Fields("DS_CODIGO_RECEITA").Value) Then
                    txtCodReceita.Text = .Fields("DS_CODIGO_RECEITA").Value
                End If

                If Not IsDBNull(.Fields("CD_ID_CONTA_ANALISE_CREDITO_DDA").Value) Then
                    txt_Conta_Corrente_Analise_Credito.Text = .Fields("CD_ID_CONTA_ANALISE_CREDITO_DDA").Value
                End If

                ' The account description comes from a second query keyed by this text box. A
                ' non-numeric value makes CLng raise, which skips the rest of the load.
                If txt_Conta_Corrente_Analise_Credito.Text <> "" Then
                    lbl_Conta_Corrente_Analise_Credito.Text = retornarValorConsulta(Of String)($"SELECT CONCAT(DS_ENTIDADE, ' - Conta: ' , DS_BACEN) FROM SEL_ANALISE_CREDITO_CONTAS WHERE CD_ID = {CLng(txt_Conta_Corrente_Analise_Credito.Text)}", Nothing, False)
                End If

                ' This runs without a date check, so if txt_DtVencimento does not hold a valid
                ' date, CDate raises and totals, grid and button state are skipped through the
                ' handler.
                dtp_Vencimento.Value = CDate(txt_DtVencimento.Text)

                ' The payment picker is set only when the row has a payment date, so it keeps its
                ' earlier value otherwise.
                If IsDate(.Fields("DT_PAGAMENTO").Value) Then
                    dtp_Pagamento.Value = CDate(txt_DtPagamento.Text)
                End If

                If Not IsDBNull(TbTitulos_APagarParcelas.Fields("CD_LACRE_CONECTIVIDADE").Value) Then
                    txtLacreConectividade.Text = TbTitulos_APagarParcelas.Fields("CD_LACRE_CONECTIVIDADE").Value
                End If

                If Not IsDBNull(TbTitulos_APagarParcelas.Fields("CD_DV").Value) Then
                    txtDV.Text = TbTitulos_APagarParcelas.Fields("CD_DV").Value
                End If
                If Not IsDBNull(TbTitulos_APagarParcelas.Fields("DS_CHAVE_PIX").Value) Then
                    cmb_ChavePix.Text = TbTitulos_APagarParcelas.Fields("DS_CHAVE_PIX").Value
                End If

                ' Captures the instalment value as raw text before Formata_Campos, called later
                ' through Carrega_Totais_Parcelas, reformats txt_VlParcela.
                Vl_Parcela_Localizada = txt_VlParcela.Text

                ' This writes to the form's own status bar, while the start and end of Localizar
                ' write to frm_Principal's.
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = (.Fields("DS_LOGIN").Value)
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = (.Fields("DS_LOGINAT").Value)

            End With

            ' Totals and grid are refreshed before the buttons switch to the record-shown state.
            Carrega_Totais_Parcelas()

            Controla_Botoes(CHAMADA.LOCALIZAR)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The message is built with the method name from reflection, so each handler reports
            ' where it failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the user-driven path: it stops when btn_Novo is disabled and offers to save
    ''' when btn_Editar is disabled. Comando 2 closes the instalment Recordset. Any other value
    ''' skips both branches and only resets the form.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then

                    Exit Sub

                End If

                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        ' Whether or not the user saves, the form is reset by the steps below.
                        Gravar(0)

                    End If

                End If

            End If

            If Comando = 2 Then

                With TbTitulos_APagarParcelas

                    If .State = 1 Then .Close()

                End With

            End If

            Type_Cast(Me)
            ' Runs after Type_Cast so that empty value boxes are set to 0 and shown in Standard
            ' format.
            Formata_Campos()

            Controla_Botoes(1)

            BuscaChavesFornecedor()

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the default instance of frm_Financeiro_Titulos_APagar, so that form's controls must
    ''' already hold the title being split into instalments.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Lancamento.Text = frm_Financeiro_Titulos_APagar.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Financeiro_Titulos_APagar.txt_Fornecedor.Text
            lab_Fornecedor.Text = frm_Financeiro_Titulos_APagar.lbl_Fornecedor.Text
            ed_Documento.Text = frm_Financeiro_Titulos_APagar.txt_Documento.Text
            ed_Especie.Text = frm_Financeiro_Titulos_APagar.txt_Especie.Text
            ed_DtEntrada.Text = frm_Financeiro_Titulos_APagar.txt_DtLancamento.Text
            ed_Usuario.Text = frm_Financeiro_Titulos_APagar.lbl_Usuario.Text
            ed_Carteira.Text = frm_Financeiro_Titulos_APagar.txt_Carteira.Text
            lab_Carteira.Text = frm_Financeiro_Titulos_APagar.lbl_Carteira.Text
            ed_FrPagto.Text = frm_Financeiro_Titulos_APagar.txt_FrPagto.Text
            lab_FrPagto.Text = frm_Financeiro_Titulos_APagar.lbl_FrPagto.Text
            ed_VlLancamento.Text = frm_Financeiro_Titulos_APagar.txt_VlTitulo.Text

            ' The Pix panel is hidden and its key list cleared first, so it stays hidden unless
            ' the lookup below finds a row.
            If IsNumeric(ed_FrPagto.Text) Then
                'Requisição 64347
                pnl_Pix.Visible = False
                cmb_ChavePix.Items.Clear()
                Dim codigoCarteira As Long
                ' A wallet code that does not parse leaves codigoCarteira at 0, and that 0 is used
                ' in the query.
                Long.TryParse(ed_Carteira.Text, codigoCarteira)
                Dim formaPagamento = retornarValorConsulta(Of String)($"SELECT CD_CARTEIRA FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {codigoCarteira} AND DS_FORMA_PAGAMENTO_DDA = 45", Nothing, False)

                ' The query returns the wallet code only when that wallet's DDA payment form is
                ' 45. Nothing means no such row exists.
                If Not formaPagamento Is Nothing Then
                    pnl_Pix.Visible = True
                    BuscaChavesFornecedor()
                End If
                Application.DoEvents()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Puts the sum of all instalments in ed_VlTotal, then reloads the grid and reformats the value
    ''' fields.
    ''' </summary>
    Private Sub Carrega_Totais_Parcelas()

        Try

            st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            Dim SQL As String

            ' The SQL is built only while the Recordset has no Source. Later calls just requery,
            ' which reruns the query built on the first call with that call's title code.
            If TbTitulos_APagar_Total.Source = "" Then

                With TbTitulos_APagar_Total

                    If .State = 1 Then .Close()

                    SQL = "SELECT " _
                        & "ISNULL(SUM(VL_PARCELA),0) AS VL_TOTAL " _
                            & "FROM " _
                                & "DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " _
                            & "WHERE " _
                                & "(CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTitulos_APagar_Total, SQL)

                    SQL = String.Empty

                End With

            End If

            With TbTitulos_APagar_Total

                ' Requery reruns the sum so instalments saved since the last call are included.
                .Requery()

                ' ISNULL(SUM(...),0) yields 0 for a title with no instalments. Instalments of 100
                ' and 250.5 give 350.5, which Formata_Campos then shows as 350.50 with the
                ' locale's separators.
                ed_VlTotal.Text = .Fields("VL_TOTAL").Value

            End With


            Carrega_Grid_Parcelas()

            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each call builds a new DataSet and BindingSource and binds them to both Nav_Bar and the
    ''' grid. Rows come sorted by NR_PARCELA.
    ''' </summary>
    Private Sub Carrega_Grid_Parcelas()

        Try

            Dim ds As New DataSet
            Dim bs As New BindingSource
            Dim SQL As String

            SQL = "SELECT " _
                    & "CD_LANCAMENTO, " _
                    & "NR_PARCELA, " _
                    & "DT_VENCIMENTO, " _
                    & "VL_PARCELA, " _
                    & "DT_ACEITE_BOLETO, " _
                    & "DT_CADASTRO, " _
                    & "DT_ATUALIZACAO, " _
                    & "DS_LOGIN, " _
                    & "DS_LOGINAT " _
                  & "FROM " _
                    & "DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " _
                  & "WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") " _
                        & "ORDER BY " _
                            & "NR_PARCELA"

            st_Status.Text = "Aguarde... Pesquisando Parcelas."
            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(SQL, ds, "SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", 0)

            bs.DataSource = ds
            ' The member name must match the table name given to Set_Data_Pesquisa, or the lookup
            ' returns Nothing and binding fails.
            bs.DataMember = ds.Tables("SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS").TableName

            Nav_Bar.BindingSource = bs
            dgv_Detalhamento.DataSource = bs

            If dgv_Detalhamento.RowCount = 0 Then

                st_Status.Text = "Nenhum Registro Localizado."

            Else

                If dgv_Detalhamento.RowCount > 0 Then

                    ' Clearing first leaves only the row matched below selected.
                    dgv_Detalhamento.ClearSelection()

                    ' The row whose NR_PARCELA equals the instalment number is selected. When no
                    ' row matches, nothing is selected.
                    If IsNumeric(ed_NrParcela.Text) Then
                        For Each linha As DataGridViewRow In dgv_Detalhamento.Rows
                            Dim item As DataRowView = TryCast(linha.DataBoundItem, DataRowView)
                            ' Both sides are compared as Decimal, so text "2" matches a stored 2.
                            ' Rows with a null instalment number are skipped.
                            If item IsNot Nothing AndAlso Not IsDBNull(item("NR_PARCELA")) AndAlso CDec(item("NR_PARCELA")) = CDec(ed_NrParcela.Text) Then
                                linha.Selected = True
                                Exit For
                            End If
                        Next
                    End If

                End If

                dgv_Detalhamento.Focus()

            End If

            ' Ends this method's loading indicator and also the one started by Localizar, which
            ' does not end it on success.
            Loading_Fim(False)

            SQL = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each value box that does not hold a number becomes 0 before Format runs, so Format always
    ''' gets a numeric value. Standard format uses thousands separators and two decimals, for
    ''' example 1234.5 becomes 1,234.50 under en-US settings.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(ed_VlTotal.Text) Then

                ed_VlTotal.Text = 0

            End If
            If Not IsNumeric(txt_VlParcela.Text) Then
                txt_VlParcela.Text = 0
            End If

            If Not IsNumeric(txt_VlParcela_Moeda.Text) Then
                txt_VlParcela_Moeda.Text = 0
            End If
            If Not IsNumeric(txt_ValorInss.Text) Then
                txt_ValorInss.Text = 0
            End If

            If Not IsNumeric(txt_ValorOutrasEntidades.Text) Then
                txt_ValorOutrasEntidades.Text = 0
            End If

            txt_VlParcela.Text = Format(txt_VlParcela.Text, "Standard")

            txt_VlParcela_Moeda.Text = Format(txt_VlParcela_Moeda.Text, "Standard")

            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            st_Status.Text = "Pronto."

            ' These two boxes are formatted after the status already reads "Pronto.".
            txt_ValorInss.Text = Format(txt_ValorInss.Text, "Standard")

            txt_ValorOutrasEntidades.Text = Format(txt_ValorOutrasEntidades.Text, "Standard")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Needs at least four grid columns; fewer makes the index raise, which goes to the handler.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With automatic generation off, later DataSource assignments bind only to columns
            ' already defined on the grid, not to every query column.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
