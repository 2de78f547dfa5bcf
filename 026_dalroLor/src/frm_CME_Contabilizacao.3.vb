' Handles the events of an accounting-setup form that links a branch (filial) to a set of purchase
' and sale accounting tables, or to a single multiple-accounting table. Toolbar buttons do not act
' themselves: each one sends, through SendKeys, the key whose description Busca_Descricao_Tecla
' returns for an action code, and that keystroke drives the action. Each lookup button records in
' frm_Nome which field asked for the search, opens a shared search form through Centra_Pesquisa,
' and reads SelecionouRegistroPesquisa afterwards. Picking an individual table clears the multiple
' table, and validating a multiple table clears the individual tables, so the two are never set
' together. The code text boxes share one pattern: focus hints, a key filter, a search key, and a
' database check on Validating.
Partial Public Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown is raised after the form is first displayed, so any lookup here runs with the form
    ''' already painted.
    ''' </summary>
    Private Sub frm_CME_Contabilizacao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            ' Only the "CHAMOU_CADASTRO" caller is handled. Any other value of frm_Nome, or a code
            ' of zero or less, opens the form without loading a record.
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            ' GetCurrentMethod.Name puts this handler's name into the report, so the message says
            ' which event failed. Every catch below uses the same pattern.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' Busca_Descricao_Tecla turns the help action code into a key description. The braces
            ' make SendKeys treat that description as a named key, so a returned name is sent as
            ' {name}.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            ' Same key-sending route as the help button, using the cancel code.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            ' Editing is also started only through the key sent for Cd_Editar. Nothing else
            ' happens in this handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            ' Deletion goes through the key for Cd_Excluir, so whatever handles that key decides
            ' whether to ask for confirmation.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' A numeric lbl_Cod means a record code is shown. Otherwise the click does nothing. This
        ' handler has no Try, unlike the toolbar buttons.
        If IsNumeric(lbl_Cod.Text) Then
            ' frm_Nome is set to this form's plain name before Centra_Pesquisa, as every lookup
            ' here does before opening its search.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' Printing is reached through the Cd_Imprimir key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' The information button sends the key for Cd_InfoTab, not one named after the button.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent, so it already holds this form's name when
            ' the search key is processed. The search button is the only toolbar button that sets
            ' it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Closing also goes through a key, so closing with the key and closing with the button
            ' follow one path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' Saving runs only through the key for Cd_Salvar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnTabelaContabilMultipla_Click(sender As Object, e As EventArgs) Handles btnTabelaContabilMultipla.Click
        ' The search runs first. SendKeys then sends TAB, which moves focus from the clicked
        ' button to the next control in tab order.
        PesquisarTabelaContabilMultipla()
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        ' The branch search uses the bare form name, while every account button appends a suffix
        ' to it.
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        ' As with the multiple-table button, TAB moves focus on after the search closes.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btn_Compras_COFINS_Click(sender As Object, e As EventArgs) Handles btn_Compras_COFINS.Click
        ' Every account button opens the same frm_PesqTabela_Contabil, so the suffix is the only
        ' thing that tells the fields apart. Here it is Me.Name & "_Compras_COFINS".
        frm_Nome = Me.Name & "_Compras_COFINS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        ' The flag is read right after Centra_Pesquisa returns, so this relies on the search
        ' having finished by then. The multiple table is cleared only when a record was actually
        ' chosen, so cancelling the search keeps it.
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_Funrural_Click(sender As Object, e As EventArgs) Handles btn_Compras_Funrural.Click
        ' Funrural has a button on the purchase side only. There is no sales counterpart among
        ' these handlers.
        frm_Nome = Me.Name & "_Compras_Funrural"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_ICMS_Click(sender As Object, e As EventArgs) Handles btn_Compras_ICMS.Click
        frm_Nome = Me.Name & "_Compras_ICMS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_IPI_Click(sender As Object, e As EventArgs) Handles btn_Compras_IPI.Click
        frm_Nome = Me.Name & "_Compras_IPI"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_PIS_Click(sender As Object, e As EventArgs) Handles btn_Compras_PIS.Click
        frm_Nome = Me.Name & "_Compras_PIS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_Principal_Click(sender As Object, e As EventArgs) Handles btn_Compras_Principal.Click
        ' The main purchase account uses the plain suffix _Compras, with no tax name after it.
        frm_Nome = Me.Name & "_Compras"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_ST_Click(sender As Object, e As EventArgs) Handles btn_Compras_ST.Click
        frm_Nome = Me.Name & "_Compras_ST"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_Retidos_Click(sender As Object, e As EventArgs) Handles btn_Compras_Retidos.Click
        ' The general purchase withholding field uses _Compras_Retidos. The per-tax withholding
        ' buttons below extend that suffix.
        frm_Nome = Me.Name & "_Compras_Retidos"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_Retidos_COFINS_Click(sender As Object, e As EventArgs) Handles btn_Compras_Retidos_COFINS.Click
        ' Purchase withholding suffixes use the plural Retidos, for example
        ' _Compras_Retidos_COFINS.
        frm_Nome = Me.Name & "_Compras_Retidos_COFINS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_Retidos_CSLL_Click(sender As Object, e As EventArgs) Handles btn_Compras_Retidos_CSLL.Click
        frm_Nome = Me.Name & "_Compras_Retidos_CSLL"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_Retidos_INSS_Click(sender As Object, e As EventArgs) Handles btn_Compras_Retidos_INSS.Click
        frm_Nome = Me.Name & "_Compras_Retidos_INSS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_Retidos_IRRF_Click(sender As Object, e As EventArgs) Handles btn_Compras_Retidos_IRRF.Click
        frm_Nome = Me.Name & "_Compras_Retidos_IRRF"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_Retidos_ISS_Click(sender As Object, e As EventArgs) Handles btn_Compras_Retidos_ISS.Click
        frm_Nome = Me.Name & "_Compras_Retidos_ISS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Compras_Retidos_PIS_Click(sender As Object, e As EventArgs) Handles btn_Compras_Retidos_PIS.Click
        frm_Nome = Me.Name & "_Compras_Retidos_PIS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_COFINS_Click(sender As Object, e As EventArgs) Handles btn_Vendas_COFINS.Click
        ' The sales side mirrors the purchase buttons, each with its own _Vendas_ suffix and the
        ' same clearing of the multiple table.
        frm_Nome = Me.Name & "_Vendas_COFINS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_ICMS_Click(sender As Object, e As EventArgs) Handles btn_Vendas_ICMS.Click
        frm_Nome = Me.Name & "_Vendas_ICMS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_IPI_Click(sender As Object, e As EventArgs) Handles btn_Vendas_IPI.Click
        frm_Nome = Me.Name & "_Vendas_IPI"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_ISS_Click(sender As Object, e As EventArgs) Handles btn_Vendas_ISS.Click
        ' ISS has a plain sales button, but on the purchase side it appears only as a withholding
        ' (_Compras_Retidos_ISS).
        frm_Nome = Me.Name & "_Vendas_ISS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_PIS_Click(sender As Object, e As EventArgs) Handles btn_Vendas_PIS.Click
        frm_Nome = Me.Name & "_Vendas_PIS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_Principal_Click(sender As Object, e As EventArgs) Handles btn_Vendas_Principal.Click
        ' The main sales account uses the plain suffix _Vendas.
        frm_Nome = Me.Name & "_Vendas"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_ST_Click(sender As Object, e As EventArgs) Handles btn_Vendas_ST.Click
        frm_Nome = Me.Name & "_Vendas_ST"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_Retidos_Click(sender As Object, e As EventArgs) Handles btn_Vendas_Retidos.Click
        frm_Nome = Me.Name & "_Vendas_Retidos"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_Retido_COFINS_Click(sender As Object, e As EventArgs) Handles btn_Vendas_Retido_COFINS.Click
        ' Sale withholding suffixes use the singular Retido, for example _Vendas_Retido_COFINS,
        ' while the general sales field uses _Vendas_Retidos. Any code that reads frm_Nome must
        ' match these exact strings.
        frm_Nome = Me.Name & "_Vendas_Retido_COFINS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_Retido_CSLL_Click(sender As Object, e As EventArgs) Handles btn_Vendas_Retido_CSLL.Click
        frm_Nome = Me.Name & "_Vendas_Retido_CSLL"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_Retido_INSS_Click(sender As Object, e As EventArgs) Handles btn_Vendas_Retido_INSS.Click
        frm_Nome = Me.Name & "_Vendas_Retido_INSS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_Retido_IRRF_Click(sender As Object, e As EventArgs) Handles btn_Vendas_Retido_IRRF.Click
        frm_Nome = Me.Name & "_Vendas_Retido_IRRF"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_Retido_ISS_Click(sender As Object, e As EventArgs) Handles btn_Vendas_Retido_ISS.Click
        frm_Nome = Me.Name & "_Vendas_Retido_ISS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub btn_Vendas_Retido_PIS_Click(sender As Object, e As EventArgs) Handles btn_Vendas_Retido_PIS.Click
        frm_Nome = Me.Name & "_Vendas_Retido_PIS"
        Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        If SelecionouRegistroPesquisa Then
            Call LimparTabelaContabilMultipla()
        End If
    End Sub

    Private Sub txtTabelaContabilMultipla_GotFocus(sender As Object, e As EventArgs) Handles txtTabelaContabilMultipla.GotFocus
        ' ComFocus gets the form, the box, the hint text and 1. SemFocus gets the same trailing 1
        ' on LostFocus, so each box has a matching pair of calls.
        Call ComFocus(Me, txtTabelaContabilMultipla, "Código da Tabela Múltipla.", 1)
    End Sub

    Private Sub txtTabelaContabilMultipla_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTabelaContabilMultipla.KeyDown
        ' The search key Cd_Campo_Pesq opens the multiple-table search directly. Unlike the
        ' button, it sends no TAB afterwards, so focus stays in the box.
        If e.KeyCode = Cd_Campo_Pesq Then
            PesquisarTabelaContabilMultipla()
        End If
    End Sub

    Private Sub txtTabelaContabilMultipla_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTabelaContabilMultipla.KeyPress
        ' The typed character is replaced by the character whose code Numeros returns for it, so
        ' Numeros decides what reaches the box. Pasted text does not raise KeyPress, and
        ' Validating still checks IsNumeric.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtTabelaContabilMultipla_LostFocus(sender As Object, e As EventArgs) Handles txtTabelaContabilMultipla.LostFocus
        Call SemFocus(Me, txtTabelaContabilMultipla, 1)
    End Sub

    Private Sub txtTabelaContabilMultipla_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTabelaContabilMultipla.Validating
        ' Non-numeric text, including an empty box, skips the query and clears the label and error
        ' without cancelling. The field can therefore be left blank.
        If IsNumeric(txtTabelaContabilMultipla.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Múltipla."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()
            ' The code is placed in the SQL without quotes or parameters. The IsNumeric test above
            ' is the only check on it. Both flag conditions must hold, so the code of an ordinary
            ' accounting table reads as not found.
            lblTabelaContabilMultipla.Text =
                retornarValorConsulta(Of String)($"SELECT DS_TABELA_CONTABIL FROM TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = {txtTabelaContabilMultipla.Text} AND X_MULTIPLA_CONTABILIZACAO = 1 AND NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 3", "", False)
            ' A null or empty description counts as no match. The error is shown, and e.Cancel
            ' keeps focus in the box.
            If String.IsNullOrEmpty(lblTabelaContabilMultipla.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabilMultipla, "Nenhuma Tabela Múltipla com este Código", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
                Exit Sub
            Else
                ' A valid multiple table clears the individual account tables. The account buttons
                ' do the reverse, so only one of the two ever stays filled.
                Call LimparTabelasContabeis()
            End If
        Else
            lblTabelaContabilMultipla.Text = ""
            Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabilMultipla, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key reuses the button handler, so it also ends with the TAB that
                ' btn_Filial_Click sends.
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' An empty branch shows the required message but does not set e.Cancel, so focus can
            ' still leave the box.
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim SQL As String

                With Rst
                    ' A client-side cursor makes RecordCount return the real row count. A
                    ' server-side forward-only cursor reports -1 in ADO, and the zero test below
                    ' would not catch an empty result.
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' txt_Filial.Text is appended unquoted. Only text that passed IsNumeric
                    ' reaches this point.
                    SQL = "SELECT DS_FILIAL " &
                          "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                          "WHERE CD_FILIAL = " & txt_Filial.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)

                    Try
                        SQL = ""

                        ' No row means an unknown branch code. The error is shown, and the cancel
                        ' keeps the user in the box until the code is corrected.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' A null DS_FILIAL makes CStr throw. The catch below reports it, the label
                            ' keeps its old text, and validation is cancelled.
                            lbl_Filial.Text = CStr(.Fields("DS_FILIAL").Value)
                            ' An empty message is passed to remove any earlier error shown for the
                            ' box.
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        ' The recordset is closed on both the normal path and when the lookup
                        ' throws.
                        Fechar_Recordset(Rst)
                    End Try
                End With

                Rst = Nothing
            Else
                ' Non-numeric text clears the description and shows the required message, again
                ' without cancelling validation.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            ' Failures from Abrir_RecordSet or the connection land here too, so any exception in
            ' the lookup keeps focus in the box.
            e.Cancel = True
        End Try
    End Sub

    Private Sub txt_Compras_COFINS_GotFocus(sender As Object, e As EventArgs) Handles txt_Compras_COFINS.GotFocus
        ' This box holds the code filled by the purchase COFINS search and uses the same
        ' focus-hint pairing as the other boxes.
        Call ComFocus(Me, txt_Compras_COFINS, "Código da Conta Contábil Compras Cofins.", 1)
    End Sub

    Private Sub txt_Compras_COFINS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Compras_COFINS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key runs the button handler, so choosing a record here also clears
                ' the multiple table.
                Call btn_Compras_COFINS_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Compras_COFINS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Compras_COFINS.KeyPress
        ' Same Numeros key filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Compras_COFINS_LostFocus(sender As Object, e As EventArgs) Handles txt_Compras_COFINS.LostFocus
        Call SemFocus(Me, txt_Compras_COFINS, 1)
    End Sub

End Class
