' Handles installment slips, customer defaults, currency rates, billing-note locks and the form's
' commands for the receivable titles form, all keyed by the launch code in lbl_Cod.Text and the
' customer code in txt_Cliente.Text. Gera_Parcelas_Duplicata clears and refills this user's rows
' in TMP_DUPLICATA. Get_Dados_Padrao_Cliente and Get_Cotacao_Moeda fill fields from customer and
' rate tables. Get_Nota_Faturamento sets the shared X_Nota_Faturamento flag and locks the four
' value fields. Each toolbar button sends its configured key with SendKeys, so KeyDown is the one
' place where the commands are dispatched. The shared globals frm_Nome and Codigo_Pesquisado
' decide what Shown and the search command do.
Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the current user's installment-slip rows. It deletes that user's rows in
    ''' TMP_DUPLICATA, reads every installment of the launch in lbl_Cod.Text, and copies the
    ''' matching view row for each one into the temporary table. A launch with no installments
    ''' leaves the user with no rows. The delete is filtered by CD_USUARIO, so rows of other users
    ''' stay in the table.
    ''' </summary>
    Private Sub Gera_Parcelas_Duplicata()
        Try
            frm_Principal.st_Status.Text = ("Aguarde... Limpando Tabelas Temporárias.")
            ' DoEvents lets the status bar repaint before the database work blocks the UI thread.
            Application.DoEvents()

            'LIMPAR TABELA
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_DUPLICATA WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = ("Aguarde... Gerando Parcelas.")
            Application.DoEvents()

            ' A client-side cursor makes RecordCount hold the real row count, which the check
            ' below relies on.
            Dim TbParcelas As New ADODB.Recordset
            With TbParcelas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim X_SQL As String = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"

                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbParcelas, X_SQL)
                ' The query text is cleared once the recordset is open, because it is no longer
                ' needed.
                X_SQL = ""

                ' With zero installments the loop is skipped, and the temporary table keeps no
                ' rows for this user after the delete above.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do Until .EOF
                        ' INSERT…SELECT matches columns by position, so both lists must stay in
                        ' the same order. The third SELECT item is the user code literal, which
                        ' feeds CD_USUARIO. NR_DOCUMENTO feeds NR_CUPOMFISCAL and DS_LOGOMARCA
                        ' feeds IM_LOGOMARCA. The amount in words is built on the client from this
                        ' recordset row's VL_PARCELA and embedded as a quoted literal. The WHERE
                        ' uses both keys, so each pass copies only the view rows of that one
                        ' installment. If the view has none, nothing is inserted.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_DUPLICATA (CD_LANCAMENTO, " &
                                                  "NR_PARCELA, " &
                                                  "CD_USUARIO, " &
                                                  "DS_REGIAO, " &
                                                  "CD_CIDADE_COBRANCA, " &
                                                  "DS_CIDADE_COBRANCA, " &
                                                  "DS_UF_COBRANCA, " &
                                                  "DS_ENDERECO_COBRANCA, " &
                                                  "DS_BAIRRO_COBRANCA, " &
                                                  "DS_LETRA_COBRANCA, " &
                                                  "NR_CEP_COBRANCA, " &
                                                  "NR_CAIXAPOSTAL_COBRANCA, " &
                                                  "NR_NUMERO_COBRANCA, " &
                                                  "DS_COMPLEMENTO_COBRANCA, " &
                                                  "VL_PARCELA, " &
                                                  "DS_FILIAL, " &
                                                  "DS_ENDERECO_FILIAL, " &
                                                  "DS_BAIRRO_FILIAL, " &
                                                  "NR_NUMERO_FILIAL, " &
                                                  "NR_CPFCNPJ_FILIAL, " &
                                                  "NR_IE_FILIAL, " &
                                                  "NR_DDD_FILIAL, " &
                                                  "NR_TELEFONE_FILIAL, " &
                                                  "DS_CIDADE_FILIAL, " &
                                                  "DS_UF_FILIAL, " &
                                                  "NR_CEP_FILIAL, " &
                                                  "NR_DOCUMENTO, " &
                                                  "DS_CARTEIRA, " &
                                                  "DS_CLIENTE, " &
                                                  "DS_ENDERECO_CLIENTE, " &
                                                  "DS_BAIRRO_CLIENTE, " &
                                                  "NR_NUMERO_CLIENTE, " &
                                                  "NR_CPFCNPJ_CLIENTE, " &
                                                  "NR_IE_CLIENTE, " &
                                                  "NR_DDD_CLIENTE, " &
                                                  "NR_TELEFONE_CLIENTE, " &
                                                  "DS_CIDADE_CLIENTE, " &
                                                  "DS_UF_CLIENTE, " &
                                                  "NR_CEP_CLIENTE, " &
                                                  "DT_EMISSAO, " &
                                                  "CD_CLIENTE, " &
                                                  "NR_CUPOMFISCAL, " &
                                                  "NR_PARCELAS, " &
                                                  "DT_VENCIMENTO,  " &
                                                  "DS_PARCELA_EXTENSO, " &
                                                  "IM_LOGOMARCA, " &
                                                  "VL_SALDO)" &
                                                  "SELECT " &
                                                  "                        CD_LANCAMENTO, " &
                                                  "NR_PARCELA, " &
                                                  "" & Codigo_Usuario & ", " &
                                                  "DS_REGIAO, " &
                                                  "CD_CIDADE_COBRANCA, " &
                                                  "DS_CIDADE_COBRANCA, " &
                                                  "DS_UF_COBRANCA, " &
                                                  "DS_ENDERECO_COBRANCA, " &
                                                  "DS_BAIRRO_COBRANCA, " &
                                                  "DS_LETRA_COBRANCA, " &
                                                  "NR_CEP_COBRANCA, " &
                                                  "NR_CAIXAPOSTAL_COBRANCA, " &
                                                  "NR_NUMERO_COBRANCA, " &
                                                  "DS_COMPLEMENTO_COBRANCA, " &
                                                  "VL_PARCELA, " &
                                                  "DS_FILIAL, " &
                                                  "DS_ENDERECO_FILIAL, " &
                                                  "DS_BAIRRO_FILIAL, " &
                                                  "NR_NUMERO_FILIAL, " &
                                                  "NR_CPFCNPJ_FILIAL, " &
                                                  "NR_IE_FILIAL, " &
                                                  "NR_DDD_FILIAL, " &
                                                  "NR_TELEFONE_FILIAL, " &
                                                  "DS_CIDADE_FILIAL, " &
                                                  "DS_UF_FILIAL, " &
                                                  "NR_CEP_FILIAL, " &
                                                  "NR_DOCUMENTO, " &
                                                  "DS_CARTEIRA, " &
                                                  "DS_CLIENTE, " &
                                                  "DS_ENDERECO_CLIENTE, " &
                                                  "DS_BAIRRO_CLIENTE, " &
                                                  "NR_NUMERO_CLIENTE, " &
                                                  "NR_CPFCNPJ_CLIENTE, " &
                                                  "NR_IE_CLIENTE, " &
                                                  "NR_DDD_CLIENTE, " &
                                                  "NR_TELEFONE_CLIENTE, " &
                                                  "DS_CIDADE_CLIENTE, " &
                                                  "DS_UF_CLIENTE, " &
                                                  "NR_CEP_CLIENTE, " &
                                                  "DT_EMISSAO, " &
                                                  "CD_CLIENTE, " &
                                                  "NR_DOCUMENTO, " & 'TEM DE SER O MESMO DO DOCUMENTO
                                                  "  NR_PARCELAS, " &
                                                  "DT_VENCIMENTO, " &
                                                  "'" & NumeroToExtenso(.Fields("VL_PARCELA").Value) & "', " &
                                                  "DS_LOGOMARCA, " &
                                                  "VL_SALDO " &
                                                  "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_DUPLICATA " &
                                                  "WHERE (CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value & ") " &
                                                  "AND (NR_PARCELA = " & .Fields("NR_PARCELA").Value & ")")
                        ' Without MoveNext the loop would never reach EOF.
                        .MoveNext()
                    Loop
                End If

                ' The recordset is closed before it is released. The status then returns to
                ' "Pronto.", which happens only when every step succeeds.
                .Close()
            End With

            TbParcelas = Nothing
            frm_Principal.st_Status.Text = ("Pronto.")
        Catch ex As Exception
            ' Any failure goes to Trata_Erros with the message and this method's name. The status
            ' text then stays at the last progress message.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the default portfolio and payment form from the customer's record and shows the
    ''' customer's observation. Each code is kept only when it is numeric and its validator returns
    ''' a value above 0. Otherwise both the code box and its label are cleared. The two
    ''' Get_…_Autorizada calls at the end always run once the query succeeds, even when no customer
    ''' row is found.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()
        Try
            ' A non-numeric customer code, such as empty text, leaves the method before any status
            ' change or query.
            If IsNumeric(txt_Cliente.Text) = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = ("Aguarde... Buscando Dados Padrão.")
            Application.DoEvents()

            Dim TbDadosPadrao As New ADODB.Recordset
            Dim X_SQL As String = ""

            With TbDadosPadrao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                'SQL
                X_SQL = String.Format("SELECT CD_CARTEIRA, " &
                                      "DS_CARTEIRA, " &
                                      "CD_FORMA_PAGAMENTO, " &
                                      "DS_FORMA_PAGAMENTO, " &
                                      "DS_OBS " &
                                      "FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = {0} {1}", txt_Cliente.Text,
                                      Get_Filtro_Entidade_Filial(Me))

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbDadosPadrao, X_SQL)
                X_SQL = String.Empty

                ' Only the first returned row is read.
                If .RecordCount > 0 Then
                    ' For example, CD_CARTEIRA 3 is copied only if ValidarCarteira(3) returns more
                    ' than 0. A null or non-numeric value, or a result of 0, clears txt_Carteira
                    ' and lbl_Carteira.
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                        If ValidarCarteira(CType(.Fields("CD_CARTEIRA").Value, Integer)) > 0 Then
                            txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                            lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                            ' Provider_Erro is called with an empty message for the accepted
                            ' field.
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_Carteira.Text = ""
                            lbl_Carteira.Text = ""
                        End If
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If
                    ' Payment form follows the same numeric-then-validate rule as the portfolio,
                    ' using ValidarFormaDePagamento.
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                        If ValidarFormaDePagamento(CType(.Fields("CD_FORMA_PAGAMENTO").Value, Integer)) > 0 Then
                            txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                            lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_FrPagto.Text = ""
                            lbl_FrPagto.Text = ""
                        End If
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If
                    ' Only a non-null observation is shown, in a blocking message box titled with
                    ' the application name.
                    If IsDBNull(.Fields("DS_OBS").Value) = False Then
                        MsgBox(.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                End If

                .Close()
            End With
            TbDadosPadrao = Nothing

            ' Runs after the lookup whatever it found. Each label takes the value returned for the
            ' current code box, label text and customer code.
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Sets the exchange rate for the currency in txt_Moeda. A non-numeric currency disables the
    ''' foreign-value field and its label, then exits. A numeric currency with an invalid emission
    ''' date exits and leaves those controls as they were. Only when both are valid are the controls
    ''' enabled and txt_VlCotacao filled.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()
        Try
            ' Two separate checks on the same condition: the first disables the foreign-value
            ' controls, and the second leaves the method.
            If IsNumeric(txt_Moeda.Text) = False Then
                txt_VlTitulo_Moeda.Enabled = False
                lab_VlTitulo_Moeda.Enabled = False
            End If
            If IsNumeric(txt_Moeda.Text) = False Then
                Exit Sub
            End If
            ' No status message is shown on these early exits, so nothing needs resetting.
            If IsDate(txt_DtEmissao.Text) = False Then
                Exit Sub
            End If

            txt_VlTitulo_Moeda.Enabled = True
            lab_VlTitulo_Moeda.Enabled = True

            ' Formata_Campos runs here, before the lookup, and again after the rate is written, so
            ' whatever it applies also covers the new rate.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = ("Aguarde... Buscando Cotação da Moeda.")
            Application.DoEvents()

            ' The rate taken is the most recent positive one by DT_COTACAO. For example, rows of
            ' 5.10 and 5.25 on later dates give 5.25. The emission date only gates this lookup and
            ' does not pick the rate. A currency with no positive rate gets 1, so the foreign
            ' value equals the title value.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & "  ") > 0 Then

                ' The filter matches the count just above, so a positive count ensures at least
                ' one row. TOP 1 with ORDER BY DT_COTACAO DESC then picks a single value.
                txt_VlCotacao.Text = (Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name,
                                                         Me.Name,
                                                         "VL_COTACAO",
                                                         "TBL_FINANCEIRO_MOEDAS_COTACAO",
                                                         "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO",
                                                         " ORDER BY DT_COTACAO DESC "))
            Else
                ' The integer 1 is converted implicitly and shows as "1".
                txt_VlCotacao.Text = 1
            End If
            Call Formata_Campos()
            frm_Principal.st_Status.Text = ("Pronto.")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Decides whether the loaded title is linked to a billing note. It sets X_Nota_Faturamento and
    ''' makes customer, document, title value and foreign value read-only when the title is linked,
    ''' or editable when it is not. Without a numeric launch code in lbl_Cod.Text, no title is
    ''' loaded, so the fields are unlocked and the flag is cleared without a query.
    ''' </summary>
    Private Sub Get_Nota_Faturamento()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                X_Nota_Faturamento = False
                txt_Cliente.ReadOnly = False
                txt_VlTitulo.ReadOnly = False
                txt_Documento.ReadOnly = False
                txt_VlTitulo_Moeda.ReadOnly = False
                Exit Sub
            End If

            frm_Principal.st_Status.Text = ("Aguarde... Verficando Nota de Venda.")
            Application.DoEvents()

            ' Reads CD_NOTA_FATURAMENTO for this launch. Any numeric result counts as linked,
            ' while an empty or non-numeric result counts as free.
            Dim X_Numero As String = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_NOTA_FATURAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")
            If IsNumeric(X_Numero) Then
                ' The same four fields are toggled in both branches and in the early exit, so
                ' their lock state always matches X_Nota_Faturamento.
                txt_Cliente.ReadOnly = True
                txt_Documento.ReadOnly = True
                txt_VlTitulo.ReadOnly = True
                txt_VlTitulo_Moeda.ReadOnly = True

                X_Nota_Faturamento = True
            Else
                txt_Cliente.ReadOnly = False
                txt_Documento.ReadOnly = False
                txt_VlTitulo.ReadOnly = False
                txt_VlTitulo_Moeda.ReadOnly = False

                X_Nota_Faturamento = False
            End If

            frm_Principal.st_Status.Text = ("Pronto.")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the form's three recordsets and then the form itself through Libera_Form.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_AReceber_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' ADO State 1 means open. Close is called only then, because ADO raises an error when
            ' a closed recordset is closed.
            If TbTitulos_AReceber.State = 1 Then
                TbTitulos_AReceber.Close()
            End If
            TbTitulos_AReceber = Nothing

            ' Same open-check-then-release as above, for the totals recordset.
            If TbTitulos_AReceber_Total.State = 1 Then
                TbTitulos_AReceber_Total.Close()
            End If
            TbTitulos_AReceber_Total = Nothing

            ' TbPermissoes is released here as well; KeyDown reads it while the form is open.
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher. Each Cd_* key code runs one action when pressed without Shift;
    ''' e.Shift = 0 compares the Boolean with False. The toolbar buttons send these same keys, so
    ''' the buttons and the shortcuts run the same code. e.Handled stays False, so the key is not
    ''' marked as consumed.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_AReceber_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' After a new record is started, focus moves to txt_Codigo only when that box is
                ' enabled, because Focus on a disabled control has no effect.
                Novo(0)
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                ' The search command first offers to save pending edits. That happens only when
                ' the user has alter permission, btn_Editar is disabled and the current code
                ' exists in the table. The question defaults to No. Answering No clears the error
                ' provider.
                e.Handled = False
                'VERIFICAR SE OS CAMPOS ESTAO PREENCHIDOS PELO USUARIO
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_LANCAMENTO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' If the error provider still marks any field, the search is abandoned so invalid
                ' input is not left behind.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                ' frm_Nome records this form before the search window opens, and Localizar runs
                ' after it.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqFinanceiro_Titulos_AReceber, "frm_Financeiro_Titulos_AReceber", False, False)
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus goes to txt_Codigo before Cancelar runs, and only if the box is enabled.
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the table and the view name behind this form.
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_TITULOS_ARECEBER", "SEL_FINANCEIRO_TITULOS_ARECEBER")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press at form level is handed to Enter_Tab together with the form.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_AReceber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Busca_Descricao_Tecla gives the key name for the command code, and the braces form SendKeys
    ''' syntax, for example "F2" becomes "{F2}". The action then runs through the same key handling
    ''' as the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the edit key, which KeyDown maps to Alterar.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the delete key, which KeyDown maps to Excluir.
    ''' </summary>
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only this button also sets frm_Chamou to this form's name before sending the key. The
    ''' keyboard shortcut path does not set it.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the print key, which KeyDown maps to Relatorio.
    ''' </summary>
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the save key, which KeyDown maps to Gravar(0).
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the cancel key, which KeyDown handles by focusing txt_Codigo when possible and then
    ''' calling Cancelar.
    ''' </summary>
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the key configured in Cd_Ajuda.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the table-information key, which KeyDown maps to Informacao_Tabelas.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the exit key, which KeyDown handles by closing the form, so FormClosed then releases
    ''' the recordsets.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the form was opened with frm_Nome set to "CHAMOU_CADASTRO" and Codigo_Pesquisado above
    ''' 0, Localizar runs as soon as the form is first shown. Any other frm_Nome value, or a code of
    ''' 0 or less, leaves the form as it opened.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_AReceber_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
