' Event handlers for the form's code-lookup boxes, each turning a typed code into a description
' label. Some boxes do this through BuscaNomePesquisaSecundaria, others through their own ADODB
' query on CnBanco. Each search button stores the form name plus a suffix in a frm_Nome value and
' calls Centra_Pesquisa with frm_PesqPadrao; in the classification and Darf boxes, pressing the
' Cd_Campo_Pesq key runs the matching button handler, and typed characters are filtered through
' Numeros. Validating handlers set e.Cancel when a parsed code has no matching row, which keeps
' focus in the box, while empty or non-numeric text clears the label instead. The Darf current
' account box also switches the history and accounting-account captions between bold and regular,
' and those two boxes demand a code whenever the current account box holds text.
Imports ADODB
Partial Public Class frm_Notas_Faturamento_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up a currency description in TBL_FINANCEIRO_MOEDAS (DS_MOEDA by CD_MOEDA) for the
    ''' given box and label. The code searched is Variaveis.Codigo_Pesquisado, not campoCodigo.Text,
    ''' so that value must already be set before this is called.
    ''' </summary>
    Private Sub BuscarDadosMoeda(ByRef campoCodigo As TextBox, ByRef campoNome As Label)
        Call BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_FINANCEIRO_MOEDAS", campoNome, campoCodigo, "DS_MOEDA", "CD_MOEDA", "", True, False)
    End Sub

    Private Sub btnFrete_Click(sender As Object, e As EventArgs) Handles btnFrete.Click
        Try
            ' The freight button sets Variaveis.frm_Nome and passes an empty string as the second
            ' argument to Centra_Pesquisa, whereas the other search buttons in this file pass
            ' frm_Nome itself.
            Variaveis.frm_Nome = Me.Name & "_Frete"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFrete_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFrete.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo skips validation entirely, leaving the label
            ' and the error state as they were.
            If txtFrete.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' A blank or whitespace-only entry counts as no freight: the error is cleared with an
            ' empty message and the label emptied, and e.Cancel stays False so focus can move on.
            If txtFrete.Text.Trim = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtFrete, "", ErrorIconAlignment.MiddleLeft)
                lblFrete.Text = ""
            Else
                ' Unlike the numeric lookups below, the raw text is passed unparsed, together with
                ' TBL_FRETES as table, DS_FRETE as description column and CD_FRETE as key column.
                Call BuscaNomePesquisaSecundaria(txtFrete.Text, "TBL_FRETES", lblFrete, txtFrete, "DS_FRETE", "CD_FRETE", "", True, False)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Private Sub txtFrete_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFrete.KeyDown
        ' Enter behaves like Tab here: SelectNextControl moves forward in tab order, stopping only
        ' on tab-stop controls, looking inside containers and wrapping past the last control.
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub

    Private Sub btnClassificacaoClienteNacional_Click(sender As Object, e As EventArgs) Handles btnClassificacaoClienteNacional.Click
        Try
            ' The suffix "_Classificacao_Nacional" is the only difference from the foreign
            ' classification button, which uses "_Classificacao_Estrangeiro".
            frm_Nome = $"{Me.Name}_Classificacao_Nacional"
            Centra_Pesquisa(frm_PesqPadrao, frm_Nome, False, False)
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtClassificacaoClienteNacional_KeyDown(sender As Object, e As KeyEventArgs) Handles txtClassificacaoClienteNacional.KeyDown
        Try
            ' KeyEventArgs derives from EventArgs, so it can be handed straight to the click
            ' handler, and the search opens exactly as if the button had been clicked.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnClassificacaoClienteNacional_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txtClassificacaoClienteNacional_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClassificacaoClienteNacional.KeyPress
        ' Each typed character's code goes through Numeros, and the character whose code it
        ' returns replaces the keystroke, so what the box accepts depends entirely on that
        ' mapping.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtClassificacaoClienteNacional_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtClassificacaoClienteNacional.Validating
        Try
            Dim RecordClassificacao As Recordset
            Dim Condicao As String

            If txtClassificacaoClienteNacional.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Text that is not a whole number, including empty, skips the query. The label is
            ' cleared and no error is shown, so leaving the box blank is allowed.
            Dim codigoClassificacao As Long
            ' Long.TryParse with the default style accepts surrounding spaces and a leading sign,
            ' so " 42 " queries code 42, while "4a" or a number beyond Long.MaxValue falls to the
            ' Else branch. Because the parsed Long is concatenated back into the SQL, only its
            ' digits and sign reach the query text.
            If Long.TryParse(txtClassificacaoClienteNacional.Text, codigoClassificacao) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                ' DoEvents lets the status-bar message paint before the query blocks the UI
                ' thread.
                Application.DoEvents()

                RecordClassificacao = New Recordset
                With RecordClassificacao
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows once
                    ' the recordset is open; the zero test below relies on this, since other
                    ' cursor setups can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Condicao = "SELECT DS_CLASSIFICACAO " &
                           "FROM " &
                                "DBO.TBL_ENTIDADES_CLASSIFICACAO " &
                           "WHERE " &
                                "CD_CLASSIFICACAO = " & codigoClassificacao

                ' Abrir_RecordSet receives this handler's name and the form name alongside the
                ' recordset and the SQL text.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordClassificacao, Condicao)
                Condicao = String.Empty

                ' When no row matches, the message is shown and e.Cancel keeps focus in the box
                ' until a matching code or non-numeric text is entered. The label is not cleared
                ' on this path, so it can still show the previous description.
                If RecordClassificacao.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtClassificacaoClienteNacional, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only the first row's DS_CLASSIFICACAO is shown. A NULL value fails the
                    ' conversion to String and ends up in the Catch block.
                    lbl_ClassificacaoNacional.Text = RecordClassificacao.Fields("DS_CLASSIFICACAO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtClassificacaoClienteNacional, "", ErrorIconAlignment.MiddleLeft)
                End If

                RecordClassificacao.Close()
                RecordClassificacao = Nothing
                RecordClassificacao = Nothing
            Else
                lbl_ClassificacaoNacional.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txtClassificacaoClienteNacional, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnClassificacaoClienteEstrangeira_Click(sender As Object, e As EventArgs) Handles btnClassificacaoClienteEstrangeira.Click
        Try
            frm_Nome = $"{Me.Name}_Classificacao_Estrangeiro"
            Centra_Pesquisa(frm_PesqPadrao, frm_Nome, False, False)
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txtClassificacaoClienteEstrangeiro_KeyDown(sender As Object, e As KeyEventArgs) Handles txtClassificacaoClienteEstrangeiro.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnClassificacaoClienteEstrangeira_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtClassificacaoClienteEstrangeiro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClassificacaoClienteEstrangeiro.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtClassificacaoClienteEstrangeiro_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtClassificacaoClienteEstrangeiro.Validating
        Try
            Dim RecordClassificacao As Recordset
            Dim Condicao As String

            ' This handler has no Variaveis.txt_DescCampo check, so every text goes through the
            ' TryParse test below.
            Dim codigoClassificacao As Long
            ' Same table, column and query as the national box; the two handlers differ only in
            ' which label and which box they update.
            If Long.TryParse(txtClassificacaoClienteEstrangeiro.Text, codigoClassificacao) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Application.DoEvents()

                RecordClassificacao = New Recordset
                With RecordClassificacao
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Condicao = "SELECT DS_CLASSIFICACAO " &
                           "FROM " &
                                "DBO.TBL_ENTIDADES_CLASSIFICACAO " &
                           "WHERE " &
                                "CD_CLASSIFICACAO = " & codigoClassificacao

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordClassificacao, Condicao)
                Condicao = String.Empty

                If RecordClassificacao.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtClassificacaoClienteEstrangeiro, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_ClassificacaoEstrangeira.Text = RecordClassificacao.Fields("DS_CLASSIFICACAO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtClassificacaoClienteEstrangeiro, "", ErrorIconAlignment.MiddleLeft)
                End If

                RecordClassificacao.Close()
                RecordClassificacao = Nothing
                RecordClassificacao = Nothing
            Else
                lbl_ClassificacaoEstrangeira.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txtClassificacaoClienteEstrangeiro, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtContaCorrenteDarf_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaCorrenteDarf.KeyDown
        Try

            ' The three Darf boxes share this pattern: the Cd_Campo_Pesq key opens the same search
            ' as the box's button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnContaCorrenteDarf_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtContaCorrenteDarf_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaCorrenteDarf.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btnContaCorrenteDarf_Click(sender As Object, e As EventArgs) Handles btnContaCorrenteDarf.Click
        Try
            ' The Darf search buttons differ only in their suffix: "_Conta_Corrente_Darf",
            ' "_Historico_Contabil_Darf" and "_Conta_Contabil_Darf".
            frm_Nome = $"{Me.Name}_Conta_Corrente_Darf"
            Centra_Pesquisa(frm_PesqPadrao, frm_Nome, False, False)
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtHistoricoContabilDarf_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHistoricoContabilDarf.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btnHistoricoContabilDarf_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtHistoricoContabilDarf_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHistoricoContabilDarf.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btnHistoricoContabilDarf_Click(sender As Object, e As EventArgs) Handles btnHistoricoContabilDarf.Click
        Try
            frm_Nome = $"{Me.Name}_Historico_Contabil_Darf"
            Centra_Pesquisa(frm_PesqPadrao, frm_Nome, False, False)
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtContaContabilDarf_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaContabilDarf.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btnContaContabilDarf_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtContaContabilDarf_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaContabilDarf.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btnContaContabilDarf_Click(sender As Object, e As EventArgs) Handles btnContaContabilDarf.Click
        Try
            frm_Nome = $"{Me.Name}_Conta_Contabil_Darf"
            Centra_Pesquisa(frm_PesqPadrao, frm_Nome, False, False)
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Besides filling lbl_ContaCorrenteDarf, this handler drives the appearance of the history and
    ''' accounting-account captions. They turn bold only while a found account is shown, and turn
    ''' back to regular on a miss or on empty or non-numeric text.
    ''' </summary>
    Private Sub txtContaCorrenteDarf_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaCorrenteDarf.Validating
        Try
            Dim RecordContaCorrente As Recordset
            Dim Condicao As String

            Dim codigoConta As Long
            If Long.TryParse(txtContaCorrenteDarf.Text, codigoConta) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()

                RecordContaCorrente = New Recordset
                With RecordContaCorrente
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Only rows with X_ATIVO = 1 match, so an inactive account's code is reported as
                ' not found, just like a code that does not exist.
                Condicao = "SELECT DS_CONTA_CORRENTE " &
                           "FROM " &
                                "DBO.TBL_FINANCEIRO_CONTA_CORRENTE " &
                           "WHERE X_ATIVO = 1 AND CD_CONTA_CORRENTE = " & codigoConta

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordContaCorrente, Condicao)
                Condicao = String.Empty

                If RecordContaCorrente.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteDarf, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    ' On a miss the caption styles and positions are reset to the same regular
                    ' state used by the Else branch below.
                    lbl_ContaCorrenteDarf.Text = ""
                    lkb_HistoricoContabilDarf.Font = New System.Drawing.Font(lkb_HistoricoContabilDarf.Font, FontStyle.Regular)
                    ' The regular-state X positions are 269 for the history link and 280 for the
                    ' accounting-account link; the Y coordinate is kept unchanged.
                    lkb_HistoricoContabilDarf.Location = New Point(269, lkb_HistoricoContabilDarf.Location.Y)
                    lkb_ContaContabilDarf.Font = New System.Drawing.Font(lkb_ContaContabilDarf.Font, FontStyle.Regular)
                    lkb_ContaContabilDarf.Location = New Point(280, lkb_ContaContabilDarf.Location.Y)
                    lbl_HistoricoContabilDarf.Font = New System.Drawing.Font(lbl_HistoricoContabilDarf.Font, FontStyle.Regular)
                    lbl_ContaContabilDarf.Font = New System.Drawing.Font(lbl_ContaContabilDarf.Font, FontStyle.Regular)
                    e.Cancel = True
                Else
                    lbl_ContaCorrenteDarf.Text = RecordContaCorrente.Fields("DS_CONTA_CORRENTE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteDarf, "", ErrorIconAlignment.MiddleLeft)
                    ' When the account is found, both links turn bold and move left: the history
                    ' link from 269 to 250 (19 pixels) and the accounting-account link from 280 to
                    ' 266 (14 pixels). These numbers must stay in step with those in the miss and
                    ' Else branches.
                    lkb_HistoricoContabilDarf.Font = New System.Drawing.Font(lkb_HistoricoContabilDarf.Font, FontStyle.Bold)
                    lkb_HistoricoContabilDarf.Location = New Point(250, lkb_HistoricoContabilDarf.Location.Y)
                    lkb_ContaContabilDarf.Font = New System.Drawing.Font(lkb_ContaContabilDarf.Font, FontStyle.Bold)
                    lkb_ContaContabilDarf.Location = New Point(266, lkb_ContaContabilDarf.Location.Y)
                    lbl_HistoricoContabilDarf.Font = New System.Drawing.Font(lbl_HistoricoContabilDarf.Font, FontStyle.Bold)
                    lbl_ContaContabilDarf.Font = New System.Drawing.Font(lbl_ContaContabilDarf.Font, FontStyle.Bold)
                End If

                RecordContaCorrente.Close()
                RecordContaCorrente = Nothing
                RecordContaCorrente = Nothing
            Else
                ' Empty or non-numeric text clears the description, restores the regular captions
                ' at 269 and 280, and clears the error without cancelling, so leaving the current
                ' account blank is allowed.
                lbl_ContaCorrenteDarf.Text = ""
                lkb_HistoricoContabilDarf.Font = New System.Drawing.Font(lkb_HistoricoContabilDarf.Font, FontStyle.Regular)
                lkb_HistoricoContabilDarf.Location = New Point(269, lkb_HistoricoContabilDarf.Location.Y)
                lkb_ContaContabilDarf.Font = New System.Drawing.Font(lkb_ContaContabilDarf.Font, FontStyle.Regular)
                lkb_ContaContabilDarf.Location = New Point(280, lkb_ContaContabilDarf.Location.Y)
                lbl_HistoricoContabilDarf.Font = New System.Drawing.Font(lbl_HistoricoContabilDarf.Font, FontStyle.Regular)
                lbl_ContaContabilDarf.Font = New System.Drawing.Font(lbl_ContaContabilDarf.Font, FontStyle.Regular)
                Call Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteDarf, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtHistoricoContabilDarf_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtHistoricoContabilDarf.Validating
        Try
            Dim RecordSensor As Recordset
            Dim Condicao As String
            ' The history code becomes mandatory whenever the current account box holds any text,
            ' even text that did not parse or was not found. The test compares with "" without
            ' trimming, so a single space in the history box passes this check, fails TryParse and
            ' ends with the label and error cleared.
            If txtContaCorrenteDarf.Text <> "" AndAlso txtHistoricoContabilDarf.Text = "" Then
                ' e.Cancel is not set on this path, so the message appears but focus may still
                ' leave the box.
                Call Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoContabilDarf, "Código do Histórico Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_HistoricoContabilDarf.Text = ""
                Exit Sub
            End If

            Dim codigoHistorico As Long
            If Long.TryParse(txtHistoricoContabilDarf.Text, codigoHistorico) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()

                RecordSensor = New Recordset
                With RecordSensor
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' As with the current account, only active history rows (X_ATIVO = 1) count as
                ' found.
                Condicao = "SELECT DS_HISTORICO " &
                           "FROM " &
                                "DBO.TBL_CONTABIL_HISTORICO " &
                           "WHERE X_ATIVO = 1 AND CD_HISTORICO = " & codigoHistorico

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSensor, Condicao)
                Condicao = String.Empty

                ' Unlike the classification handlers, a miss here also empties the description
                ' label.
                If RecordSensor.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoContabilDarf, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    lbl_HistoricoContabilDarf.Text = ""
                    e.Cancel = True
                Else
                    lbl_HistoricoContabilDarf.Text = RecordSensor.Fields("DS_HISTORICO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoContabilDarf, "", ErrorIconAlignment.MiddleLeft)
                End If

                RecordSensor.Close()
                RecordSensor = Nothing
                RecordSensor = Nothing
            Else
                lbl_HistoricoContabilDarf.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoContabilDarf, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtContaContabilDarf_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaContabilDarf.Validating
        Try
            Dim RecordSensor As Recordset
            Dim Condicao As String
            ' Same mandatory rule as the history box, again keyed only on whether
            ' txtContaCorrenteDarf has any text; e.Cancel is not set here either.
            If txtContaCorrenteDarf.Text <> "" AndAlso txtContaContabilDarf.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtContaContabilDarf, "Código do Conta Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_ContaContabilDarf.Text = ""
                Exit Sub
            End If

            Dim codigoConta As Long
            If Long.TryParse(txtContaContabilDarf.Text, codigoConta) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()

                RecordSensor = New Recordset
                With RecordSensor
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Looks up DS_CONTA by CD_CONTA in TBL_CONTABIL_PLANO_CONTAS, restricted to active
                ' rows.
                Condicao = "SELECT DS_CONTA " &
                           "FROM " &
                                "DBO.TBL_CONTABIL_PLANO_CONTAS " &
                           "WHERE X_ATIVO = 1 AND CD_CONTA = " & codigoConta

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSensor, Condicao)
                Condicao = String.Empty

                ' A missing or inactive account empties the label and cancels validation, keeping
                ' focus in the box.
                If RecordSensor.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtContaContabilDarf, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    lbl_ContaContabilDarf.Text = ""
                    e.Cancel = True
                Else
                    lbl_ContaContabilDarf.Text = RecordSensor.Fields("DS_CONTA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtContaContabilDarf, "", ErrorIconAlignment.MiddleLeft)
                End If

                RecordSensor.Close()
                RecordSensor = Nothing
                RecordSensor = Nothing
            Else
                lbl_ContaContabilDarf.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txtContaContabilDarf, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
