' Handles the input events of a capital-share entry form and posts the matching receivable title.
' Each text box pairs GotFocus and LostFocus hooks with a keystroke filter and a Validating
' handler. The wallet and payment-method codes are checked against the database through
' client-side ADODB recordsets, and messages go to the main form's ErrorProvider. The
' Cd_Campo_Pesq key and the search buttons open a shared search form after setting frm_Nome to a
' caller-specific tag. Gera_Contas_AReceber inserts or updates one row in the receivables table
' and reads back its CD_LANCAMENTO by share id. It then builds installments and accounting entries
' from that code.
Imports ADODB

Imports Mivorio.Funcoes
Imports Mivorio.Procedures
Imports Mivorio.ConexaoBd

Imports jalneMex.Contabilizacao

Partial Public Class frm_Entidades_Cota_Capital
    Inherits System.Windows.Forms.Form

#Region "Declaracoes"

    ''' <summary>
    ''' Opens the double-clicked grid row: its CD_ID goes into Codigo_Pesquisado and its index into
    ''' Linha_Atual, and both are set before Localizar is called.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid exits here, before CurrentRow is read, since there is no current row
            ' to take a value from.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

        Catch Exec As Exception

            ' Every handler in this form reports failures the same way: the exception text plus
            ' the running method's name, sent to Trata_Erros with the form name, so the error
            ' never escapes the event.
            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        End Try
    End Sub

    Private Sub txt_Quantidade_Cota_GotFocus(sender As Object, e As EventArgs) Handles txt_Quantidade_Cota.GotFocus
        ComFocus(Me, txt_Quantidade_Cota, "Estoque Mínimo.", 0)
    End Sub
    Private Sub txt_Quantidade_Cota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Quantidade_Cota.KeyPress
        ' The typed character's code and the focused control's current text go to NumerosD, and
        ' the code it returns replaces the key; ActiveControl is this box while it has focus.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Quantidade_Cota_LostFocus(sender As Object, e As EventArgs) Handles txt_Quantidade_Cota.LostFocus
        SemFocus(Me, txt_Quantidade_Cota, 1)
    End Sub
    Private Sub txt_Quantidade_Cota_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Quantidade_Cota.Validating
        Try
            ' When the text equals txt_DescCampo, formatting is skipped and the text is left as it
            ' is.
            If txt_Quantidade_Cota.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Runs Formata_Campos on each validation of the quantity.
            Formata_Campos()

        Catch Exec As Exception

            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        End Try
    End Sub


    Private Sub txt_Valor_Cota_GotFocus(sender As Object, e As EventArgs) Handles txt_Valor_Cota.GotFocus
        ComFocus(Me, txt_Valor_Cota, "Estoque Máximo.", 0)
    End Sub
    Private Sub txt_Valor_Cota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Valor_Cota.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Valor_Cota_LostFocus(sender As Object, e As EventArgs) Handles txt_Valor_Cota.LostFocus
        SemFocus(Me, txt_Valor_Cota, 1)
    End Sub
    Private Sub txt_Valor_Cota_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Valor_Cota.Validating
        Try
            ' Same txt_DescCampo check as the quantity field, so formatting and the error-provider
            ' call are skipped for that text.
            If txt_Valor_Cota.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            ' CDbl throws on non-numeric text, which lands in the Catch below. Only a value above
            ' zero passes an empty message to Provider_Erro; for zero or less nothing is sent, so
            ' any earlier message on the box stays.
            If CDbl(txt_Valor_Cota.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Valor_Cota,
                              "",
                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exec As Exception

            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        End Try
    End Sub

    Private Sub txt_DataOperacao_GotFocus(sender As Object, e As EventArgs) Handles txt_DataOperacao.GotFocus
        ComFocus(Me, txt_DataOperacao, "Data da Operação.", 0)
    End Sub
    Private Sub ttxt_DataOperacao_LostFocus(sender As Object, e As EventArgs) Handles txt_DataOperacao.LostFocus
        SemFocus(Me, txt_DataOperacao, 1)
    End Sub
    Private Sub txt_DataOperacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DataOperacao.KeyPress
        ' Unlike the quantity and value boxes, the date filter passes only the key code to
        ' Numeros, without the current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DataOperacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DataOperacao.Validating
        Try
            ' A blank date is accepted here; only non-blank text is checked, and a False from
            ' Format_Data cancels validation so focus stays on the box.
            If Trim(txt_DataOperacao.Text) <> "" Then
                If Not Format_Data(txt_DataOperacao, txt_DataOperacao.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch Exec As Exception

            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        End Try
    End Sub

    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        ' Codigo_Pesquisado changes only when the box holds a number; for empty or non-numeric
        ' text the detail form opens with whatever code was stored before.
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Carteira.Text) Then
            Codigo_Pesquisado = CLng(txt_Carteira.Text)
        End If

        Centra_Detalhamento(frm_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key runs the same code as the search button, with the key
            ' event passed as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If

        Catch Exec As Exception

            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        End Try
    End Sub
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' An empty code sets the required-field message and clears the description but does
            ' not cancel, so focus can still leave the box.
            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Carteira,
                              "Código da Carteira é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)

                lbl_Carteira.Text = ""

                Exit Sub
            End If

            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status text repaint before the query runs.
                Application.DoEvents()

                ' A client-side cursor is used so RecordCount below holds the real number of rows.
                Dim TbCarteira As New Recordset

                With TbCarteira
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Only wallets flagged X_SOMENTE_VENDA = 1 and X_ATIVO = 1 match. The numeric
                ' check above lets the text go straight into the query; text 12 gives "WHERE
                ' CD_CARTEIRA = 12 AND ...".
                Dim Sql_Carteira As String = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                Name,
                                0,
                                TbCarteira,
                                Sql_Carteira)

                Sql_Carteira = String.Empty

                ' No matching row shows the not-found message and cancels validation, keeping
                ' focus on the box.
                If TbCarteira.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Carteira,
                                  "Nenhuma Carteira com este Código.",
                                  ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    ' The first matching row's description is shown.
                    lbl_Carteira.Text = TbCarteira.Fields("DS_CARTEIRA").Value

                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Carteira,
                                  "",
                                  ErrorIconAlignment.MiddleLeft)
                End If

                TbCarteira.Close()

                TbCarteira = Nothing
            Else
                lbl_Carteira.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Carteira,
                              "Código da Carteira é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

        Catch Exec As Exception

            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        End Try
    End Sub
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            ' The tag is the form name plus a suffix, e.g. "frm_Entidades_Cota_Capital_Carteira",
            ' set before the search form opens.
            frm_Nome = Name & "_Carteira"

            Centra_Pesquisa(frm_PesqPadrao,
                        "frm_Carteira",
                        False,
                        False)

            ' Runs after the search form returns: the code box, the current description and
            ' Cod_Entidade go to Get_Carteira_Autorizada, and its result becomes the shown
            ' description.
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, Cod_Entidade)

        Catch Exec As Exception

            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        End Try
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_FrPagto.Text) Then
            Codigo_Pesquisado = CLng(txt_FrPagto.Text)
        End If

        Centra_Detalhamento(frm_Forma_Pagamento, 1)
    End Sub
    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub
    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub
    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If

        Catch Exec As Exception

            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        End Try
    End Sub
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_FrPagto,
                              "Código da Forma de Pagamento é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)

                lbl_FrPagto.Text = ""
                Exit Sub
            End If

            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Same flow as the wallet check, against the payment-method table with the same
            ' X_SOMENTE_VENDA and X_ATIVO filters.
            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Tb_Forma_Pagamento As New Recordset

                With Tb_Forma_Pagamento
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim Sql_Forma_Pagamento As String = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                          Name,
                          0,
                          Tb_Forma_Pagamento,
                          Sql_Forma_Pagamento)

                Sql_Forma_Pagamento = String.Empty

                ' No match shows the not-found message and cancels validation.
                If Tb_Forma_Pagamento.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_FrPagto,
                                  "Nenhuma Forma de Pagamento com este Código",
                                  ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = Tb_Forma_Pagamento.Fields("DS_FORMA_PAGAMENTO").Value

                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_FrPagto,
                                  "",
                                  ErrorIconAlignment.MiddleLeft)

                    ' The description just loaded is passed to Get_Forma_Pagamento_Autorizada
                    ' together with the code box and Cod_Entidade, and its return value replaces
                    ' the label text.
                    lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, Cod_Entidade)
                End If

                Tb_Forma_Pagamento.Close()

                Tb_Forma_Pagamento = Nothing
            Else
                lbl_FrPagto.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_FrPagto,
                              "Código da Forma de Pagamento é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

        Catch Exec As Exception

            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        End Try
    End Sub
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            ' Same tag pattern as the wallet search, with the "_FrPagto" suffix.
            frm_Nome = Name & "_FrPagto"

            Centra_Pesquisa(frm_PesqPadrao,
                            "frm_Forma_Pagamento",
                            False,
                            False)

            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, Cod_Entidade)

        Catch Exec As Exception

            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 1)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' Any Ctrl combination is left alone, so Ctrl+Enter and similar keys reach the box
            ' unchanged.
            If e.Modifiers = Keys.Control Then
                Exit Sub
            End If

            If e.KeyCode = Keys.Enter Then
                ' SuppressKeyPress stops Enter from adding a line break to the notes.
                e.SuppressKeyPress = True

                ' A non-numeric ID means a new record: Gravar(1) is tried, and if the ID is still
                ' not numeric afterwards nothing more is done.
                If Not IsNumeric(lbl_ID.Text) Then
                    Gravar(1)

                    If Not IsNumeric(lbl_ID.Text) Then
                        Exit Sub
                    End If
                Else

                    ' An existing record is saved only when the user's X_ALTERAR permission is
                    ' True and the edit button is disabled, and then only after confirmation.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                        If Not btn_Editar.Enabled Then

                            ' vbDefaultButton2 makes No the default, so another Enter press does
                            ' not confirm the save.
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            End If
                        End If
                    End If
                End If
            ElseIf e.KeyCode = Cd_Campo_Pesq Then
                ' The search key here opens the message search with its own "_Mensagem" tag.
                frm_Nome = Name & "_Mensagem"

                Centra_Pesquisa(frm_PesqPadrao,
                                "frm_Mensagem",
                                False,
                                False)
            End If

        Catch Exec As Exception

            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history opens only for a record that already has a numeric ID.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Writes the receivable header for the share, then hands its code to installment and
    ''' accounting generation. All errors are reported, and the Finally block cancels a pending edit
    ''' and releases the recordset.
    ''' </summary>
    Private Function Gera_Contas_AReceber()
        Dim TbTitulos As Recordset = Nothing

        Try
            Dim codigoLancamentoCR As Long = 0

            st_Status.Text = "Aguarde... Buscando Títulos."
            Application.DoEvents()

            ' The server date/time lookup runs once here with its return value unused; the fields
            ' below call it again with arguments 1 and 4.
            Busca_DataHora_Servidor(1)

            TbTitulos = New Recordset

            Dim SQL As String = String.Empty

            With TbTitulos
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            If Not IsNumeric(lbl_ID.Text) Then

                ' State 1 is adStateOpen; a recordset created just above is not open yet, so the
                ' check only guards the Open that follows.
                If TbTitulos.State = 1 Then
                    TbTitulos.Close()
                End If

                ' No row has CD_LANCAMENTO 0, so this opens an empty, updatable recordset for
                ' AddNew to append to; the dynamic cursor and pessimistic lock let the row be
                ' written back.
                SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = 0)"

                TbTitulos.Open(SQL,
                               , CursorTypeEnum.adOpenDynamic,
                               LockTypeEnum.adLockPessimistic)
                SQL = String.Empty
            Else
                ' For a saved record the row is located by the form-level Codigo_Lancamento_CR,
                ' and the fields below overwrite the first row found. If none is found, writing to
                ' a field fails at EOF and the Catch reports it.
                SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = " & Codigo_Lancamento_CR & ")"

                TbTitulos.Open(SQL,
                               , CursorTypeEnum.adOpenDynamic,
                               LockTypeEnum.adLockPessimistic)

                SQL = String.Empty
            End If

            ' Only a new row gets the creating user and origin 0; an update keeps them and
            ' refreshes only CD_USUARIOAT and the rest.
            If Not IsNumeric(lbl_ID.Text) Then
                TbTitulos.AddNew()

                TbTitulos.Fields("CD_USUARIO").Value = Codigo_Usuario
                TbTitulos.Fields("CD_ORIGEM_DADOS").Value = 0
            End If

            TbTitulos.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TbTitulos.Fields("CD_EMPRESA").Value = Codigo_Empresa
            TbTitulos.Fields("CD_CLIENTE").Value = Cod_Entidade
            TbTitulos.Fields("CD_FILIAL").Value = Codigo_Filial
            TbTitulos.Fields("NR_DOCUMENTO").Value = CD_ID_Cota
            TbTitulos.Fields("DS_ESPECIE").Value = "1"
            TbTitulos.Fields("DT_LANCAMENTO").Value = txt_DataOperacao.Text
            TbTitulos.Fields("DT_EMISSAO").Value = Busca_DataHora_Servidor(1)
            TbTitulos.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
            TbTitulos.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
            TbTitulos.Fields("CD_CONTA_CREDITO").Value = DBNull.Value
            TbTitulos.Fields("DS_OBS").Value = txt_OBS.Text
            TbTitulos.Fields("DS_REFERENTE").Value = "Cota Capital - Integralização"
            ' Title value is unit value times quantity, e.g. 25.50 × 4 = 102.00; CDbl reads both
            ' texts in the current culture and throws on non-numeric input.
            TbTitulos.Fields("VL_TITULO").Value = CDbl(txt_Valor_Cota.Text) * CDbl(txt_Quantidade_Cota.Text)
            TbTitulos.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            TbTitulos.Fields("CD_ID_COTA_CAPITAL").Value = CD_ID_Cota

            ' A blank accounting-table code is stored as NULL rather than an empty string.
            If Not String.IsNullOrWhiteSpace(txtTabelaContabil.Text) Then
                TbTitulos.Fields("CD_TABELA_CONTABIL").Value = txtTabelaContabil.Text
            Else
                TbTitulos.Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
            End If

            ' Update writes the new or changed row; the variable is set to Nothing so the Finally
            ' block skips its cancel step.
            TbTitulos.Update()
            TbTitulos.Close()
            TbTitulos = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Gerado pelo Cabeçalho."
            Application.DoEvents()

            Dim Tb_Retorno As New Recordset

            With Tb_Retorno
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The generated CD_LANCAMENTO is not read from the updated recordset but looked up
            ' again by the share id; with several matches the first row's code is used.
            SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_ID_COTA_CAPITAL  = " & CD_ID_Cota

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                            Name,
                            0,
                            Tb_Retorno,
                            SQL)

            SQL = String.Empty

            ' No row found leaves the code at 0, and 0 is still passed to the installment and
            ' accounting steps.
            If Tb_Retorno.RecordCount = 0 Then
                codigoLancamentoCR = 0
            Else
                codigoLancamentoCR = Tb_Retorno.Fields("CD_LANCAMENTO").Value
            End If

            Tb_Retorno.Close()

            Tb_Retorno = Nothing

            ' Order matters: installments need the header code just read, and accounting for
            ' origin COTA_CAPITAL runs after them with the same code, using qtdParcelasForma as
            ' the installment count.
            Documento_Gera_Parcelas_AReceber(codigoLancamentoCR, qtdParcelasForma)

            GerarContabilizacao(codigoLancamentoCR, OrigemContabilizacao.COTA_CAPITAL)

            ' The success message shows only when Parcelas_AReceber_Geradas is True after
            ' generation.
            If Parcelas_AReceber_Geradas Then MsgBox("Parcelas Geradas com Sucesso.",
                   vbOKOnly,
                   My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exec As Exception

            Trata_Erros(Exec.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name,
                        Nothing)

        Finally
            ' Only when the header recordset is still open and on a row, which happens when an
            ' error struck between AddNew or a field write and Update, is the pending change
            ' cancelled before the recordset is released.
            If TbTitulos IsNot Nothing AndAlso TbTitulos.State = 1 AndAlso Not TbTitulos.BOF AndAlso Not TbTitulos.EOF Then TbTitulos.CancelUpdate()
            Fechar_Recordset(TbTitulos)
        End Try
    End Function

End Class
