' Looks up each typed code (contract, group, origin, payment form, wallet, branch) in its database
' table when the box is validated, and shows the matching description in the label beside it or
' keeps focus in the box with an error icon. Every lookup runs in the same order: stop if the text
' equals Variaveis.txt_DescCampo, open a client-cursor ADODB recordset on ConexaoBd.CnBanco
' through Abrir_RecordSet, test RecordCount, set the label and call Provider_Erro, then close the
' recordset. Search buttons, and the key stored in Variaveis.Cd_Campo_Pesq, write a caller name
' into the shared Variaveis.frm_Nome before Centra_Pesquisa opens a search form. Three combo boxes
' send TAB after a choice, and a grid menu opens a search for the selected row's contract.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits Form

    '    Contrato.

    Private Sub txt_Contrato_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contrato.Validating
        Try
            ' The Variaveis.txt_DescCampo check comes first. When the box holds exactly that text,
            ' no query runs and neither lbl_Contrato nor the error icon is touched.
            If txt_Contrato.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Only text that IsNumeric accepts reaches the SQL, where it is pasted into the WHERE
            ' clause as typed. Empty or non-numeric text takes the Else branch, and validation
            ' passes.
            If IsNumeric(txt_Contrato.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contrato."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' holds the UI thread.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows. A
                    ' server-side forward-only cursor can report -1, and a miss would then fall
                    ' into the Else branch instead of the error.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' X_ATIVO = 1 limits the match to active contracts, so a code that exists only
                    ' as an inactive contract still gets the no-record error. Typing 42 gives
                    ' WHERE (CD_CONTRATO = 42) AND (X_ATIVO = 1).
                    Sql = "SELECT DS_ENTIDADE, DT_INICIO, DT_FIM FROM DBO.SEL_CONTRATOS_GESTAO WHERE (CD_CONTRATO = " & txt_Contrato.Text & ") AND (X_ATIVO = 1)"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Setting Cancel in a Validating handler keeps focus in txt_Contrato.
                        ' Focus stays until the box holds a matching code, the skip text or
                        ' non-numeric text.
                        e.Cancel = True
                    Else
                        ' Only DS_ENTIDADE from the first row is read. If that column is Null,
                        ' assigning it to Text throws, and the Catch reports the error without
                        ' setting e.Cancel.
                        lbl_Contrato.Text = .Fields.Item("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                ' For non-numeric text the description is blanked and Provider_Erro gets an empty
                ' message, the same call made after a successful match.
                lbl_Contrato.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' The handler name from reflection is appended, so the report ends with, for example,
            ' "Natureza do Evento: txt_Contrato_Validating".
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Contrato_Click(sender As Object, e As EventArgs) Handles btn_Contrato.Click
        Try
            ' Variaveis.frm_Nome is shared state and is set before Centra_Pesquisa runs. This
            ' button, the branch button and the linked-contract menu store the plain form name;
            ' the other buttons add a suffix.
            Variaveis.frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqContratos_Gestao, "frm_Contratos_Gestao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '    Grupo.

    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Código do Grupo de Entidades.", 1)
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq runs the same code as clicking
            ' btn_Grupo. The KeyEventArgs is passed where EventArgs is expected, and
            ' btn_Grupo_Click never reads it.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it. This box goes
        ' through Letras, while the other code boxes except txt_OBS go through Numeros or
        ' NumerosP.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Grupo.Validating
        Try
            ' Group lookup follows the same skip, cursor and cancel rules as the contract field,
            ' but without an active-row filter.
            If txt_Grupo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Typing 7 gives WHERE CD_GRUPO = 7. CD_GRUPO is selected, but only DS_GRUPO
                    ' is read for the label.
                    Sql = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_ENTIDADES_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Keeps focus in txt_Grupo while the code has no row in
                        ' TBL_ENTIDADES_GRUPO.
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields.Item("DS_GRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Grupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Grupo.Click
        Try
            ' The "_Grupos" suffix gives Variaveis.frm_Nome a value that differs from the other
            ' buttons opening the same frm_PesqPadrao. When Me.Name is the class name, the value
            ' is "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Grupos".
            Variaveis.frm_Nome = Me.Name + "_Grupos"

            ' The second argument names the registry whose rows frm_PesqPadrao is asked to list;
            ' each button that opens frm_PesqPadrao passes a different one.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '    Melhor Dia para o Vencimento.

    Private Sub txt_NrMelhor_Dia_GotFocus(sender As Object, e As EventArgs) Handles txt_NrMelhor_Dia.GotFocus
        ComFocus(Me, txt_NrMelhor_Dia, "Melhor dia para Vencimento das Duplicatas.", 0)
    End Sub

    Private Sub txt_NrMelhor_Dia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrMelhor_Dia.KeyPress
        ' AscW turns the key into its character code and Numeros maps that code. ChrW then turns
        ' the result back into the character the box receives.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_NrMelhor_Dia_LostFocus(sender As Object, e As EventArgs) Handles txt_NrMelhor_Dia.LostFocus
        SemFocus(Me, txt_NrMelhor_Dia, 1)
    End Sub

    '    Origem do Cliente.

    Private Sub txt_Origem_GotFocus(sender As Object, e As EventArgs) Handles txt_Origem.GotFocus
        ComFocus(Me, txt_Origem, "Código da Origem do Cliente.", 1)
    End Sub

    Private Sub txt_Origem_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Origem.KeyDown
        ' There is no Try here. btn_Origem_Click catches its own errors and reports them under its
        ' own method name.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btn_Origem_Click(sender, e)
        End If
    End Sub

    Private Sub txt_Origem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Origem.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Origem_LostFocus(sender As Object, e As EventArgs) Handles txt_Origem.LostFocus
        SemFocus(Me, txt_Origem, 1)
    End Sub

    Private Sub txt_Origem_Validating(sender As Object, e As CancelEventArgs) Handles txt_Origem.Validating
        Try
            ' The origin lookup differs from the group lookup only in its table, status text and
            ' error message.
            If txt_Origem.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Origem.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Origem."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' CD_ORIGEM is selected alongside DS_ORIGEM, but only the description is
                    ' shown.
                    Sql = "SELECT CD_ORIGEM, DS_ORIGEM FROM DBO.TBL_ENTIDADES_ORIGENS WHERE CD_ORIGEM = " & txt_Origem.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "Nenhuma Origem com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown origin code keeps focus in txt_Origem until it is corrected.
                        e.Cancel = True
                    Else
                        lbl_Origem.Text = .Fields.Item("DS_ORIGEM").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Origem.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Origem_Click(sender As Object, e As EventArgs) Handles btn_Origem.Click
        Try
            ' The "_Origem" suffix separates this caller from the group, payment form and wallet
            ' buttons in the shared variable.
            Variaveis.frm_Nome = Me.Name + "_Origem"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Origem", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '    Observações Padrão para a Nota Fiscal.

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ' This free-text box has no Validating or KeyDown handler, so nothing typed here is
        ' checked against the database or opens a search.
        ComFocus(Me, txt_OBS, "Observações Padrão para Nota Fiscal.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBS.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    '    Forma de Pagamento Entidade.

    Private Sub txt_FrPagto_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto_Entidade.GotFocus
        ComFocus(Me, txt_FrPagto_Entidade, "Código da Forma de Pagamento Entidade.", 1)
    End Sub

    Private Sub txt_FrPagto_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto_Entidade.LostFocus
        SemFocus(Me, txt_FrPagto_Entidade, 1)
    End Sub

    Private Sub txt_FrPagto_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto_Entidade.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' Routes the search key to the button handler, so the key and the click take one
                ' path.
                btn_FrPagto_Entidade_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto_Entidade.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto_Entidade.Validating
        Try
            If txt_FrPagto_Entidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto_Entidade.Text) Then
                ' Payment-form lookup: same sequence as the other code boxes, against
                ' TBL_FINANCEIRO_FORMAS_PAGAMENTO.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento Entidade."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only DS_FORMA_PAGAMENTO is selected, which is all the label needs.
                    Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto_Entidade.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A code with no payment-form row keeps focus here.
                        e.Cancel = True
                    Else
                        lbl_FrPagto_Entidade.Text = .Fields.Item("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_FrPagto_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Entidade_Click(sender As Object, e As EventArgs) Handles btn_FrPagto_Entidade.Click
        Try

            ' The "_FrPagto_Entidade" suffix marks this field as the caller of the shared search
            ' form.
            Variaveis.frm_Nome = Me.Name + "_FrPagto_Entidade"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '    Carteira Entidade.

    Private Sub txt_Carteira_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira_Entidade.GotFocus
        ComFocus(Me, txt_Carteira_Entidade, "Código da Carteira Entidade.", 1)
    End Sub

    Private Sub txt_Carteira_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira_Entidade.LostFocus
        SemFocus(Me, txt_Carteira_Entidade, 1)
    End Sub

    Private Sub txt_Carteira_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira_Entidade.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' Same search-key routing as the other code boxes.
                btn_Carteira_Entidade_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira_Entidade.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira_Entidade.Validating
        Try
            If txt_Carteira_Entidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira_Entidade.Text) Then
                ' Wallet lookup: same sequence, against TBL_FINANCEIRO_CARTEIRA.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira Entidade."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' For example, typing 5 gives WHERE CD_CARTEIRA = 5.
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira_Entidade.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Keeps focus in txt_Carteira_Entidade when no wallet has the code.
                        e.Cancel = True
                    Else
                        lbl_Carteira_Entidade.Text = .Fields.Item("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Carteira_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Carteira_Entidade.Click
        Try
            ' The "_Carteira_Entidade" suffix marks this field as the caller.
            Variaveis.frm_Nome = Me.Name + "_Carteira_Entidade"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub mnu_Visualizar_Contrato_Vinculado_Click(sender As Object, e As EventArgs) Handles mnu_Visualizar_Contrato_Vinculado.Click
        ' Leaves at once when the grid has no rows, before CurrentRow is read.
        If dgv_Contratos.RowCount <= 0 Then Exit Sub

        Dim vCd_Contrato As Long = 0

        ' IsNumeric is False for an empty or DBNull cell, so such a row keeps vCd_Contrato at 0
        ' and shows the warning. A cell holding 15 sets it to 15 and opens the search.
        If IsNumeric(dgv_Contratos.CurrentRow.Cells("CD_CONTRATO").Value) Then
            vCd_Contrato = dgv_Contratos.CurrentRow.Cells("CD_CONTRATO").Value
        End If

        If vCd_Contrato > 0 Then
            ' Centra_Pesquisa receives no contract code; the only value set before it here is
            ' Variaveis.frm_Nome.
            Variaveis.frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqContratos_Gestao_NF_Vinculadas, "", False, False)
        Else
            ' Zero and negative codes land here as well as non-numeric cells.
            MsgBox("OPÇÃO VALIDA SOMENTE PARA VALORES FIXOS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        End If

    End Sub

    Private Sub cmb_Forma_Faturamento_DropDownClosed(sender As Object, e As EventArgs) Handles cmb_Forma_Faturamento.DropDownClosed
        ' Sending TAB moves focus to the next control in tab order once the list closes, whether
        ' or not the selection changed.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_Forma_Faturamento_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Forma_Faturamento.SelectedValueChanged
        ' SelectedValueChanged also fires when the value is set from code or while the list is
        ' open, so TAB is sent only for a change made in the focused, closed box.
        If cmb_Forma_Faturamento.Focused AndAlso Not cmb_Forma_Faturamento.DroppedDown Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_Metodo_Agrupamento_DropDownClosed(sender As Object, e As EventArgs) Handles cmb_Metodo_Agrupamento.DropDownClosed
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_Metodo_Agrupamento_SelectedValueChanger(Sender As Object, e As EventArgs) Handles cmb_Metodo_Agrupamento.SelectedValueChanged
        ' Same guard as cmb_Forma_Faturamento: TAB is sent only for a change made while the box
        ' has focus and its list is closed.
        If cmb_Metodo_Agrupamento.Focused AndAlso Not cmb_Metodo_Agrupamento.DroppedDown Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmbOrigemServico_DropDownClosed(sender As Object, e As EventArgs) Handles cmbOrigemServico.DropDownClosed
        ' Same close-then-TAB step as the other two combo boxes.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmbOrigemServico_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbOrigemServico.SelectedValueChanged
        ' Same focus and closed-list guard, for the service origin combo box.
        If cmbOrigemServico.Focused AndAlso Not cmbOrigemServico.DroppedDown Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' Stores the plain form name, like the contract button, with no suffix.
            Variaveis.frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' This box filters through NumerosP instead of Numeros, with the same AscW and ChrW round
        ' trip.
        e.KeyChar = ChrW(NumerosP(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try

            ' Empty text is handled before the skip-text check. The label is cleared and
            ' validation passes, with no query and no Provider_Erro call.
            If txt_Filial.Text = "" Then
                lbl_Filiais.Text = ""

                Exit Sub
            ElseIf txt_Filial.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The branch must also belong to the company in Variaveis.Codigo_Empresa. Code
                    ' 3 matches only the row where CD_FILIAL = 3 and CD_EMPRESA equals that value;
                    ' the same code under another company gets the error.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Keeps focus in txt_Filial while the code has no branch in the current
                        ' company.
                        e.Cancel = True

                    Else
                        lbl_Filiais.Text = .Fields.Item("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric text blanks lbl_Filiais. Unlike the other fields, this branch makes
                ' no Provider_Erro call, so an icon left by an earlier lookup stays as it was.
                lbl_Filiais.Text = ""
            End If

        Catch ex As Exception
            ' Errors from the query or from a Null DS_FILIAL are reported with this handler's
            ' name, and focus may still leave the box.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
