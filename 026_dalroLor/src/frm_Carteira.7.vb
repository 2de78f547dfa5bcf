' Manages a carteira's links to filiais, the cash-flow current account field, carteira searches
' and the deposit-file controls. Branch codes typed as a ';'-separated list are saved by deleting
' every link row for the carteira and inserting one row per numeric entry. The current account can
' come from a multi-select search dialog or be typed and checked against active accounts of the
' current filial and empresa. Search forms and this form share state through the globals frm_Nome,
' Codigo_Pesquisado and SelecionouRegistroPesquisa, so those values are set before a dialog opens
' and read after it closes.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text

Partial Public Class frm_Carteira
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the whole set of links instead of comparing old and new lists. The DELETE and each
    ''' INSERT run as separate statements, so an exception partway through leaves only the rows
    ''' inserted up to that point.
    ''' </summary>
    Private Sub VincularFiliaisCarteiras(ByVal codigoCarteira As Long)
        Try
            If IsNumeric(codigoCarteira) = True Then
                Dim sqlBuilder As String = String.Format("DELETE FROM TBL_CARTEIRA_FILIAIS WHERE CD_CARTEIRA = {0}", codigoCarteira)

                ' Limpa o vinculo de todos as filiais para a carteira
                ConexaoBd.CnBanco.Execute(sqlBuilder)

                ' Example: "3;5;x;;7" gives tokens 3, 5, x, "" and 7, and rows are inserted for 3,
                ' 5 and 7. A repeated code such as "3;3" is inserted twice. A blank field yields
                ' one empty token, so saving it only removes the links.
                Dim filiaisAdicionar() As String = Split(txtFilial.Text, ";")

                For Each filial As String In filiaisAdicionar
                    If IsNumeric(filial) = True Then
                        ' The filial token is placed into the SQL exactly as typed. Codigo_Usuario
                        ' is stored as the user who made the change, and the database clock
                        ' supplies the date.
                        ConexaoBd.CnBanco.Execute(String.Format("INSERT INTO TBL_CARTEIRA_FILIAIS (CD_CARTEIRA, CD_FILIAL, DT_CADASTRO, CD_USUARIOAT) VALUES ({0},{1},GETDATE(),{2})", codigoCarteira, filial, Codigo_Usuario))
                    End If
                Next
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set to this form's name before the search opens, the same way the other
            ' search calls below do it.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFiliais_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFilial.Validating
        ' Shows the text returned by VerificaCadastrosFiliais as the error icon message. Nothing
        ' sets e.Cancel, so focus can leave the field even when a message is shown.
        Call Provider_Erro(frm_Principal.ErrorProvider, txtFilial, VerificaCadastrosFiliais(txtFilial.Text), System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub ValidarFiliaisCarteira()
        Try
            ' Only ever shows these four controls. When the flag is false they keep whatever
            ' visibility they already had.
            If exibeFiliaisPermitidas = True Then
                lab_Filial.Visible = True
                txtFilial.Visible = True
                btn_Filial.Visible = True
                lblFilial.Visible = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnPesquisaContaCorrenteFluxo_Click(sender As Object, e As EventArgs) Handles btnPesquisaContaCorrenteFluxo.Click
        Try
            Call ChamarFormularioPesquisaContaCorrente()
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Has no declared return type and never assigns a result, so it returns Nothing. It opens a
    ''' multi-select search limited to cash-flow accounts and sorted by filial. After the dialog
    ''' closes it writes the selection into txt_ContaCorrenteFluxo.
    ''' </summary>
    Function ChamarFormularioPesquisaContaCorrente()
        frm_Nome = Me.Name
        Codigo_Pesquisado = Nothing

        Dim sqlPesquisa As StringBuilder = New StringBuilder()

        sqlPesquisa.AppendLine("SELECT CD_CONTA_CORRENTE")
        sqlPesquisa.AppendLine("	 , CD_FILIAL")
        sqlPesquisa.AppendLine("	 , DS_CONTA_CORRENTE")
        sqlPesquisa.AppendLine("	 , NR_AGENCIA")
        sqlPesquisa.AppendLine("	 , NR_CONTACORRENTE")
        sqlPesquisa.AppendLine("	 , CD_ENTIDADE")
        sqlPesquisa.AppendLine("	 , X_CONTA_ADIANTAMENTO_CLIENTE_DESCRICAO")
        sqlPesquisa.AppendLine("	 , X_CONTA_ADIANTAMENTO_FORNECEDOR_DESCRICAO")
        sqlPesquisa.AppendLine("FROM SEL_FINANCEIRO_CONTA_CORRENTE")

        Dim parametrosPesquisa As New ParametrosPesquisa
        parametrosPesquisa.tituloFormulario = "Pesquisa de Contas Correntes"
        parametrosPesquisa.AdicionarColunaGrid("Código", "CD_CONTA_CORRENTE", False, 75, True, False, DataGridViewContentAlignment.TopCenter)
        parametrosPesquisa.AdicionarColunaGrid("Filial", "CD_FILIAL", False, 75, True, False, DataGridViewContentAlignment.TopCenter)
        parametrosPesquisa.AdicionarColunaGrid("Conta Corrente", "DS_CONTA_CORRENTE", True, 382, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Agência", "NR_AGENCIA", False, 100, True, False, DataGridViewContentAlignment.TopCenter)
        parametrosPesquisa.AdicionarColunaGrid("C/C", "NR_CONTACORRENTE", False, 100, True, False, DataGridViewContentAlignment.TopCenter)
        parametrosPesquisa.AdicionarColunaGrid("Entidade", "CD_ENTIDADE", False, 75, False, False, DataGridViewContentAlignment.TopCenter)
        parametrosPesquisa.AdicionarColunaGrid("Adto. Cliente", "X_CONTA_ADIANTAMENTO_CLIENTE_DESCRICAO", False, 115, False, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Adto. Fornecedor", "X_CONTA_ADIANTAMENTO_FORNECEDOR_DESCRICAO", False, 135, False, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "SEL_FINANCEIRO_CONTA_CORRENTE"
        parametrosPesquisa.habilitaMultSelecao = True
        parametrosPesquisa.orderBy = "CD_FILIAL"
        parametrosPesquisa.sqlPesquisa = sqlPesquisa.ToString
        ' Extra condition for the search query, so only accounts flagged for cash flow are listed.
        parametrosPesquisa.filtroSqlPesquisa = "X_EXIBE_FLUXO_CAIXA = 1"

        Dim frmPesquisaContaCorrente = New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        sqlPesquisa = Nothing
        frmPesquisaContaCorrente.ShowDialog()

        ' Cleared before the result is checked, so a cancelled search or a multiple selection
        ' leaves no stale description.
        lbl_DescricaoContaCorrenteFluxo.Text = ""
        If SelecionouRegistroPesquisa = True Then
            txt_ContaCorrenteFluxo.Text = frmPesquisaContaCorrente.codigoSelecionados
            ' Example: "12" splits into one item and its description is fetched. "12;15" splits
            ' into two items, so the label stays blank. If nothing was selected, ?. yields
            ' Nothing, the comparison is not True, and no lookup runs.
            If (frmPesquisaContaCorrente.codigoSelecionados?.Split(";"c).Select(Function(x) x).Count = 1) Then
                Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_ContaCorrenteFluxo.Text, "SEL_FINANCEIRO_CONTA_CORRENTE", lbl_DescricaoContaCorrenteFluxo, txt_ContaCorrenteFluxo, "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "", True, False)
            End If
        End If
        frmPesquisaContaCorrente.Dispose()
    End Function

    ''' <summary>
    ''' Text equal to txt_DescCampo is skipped without any check. Non-numeric text is accepted after
    ''' the label and error icon are cleared. This covers an empty field and a "12;15" list filled
    ''' in by the search.
    ''' </summary>
    Private Sub txtContaCorrenteFluxo_Validating(sender As Object, e As CancelEventArgs) Handles txt_ContaCorrenteFluxo.Validating
        Try
            If txt_ContaCorrenteFluxo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_ContaCorrenteFluxo.Text) Then

                ' cboCodigoMovimento stays usable only when ObterCodigoBanco returns 237. For any
                ' other account it is disabled and reset to its first item.
                If ObterCodigoBanco() = 237 Then
                    cboCodigoMovimento.Enabled = True
                Else
                    cboCodigoMovimento.Enabled = False
                    cboCodigoMovimento.SelectedIndex = 0
                End If

                ' The typed code must belong to the logged-in filial and empresa and be active. A
                ' code that exists under another filial therefore fails as "not found".
                Dim w_Criterio As String = "CD_CONTA_CORRENTE = " & txt_ContaCorrenteFluxo.Text & " AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_ATIVO = 1) "
                Dim rst_ContaCorrente As New ADODB.Recordset
                Dim Sql As String = ""
                rst_ContaCorrente.ActiveConnection = ConexaoBd.CnBanco
                ' 3 is ADO's client-side cursor. With it, RecordCount reports the real row count
                ' that the test below depends on.
                rst_ContaCorrente.CursorLocation = 3

                Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE " & w_Criterio
                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_ContaCorrente, Sql)
                Sql = ""
                ' With no matching row the error icon is shown and e.Cancel keeps focus in the
                ' field. Otherwise the first row's description fills the label and the error is
                ' cleared.
                If rst_ContaCorrente.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCorrenteFluxo, "Nenhuma Conta Corrente com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_DescricaoContaCorrenteFluxo.Text = rst_ContaCorrente.Fields("DS_CONTA_CORRENTE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCorrenteFluxo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                rst_ContaCorrente.Close()
                rst_ContaCorrente = Nothing
            Else
                lbl_DescricaoContaCorrenteFluxo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCorrenteFluxo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtContaCorrenteFluxo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_ContaCorrenteFluxo.KeyPress
        ' The key's character code is passed to Numeros, and the code it returns replaces the
        ' typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Chama o Formulário de pesquisa de Carteiras porém no modo de Multi Seleção 
    ''' </summary>
    ''' <returns>Retorna Lista de Códigos das Carteiras Selecionadas separados por ';'</returns>
    Public Function ChamarFormularioPesquisa() As String
        frm_Nome = Me.Name
        Codigo_Pesquisado = Nothing

        Dim parametrosPesquisa As New ParametrosPesquisa
        parametrosPesquisa.tituloFormulario = "Pesquisa de Carteiras"
        parametrosPesquisa.AdicionarColunaGrid("Código", "CD_CARTEIRA", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Nome", "DS_CARTEIRA", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "TBL_FINANCEIRO_CARTEIRA"
        parametrosPesquisa.sqlPesquisa = "select CD_CARTEIRA, DS_CARTEIRA from TBL_FINANCEIRO_CARTEIRA"
        parametrosPesquisa.habilitaMultSelecao = True

        Dim frmPesquisaCarteira = New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        frmPesquisaCarteira.ShowDialog()

        ' The selection is read before Dispose so the value is taken while the dialog object is
        ' still intact. It is returned as is, even when nothing was chosen.
        Dim codigosSelecionados As String = frmPesquisaCarteira.codigoSelecionados
        frmPesquisaCarteira.Dispose()
        Return codigosSelecionados
    End Function
    Private Sub cmbCarteiraDeposito_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCarteiraDeposito.SelectedIndexChanged
        SelecionarCarteiraUtilizacao()
    End Sub
    ''' <summary>
    ''' Index 0 of cmbCarteiraDeposito turns the deposit-file controls off through
    ''' DesativarCamposCarteiraDeposito. Any other index enables the path box, its button and
    ''' Label15.
    ''' </summary>
    Private Sub SelecionarCarteiraUtilizacao()

        If cmbCarteiraDeposito.SelectedIndex = 0 Then
            DesativarCamposCarteiraDeposito()
        Else
            Me.txtCaminhoArquivoCarteiraDeposito.Enabled = True
            Me.btnCaminhoArquivoCarteiraDeposito.Enabled = True
            Me.Label15.Enabled = True
        End If
    End Sub
    Private Sub btnCaminhoArquivoCarteiraDeposito_Click(sender As Object, e As EventArgs) Handles btnCaminhoArquivoCarteiraDeposito.Click
        Dim dlg As OpenFileDialog = New OpenFileDialog()

        dlg.Title = "Selecionar Arquivo Carteira Depósito"
        dlg.Filter = "Documento (*.pdf) |*.pdf"
        ' The path changes only when the user confirms. Cancelling keeps the previous path, and
        ' the filter offers only .pdf files.
        If dlg.ShowDialog = DialogResult.OK Then
            txtCaminhoArquivoCarteiraDeposito.Text = dlg.FileName
        End If
        dlg.Dispose()

    End Sub
End Class
