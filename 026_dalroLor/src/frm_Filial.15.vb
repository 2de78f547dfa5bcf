' Event handlers for part of the branch (filial) form: code fields for an accounting account, a
' current account, an accounting-office entity and two accounting histories, plus a few other
' fields and menu items. Each lookup pairs a text box holding a code, a button that opens a search
' dialog through Centra_Pesquisa, and a label that shows the description of the code. Before each
' dialog opens, the shared value frm_Nome is assigned, and results come back through shared values
' such as Codigo_Pesquisado and SelecionouRegistroPesquisa. Typed codes are turned into
' descriptions by a direct ADO query, by BuscaNomePesquisaSecundaria or by
' _contabilidadeRepositorio, and misses are flagged with Provider_Erro. Most handlers pass
' exceptions to Trata_Erros along with the handler's name.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD.Tabelas.Filiais
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Cadastros.Filiais

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bound to the KeyDown event of txt_Conta_Contabil_OutrasDeducoes_CP, whatever the method name
    ''' says. When the key equals Cd_Campo_Pesq it runs the same search as the button beside the
    ''' field.
    ''' </summary>
    Private Sub txt_Conta_Contabil_OutrosAcrescimos_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Contabil_OutrasDeducoes_CP.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Contabil_OutrasDeducoes_CP_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Conta_Contabil_OutrasDeducoes_CP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Contabil_OutrasDeducoes_CP.KeyPress
        ' Every typed character is passed through Letras with True, and CChar keeps the first
        ' character of the result, which replaces the keystroke.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub
    Private Sub txt_Conta_Contabil_OutrasDeducoes_CP_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Contabil_OutrasDeducoes_CP.Validating
        Try

            ' When the box holds the same value as txt_DescCampo, validation stops here with no
            ' query and no change to the error state.
            If txt_Conta_Contabil_OutrasDeducoes_CP.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Numeric text is looked up at once. Any other non-empty text opens the search dialog
            ' in the Else branch.
            If IsNumeric(txt_Conta_Contabil_OutrasDeducoes_CP.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                ' DoEvents lets the status bar repaint the waiting message before the query blocks
                ' the UI thread.
                Application.DoEvents()

                Dim Tabela As New ADODB.Recordset
                Dim SQL As String

                With Tabela
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count. A
                    ' server-side forward cursor can report -1, which would slip past the zero
                    ' test below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Only accounts of the current company (Codigo_Empresa) with X_TIPO = 0 and
                    ' X_ATIVO = 1 match. The typed code is joined into the SQL text, so it must
                    ' have passed the IsNumeric check above.
                    SQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE (CD_CONTA = " & txt_Conta_Contabil_OutrasDeducoes_CP.Text & ") AND " &
                                                               "(CD_EMPRESA = " & Codigo_Empresa & ") AND " &
                                                               "(X_TIPO = 0) AND " &
                                                               "(X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, SQL)
                    SQL = ""

                    If Tabela.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrasDeducoes_CP, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Setting Cancel keeps focus in the box until a code that exists is typed
                        ' or the value is changed.
                        e.Cancel = True
                    Else
                        lbl_Conta_CTB_OutrasDeducoes_CP.Text = .Fields("DS_CONTA").Value
                        ' Called without a message, Provider_Erro clears an error shown earlier on
                        ' the box.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrasDeducoes_CP)
                    End If
                    ' The recordset is closed and released on both branches, because each
                    ' validation opens a new one.
                    .Close()
                    Tabela = Nothing

                End With

            Else
                If txt_Conta_Contabil_OutrasDeducoes_CP.Text <> "" Then

                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqContabil_Plano_Contas)

                    ' If the box is still not numeric after the search returns, the code box and
                    ' the description label are both emptied, and the error mark is cleared.
                    If IsNumeric(txt_Conta_Contabil_OutrasDeducoes_CP.Text) = False Then
                        txt_Conta_Contabil_OutrasDeducoes_CP.Text = ""
                        lbl_Conta_CTB_OutrasDeducoes_CP.Text = ""

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrasDeducoes_CP)
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Conta_Contabil_OutrasDeducoes_CP_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil_OutrasDeducoes_CP.Click
        Try
            ' frm_Nome gets the suffix "_OutrasDeducoes_CP" here, while the Validating path
            ' assigns Me.Name alone before opening the same search form.
            frm_Nome = Me.Name & "_OutrasDeducoes_CP"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtContaCorrenteAdiantamento_Validating(sender As Object, e As CancelEventArgs) Handles txtContaCorrenteAdiantamento.Validating

        ' This Validating handler never sets e.Cancel itself. The lookup and the label update are
        ' left to BuscaNomePesquisaSecundaria.
        BuscaNomePesquisaSecundaria(txtContaCorrenteAdiantamento.Text, "TBL_FINANCEIRO_CONTA_CORRENTE", lblContaCorrenteAdiantamento, txtContaCorrenteAdiantamento,
                                    "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "")

    End Sub
    Private Sub btnContaCorrenteAdiantamento_Click(sender As Object, e As EventArgs) Handles btnContaCorrenteAdiantamento.Click

        ' The flag is reset first, so a true value left over from an earlier search cannot trigger
        ' the lookup below.
        SelecionouRegistroPesquisa = False

        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente)

        If SelecionouRegistroPesquisa = True Then

            ' After a selection, the lookup runs with the chosen code rather than the box text. It
            ' passes an extra True that the Validating path leaves out.
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_CONTA_CORRENTE", lblContaCorrenteAdiantamento, txtContaCorrenteAdiantamento,
                                        "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "", True)

        End If

    End Sub
    Private Sub txtContaCorrenteAdiantamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaCorrenteAdiantamento.KeyDown
        ' F5 reuses the button's click path, so the reset flag and the follow-up lookup apply here
        ' as well.
        If e.KeyCode = Keys.F5 Then
            btnContaCorrenteAdiantamento.PerformClick()
        End If
    End Sub

    Private Sub txt_Filial_Mivorio_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial_Mivorio.Validating
        If IsNumeric(txt_Filial_Mivorio.Text) Then
            ' 32767 is the largest Int16 value. The text is converted to Double so a large entry
            ' such as "40000" can be compared without overflowing, and it is then rejected. Text
            ' that is not numeric passes without a message.
            If CType(txt_Filial_Mivorio.Text, Double) > 32767 Then
                MsgBox("Impossível digitar valores acima de 32.767, favor corrigir o código da filial mivorio tributário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub txt_Empresa_Mivorio_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa_Mivorio.Validating
        If IsNumeric(txt_Empresa_Mivorio.Text) Then
            If CType(txt_Empresa_Mivorio.Text, Double) > 32767 Then
                MsgBox("Impossível digitar valores acima de 32.767, favor corrigir o código da empresa mivorio tributário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub AutorizaçãoDownloadXMLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutorizaçãoDownloadXMLToolStripMenuItem.Click
        Try
            ' The detail form opens only when txt_Codigo holds a number; otherwise the click does
            ' nothing.
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

            frm_Nome = Me.Name
            Centra_Detalhamento(frmEntidadesAutorizacaoDownloadXML, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Escritorio_Contabil_Click(sender As Object, e As EventArgs) Handles btn_Escritorio_Contabil.Click
        Try
            frm_Nome = Me.Name

            ' The code is cleared first, so a code from an earlier search cannot pass the > 0 test
            ' once the dialog closes.
            Codigo_Pesquisado = Nothing

            Dim parametroPesquisa As New ParametrosPesquisa

            parametroPesquisa.tituloFormulario = "Pesquisa de Conta Gerencial"

            ' The grid shows two columns, CD_ENTIDADE and DS_ENTIDADE, with widths 300 and 800.
            ' The query at 158 returns exactly these two fields.
            parametroPesquisa.AdicionarColunaGrid("Código", "CD_ENTIDADE", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            parametroPesquisa.AdicionarColunaGrid("Descrição", "DS_ENTIDADE", True, 800, True, True, DataGridViewContentAlignment.NotSet)

            parametroPesquisa.tabelaPesquisa = "TBL_ENTIDADES"
            parametroPesquisa.sqlPesquisa = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM TBL_ENTIDADES"

            Dim tela_pesquisa As New frmPesquisaPadraoPraticagem(parametroPesquisa, 0)

            ' ShowDialog blocks until the search form closes. Codigo_Pesquisado is read only after
            ' that.
            tela_pesquisa.ShowDialog()

            If Codigo_Pesquisado > 0 Then

                BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES", lbl_Escritorio_Contabil, txt_Escritorio_Contabil, "DS_ENTIDADE", "CD_ENTIDADE", "", True)

            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub
    Private Sub txt_Escritorio_Contabil_Validated(sender As Object, e As EventArgs) Handles txt_Escritorio_Contabil.Validated

        Try
            ' This runs on Validated, after validation has already succeeded, so it cannot hold
            ' focus. Text that is not a number, such as "abc", clears both the box and the label.
            If IsNumeric(txt_Escritorio_Contabil.Text) Then

                BuscaNomePesquisaSecundaria(txt_Escritorio_Contabil.Text, "TBL_ENTIDADES", lbl_Escritorio_Contabil, txt_Escritorio_Contabil, "DS_ENTIDADE", "CD_ENTIDADE", "")

            Else
                txt_Escritorio_Contabil.Clear()
                lbl_Escritorio_Contabil.Text = ""

            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try

    End Sub

    Private Sub cmbCodigoFabricanteDfpc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbCodigoFabricanteDfpc.KeyPress
        ' The key is converted to its character code, filtered through Numeros, and converted back
        ' to a character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub btn_TestarUrlIntegracaoZen_Click(sender As Object, e As EventArgs) Handles btn_TestarUrlIntegracaoZen.Click
        Try
            If Not String.IsNullOrWhiteSpace(txt_UrlIntegracaoZen.Text) Then
                ' Process.Start gives the text to the shell, which opens it with the registered
                ' handler. A failure to launch ends up in Trata_Erros.
                Process.Start(txt_UrlIntegracaoZen.Text)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub
    Private Sub btnHistoricoVariacaoAtiva_Click(sender As Object, e As EventArgs) Handles btnHistoricoVariacaoAtiva.Click

        frm_Nome = Me.Name & "_HistoricoVariacaoAtiva"
        ' The two history buttons open the same search with "frm_Contabil_Historicos". They differ
        ' only in the suffix added to frm_Nome.
        Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos")

    End Sub

    Private Sub btnHistoricoVariacaoPassiva_Click(sender As Object, e As EventArgs) Handles btnHistoricoVariacaoPassiva.Click

        frm_Nome = Me.Name & "_HistoricoVariacaoPassiva"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos")

    End Sub

    Private Sub txtHistoricoVariacaoAtiva_Validating(sender As Object, e As CancelEventArgs) Handles txtHistoricoVariacaoAtiva.Validating

        Try

            ' An empty box clears the description and leaves without touching the error provider.
            If txtHistoricoVariacaoAtiva.Text = "" Then
                lblHistoricoVariacaoAtiva.Text = ""
                Exit Sub
            End If

            ' The repository returns Nothing when no history has the typed code, and that case is
            ' tested next. e.Cancel is never set, so focus can leave even on a miss.
            Dim historicoContabil = _contabilidadeRepositorio.BuscaHistoricoContabil(txtHistoricoVariacaoAtiva.Text)

            If Not IsNothing(historicoContabil) Then
                lblHistoricoVariacaoAtiva.Text = historicoContabil.Descricao
                Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoVariacaoAtiva)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoVariacaoAtiva, "Nenhum Histórico encontrado com esse código!")
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try

    End Sub

    Private Sub txtHistoricoVariacaoPassiva_Validating(sender As Object, e As CancelEventArgs) Handles txtHistoricoVariacaoPassiva.Validating

        Try

            ' Same steps as the active-variation handler, applied to the passive-variation box and
            ' label.
            If txtHistoricoVariacaoPassiva.Text = "" Then
                lblHistoricoVariacaoPassiva.Text = ""
                Exit Sub
            End If

            Dim historicoContabil = _contabilidadeRepositorio.BuscaHistoricoContabil(txtHistoricoVariacaoPassiva.Text)

            If Not IsNothing(historicoContabil) Then
                lblHistoricoVariacaoPassiva.Text = historicoContabil.Descricao
                Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoVariacaoPassiva)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtHistoricoVariacaoPassiva, "Nenhum Histórico encontrado com esse código!")
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try

    End Sub

    Private Sub LocalDeRetiradaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LocalDeRetiradaToolStripMenuItem.Click
        Try
            ' As with the XML download item, the pickup-location detail form opens only when
            ' txt_Codigo is numeric.
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

            frm_Nome = Me.Name
            Centra_Detalhamento(frmFilialLocalRetirada, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
