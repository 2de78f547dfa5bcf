' Handles the lookup fields and menu actions of the material subgroup form. Each code box (cost
' centres, management account, debit ledger account) follows the same cycle: a focus hint, key
' filtering, a search-key shortcut that opens a picker, and a Validating lookup that puts the
' matching description in a label. The inline lookups open a client-side ADODB recordset on the
' shared connection CnBanco, limited to the current company Codigo_Empresa. The two Devolucao
' boxes hand the same query to BuscaNomePesquisaSecundaria instead. Search buttons tell the picker
' which caller they are by setting the shared frm_Nome before Centra_Pesquisa, and menu items open
' subgroup screens only when txt_Codigo holds a number.
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the typed cost-centre code against the current company's active cost centres and
    ''' shows its description. An unknown code cancels validation, so focus stays in the box.
    ''' Non-numeric or empty text is accepted and only clears the label and the error icon.
    ''' </summary>
    Private Sub txt_Centro_Custo_Venda_CMedio_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Venda_CMedio.Validating

        Try

            ' When the text equals Variaveis.txt_DescCampo, the whole lookup is skipped and the
            ' label and error icon stay as they were.
            If txt_Centro_Custo_Venda_CMedio.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Centro_Custo_Venda_CMedio.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread. It also processes any other queued messages at this point.
                Application.DoEvents()

                ' A new recordset is created for each validation and bound to the shared
                ' connection CnBanco.
                Dim Tab_Mp As New ADODB.Recordset
                With Tab_Mp
                    .ActiveConnection = CnBanco
                    ' CursorLocation 3 is ADO's client-side cursor, which fetches the rows locally
                    ' so that RecordCount below holds the real count rather than -1.
                    .CursorLocation = 3
                End With

                Dim Comando As String

                ' The code goes into the SQL as a bare number. For example, text 15 with
                ' Codigo_Empresa 2 gives WHERE CD_CENTRO_CUSTO = 15 AND CD_EMPRESA = 2 AND X_ATIVO
                ' = 1, so inactive centres and other companies' centres count as not found.
                Comando = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " &
                              "WHERE" &
                              " CD_CENTRO_CUSTO = " & txt_Centro_Custo_Venda_CMedio.Text &
                              " AND CD_EMPRESA = " & Codigo_Empresa &
                              " AND X_ATIVO = 1"

                ' Abrir_RecordSet receives the handler name and form name along with the recordset
                ' and the command. The code after it reads RecordCount and calls Close, so it
                ' relies on the recordset being open when this call returns.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tab_Mp, Comando)

                Comando = ""

                If Tab_Mp.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda_CMedio, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    ' Cancelling Validating keeps focus in the box until a valid code, non-numeric
                    ' text or the skip value is entered.
                    e.Cancel = True

                Else

                    ' If several rows match, only the first row's description is shown.
                    lbl_Centro_Custo_Venda_CMedio.Text = Tab_Mp.Fields("DS_CENTRO_CUSTO").Value
                    ' An empty message clears any error icon left by an earlier failed attempt.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda_CMedio, "", ErrorIconAlignment.MiddleLeft)

                End If

                Tab_Mp.Close()
                Tab_Mp = Nothing
            Else
                ' Non-numeric text, including an empty box, is not looked up. The description is
                ' cleared and validation passes, so the field may be left blank.
                lbl_Centro_Custo_Venda_CMedio.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda_CMedio, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            ' Exceptions are reported with the handler name appended. e.Cancel is not set on this
            ' path, so focus can still leave the box.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the cost-centre picker. The two Devolucao buttons open frm_PesqCentro_Custos with
    ''' identical arguments, so the suffix written to the shared frm_Nome is what tells this caller
    ''' apart.
    ''' </summary>
    Private Sub btn_Centro_Custo_Venda_CMedio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Centro_Custo_Venda_CMedio.Click

        Try

            frm_Nome = Me.Name & "_Venda_CMedio"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Passes the hint text to ComFocus with mode 1, while the other code boxes in this file pass
    ''' 0.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Venda_CMedio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial_Venda_CMedio.GotFocus

        Call ComFocus(Me, txt_Conta_Gerencial_Venda_CMedio, "Código da Conta Gerencial.", 1)

    End Sub

    Private Sub txt_Conta_Gerencial_Venda_CMedio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial_Venda_CMedio.LostFocus

        Call SemFocus(Me, txt_Conta_Gerencial_Venda_CMedio, 1)

    End Sub

    Private Sub txt_Conta_Gerencial_Venda_CMedio_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial_Venda_CMedio.KeyDown

        Try

            ' Pressing the key stored in Cd_Campo_Pesq opens the same search as the button. The
            ' KeyEventArgs is passed on as plain EventArgs, which the click handler ignores.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_Gerencial_Venda_CMedio_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_Gerencial_Venda_CMedio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial_Venda_CMedio.KeyPress

        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed character's code, so Numeros alone decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Follows the same cycle as the cost-centre lookup, but against the company's management
    ''' account plan. The filter has no active flag, so any account of the company with the typed
    ''' code is accepted.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Venda_CMedio_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Venda_CMedio.Validating

        Try

            If txt_Conta_Gerencial_Venda_CMedio.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Gerencial_Venda_CMedio.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                Application.DoEvents()

                Dim Tab_Mp As New ADODB.Recordset

                With Tab_Mp
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                Dim Comando As String

                ' Example: text 310 with Codigo_Empresa 1 yields WHERE CD_CONTA_GERENCIAL = 310
                ' AND CD_EMPRESA = 1.
                Comando = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Venda_CMedio.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tab_Mp, Comando)

                Comando = ""

                If Tab_Mp.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Venda_CMedio, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Conta_Gerencial_Venda_CMedio.Text = Tab_Mp.Fields("DS_CONTA_GERENCIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Venda_CMedio, "", ErrorIconAlignment.MiddleLeft)

                End If

                Tab_Mp.Close()
                Tab_Mp = Nothing

            Else
                lbl_Conta_Gerencial_Venda_CMedio.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Venda_CMedio, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Conta_Gerencial_Venda_CMedio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Gerencial_Venda_CMedio.Click

        Try

            ' frm_Nome is set just before the picker opens because Centra_Pesquisa receives no
            ' other reference to this form. The second argument is empty here, unlike in the
            ' cost-centre searches.
            frm_Nome = Me.Name & "_Conta_Gerencial_Venda_CMedio"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_ContaContabilDebito_Click(sender As Object, e As EventArgs) Handles btn_ContaContabilDebito.Click

        Try
            ' Sets both frm_Chamou and frm_Nome to the same _Debito suffix before opening the
            ' ledger account search. This is the only button in this file that also sets
            ' frm_Chamou.
            frm_Chamou = $"{Me.Name}_Debito"
            frm_Nome = $"{Me.Name}_Debito"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_ContaContabilDebito_GotFocus(sender As Object, e As EventArgs) Handles txt_ContaContabilDebito.GotFocus

        Call ComFocus(Me, txt_ContaContabilDebito, "Código da Conta Contábil de Débito.", 0)

    End Sub

    Private Sub txt_ContaContabilDebito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_ContaContabilDebito.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_ContaContabilDebito_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_ContaContabilDebito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ContaContabilDebito.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_ContaContabilDebito_LostFocus(sender As Object, e As EventArgs) Handles txt_ContaContabilDebito.LostFocus

        Call SemFocus(Me, txt_ContaContabilDebito, 1)

    End Sub

    ''' <summary>
    ''' Validates the debit ledger account code with the same inline pattern: an unknown numeric
    ''' code cancels validation and a non-numeric one clears the label.
    ''' </summary>
    Private Sub txt_ContaContabilDebito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_ContaContabilDebito.Validating

        Try

            If txt_ContaContabilDebito.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_ContaContabilDebito.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil de Débito."
                Application.DoEvents()

                Dim Tab_Mp As New ADODB.Recordset

                With Tab_Mp
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                Dim Comando As String

                ' X_TIPO = 0 limits matches to that account type within the company's plan. For
                ' text 1101 and Codigo_Empresa 3 the filter reads CD_CONTA = 1101 AND CD_EMPRESA =
                ' 3 AND X_TIPO = 0.
                Comando = $"SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = {txt_ContaContabilDebito.Text} AND CD_EMPRESA = {Codigo_Empresa} AND X_TIPO = 0"

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tab_Mp, Comando)

                If Tab_Mp.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilDebito, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_ContaContabilDebito.Text = Tab_Mp.Fields("DS_CONTA").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilDebito, "", ErrorIconAlignment.MiddleLeft)

                End If

                Tab_Mp.Close()
                Tab_Mp = Nothing
            Else

                lbl_ContaContabilDebito.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilDebito, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the per-branch default lot screen for the subgroup currently on the form. The guard
    ''' sits outside the Try and silently ignores the click when no numeric code is loaded.
    ''' </summary>
    Private Sub LotePadrãoPorFilialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LotePadrãoPorFilialToolStripMenuItem.Click

        If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

        Try
            ' The entity is built from the text boxes, not reloaded from the database, so it
            ' carries whatever description is on screen, including unsaved edits. A numeric code
            ' beyond the Integer range makes CType throw OverflowException, which the Catch
            ' reports.
            Dim entSubgrupo = New Subgrupo With {
                .CodigoSubgrupo = CType(txt_Codigo.Text, Integer),
                .Descricao = txt_SubGrupo.Text
            }
            ' The screen gets its own new instance with the entity passed to its constructor. The
            ' discount item below instead hands over a form reference and passes its context
            ' through frm_Nome.
            Dim telaLotePadraoFilialSubgrupo = New FrmLotePadraoFilialSubgrupo(entSubgrupo)

            Call Centra_Detalhamento(telaLotePadraoFilialSubgrupo, 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the lot menu item, but it opens the per-branch default warehouse screen with a
    ''' subgroup built from the on-screen code and description.
    ''' </summary>
    Private Sub AlmoxarifadoPadrãoPorFilialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmoxarifadoPadrãoPorFilialToolStripMenuItem.Click

        If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

        Try
            Dim entSubgrupo = New Subgrupo With {
                .CodigoSubgrupo = CType(txt_Codigo.Text, Integer),
                .Descricao = txt_SubGrupo.Text
            }
            Dim telaAlmoxarifadoPadraoFilialSubgrupo = New FrmAlmoxarifadoPadraoFilialSubgrupo(entSubgrupo)

            Call Centra_Detalhamento(telaAlmoxarifadoPadraoFilialSubgrupo, 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the quantity discount screen without building an entity; the only context handed over
    ''' is this form's name in frm_Nome. With no Try, an exception from Centra_Detalhamento does not
    ''' go through Trata_Erros here.
    ''' </summary>
    Private Sub DescontoPorQuantidadeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescontoPorQuantidadeToolStripMenuItem.Click
        If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

        frm_Nome = Me.Name

        Call Centra_Detalhamento(frm_Materiais_SubGrupo_Desconto_Quantidade, 3)
    End Sub

    ''' <summary>
    ''' The two Devolucao boxes repeat the focus, key and search-button wiring of the boxes above,
    ''' but their Validating handlers delegate the lookup.
    ''' </summary>
    Private Sub txtCentroCustoVendaDevolucao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCentroCustoVendaDevolucao.GotFocus
        Call ComFocus(Me, txtCentroCustoVendaDevolucao, "Código do Centro de Custos de Devolução de Venda.", 0)
    End Sub

    Private Sub txtCentroCustoVendaDevolucao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCentroCustoVendaDevolucao.LostFocus
        Call SemFocus(Me, txtCentroCustoVendaDevolucao, 1)
    End Sub

    Private Sub txtCentroCustoVendaDevolucao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCentroCustoVendaDevolucao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCentroCustoVendaDevolucao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCentroCustoVendaDevolucao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnCentroCustoVendaDevolucao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the inline lookups, this handler makes no IsNumeric test and never sets e.Cancel
    ''' itself. It passes the typed text, source name, target label and box, description and code
    ''' column names, and the company/active filter to BuscaNomePesquisaSecundaria.
    ''' </summary>
    Private Sub txtCentroCustoVendaDevolucao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCentroCustoVendaDevolucao.Validating
        Try
            If txtCentroCustoVendaDevolucao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
            Application.DoEvents()

            ' The extra condition reproduces the CMedio cost-centre filter, for example CD_EMPRESA
            ' = 2 AND X_ATIVO = 1 for company 2, so the same company and active restrictions are
            ' requested.
            Call BuscaNomePesquisaSecundaria(txtCentroCustoVendaDevolucao.Text, "SEL_CUSTOS_CENTRO_CUSTOS", lblCentroCustoVendaDevolucao, txtCentroCustoVendaDevolucao, "DS_CENTRO_CUSTO", "CD_CENTRO_CUSTO", "CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCentroCustoVendaDevolucao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCentroCustoVendaDevolucao.Click
        Try
            ' The suffix _Venda_Devolucao tells this caller apart from the other two buttons that
            ' open the same cost-centre search.
            frm_Nome = Me.Name & "_Venda_Devolucao"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCentroCustoCompraDevolucao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCentroCustoCompraDevolucao.GotFocus
        Call ComFocus(Me, txtCentroCustoCompraDevolucao, "Código do Centro de Custos de Devolução de Compra.", 0)
    End Sub

    Private Sub txtCentroCustoCompraDevolucao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCentroCustoCompraDevolucao.LostFocus
        Call SemFocus(Me, txtCentroCustoCompraDevolucao, 1)
    End Sub

    Private Sub txtCentroCustoCompraDevolucao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCentroCustoCompraDevolucao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCentroCustoCompraDevolucao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCentroCustoCompraDevolucao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnCentroCustoCompraDevolucao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the sale-return handler for the purchase-return box, with the same source, columns
    ''' and filter; only the text box and label differ.
    ''' </summary>
    Private Sub txtCentroCustoCompraDevolucao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCentroCustoCompraDevolucao.Validating
        Try
            If txtCentroCustoCompraDevolucao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
            Application.DoEvents()

            Call BuscaNomePesquisaSecundaria(txtCentroCustoCompraDevolucao.Text, "SEL_CUSTOS_CENTRO_CUSTOS", lblCentroCustoCompraDevolucao, txtCentroCustoCompraDevolucao, "DS_CENTRO_CUSTO", "CD_CENTRO_CUSTO", "CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCentroCustoCompraDevolucao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCentroCustoCompraDevolucao.Click
        Try
            ' _Compra_Devolucao is the third distinct suffix used with frm_PesqCentro_Custos. Any
            ' new caller of that picker needs a suffix of its own.
            frm_Nome = Me.Name & "_Compra_Devolucao"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
