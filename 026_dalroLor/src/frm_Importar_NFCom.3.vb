' Event handlers for a Windows Forms form whose text boxes take lookup codes and a 44-character
' NFCom key. Each code box follows the same cycle. GotFocus calls ComFocus with a prompt, and
' LostFocus calls SemFocus. KeyPress runs each typed character through Numeros. KeyDown calls the
' matching button handler when the key equals Cd_Campo_Pesq. Validating resolves the typed code
' through BuscaNomePesquisaSecundaria against a table or view, passing the paired label.
' Validating skips the lookup when the text equals the shared txt_DescCampo value, and sends any
' exception to Trata_Erros. Two Validating handlers move focus to a fixed next box in a Finally
' block.
Imports nMivorio.Sped
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Importar_NFCom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the typed item-type code against TBL_MATERIAIS_TIPO_ITEM. It is the only lookup in
    ''' this form that passes True as the last argument of BuscaNomePesquisaSecundaria.
    ''' </summary>
    Private Sub txt_Tipo_Item_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Item.Validating
        Try
            ' When the box holds exactly the txt_DescCampo value, the jump to Sair skips both the
            ' status message and the lookup. Sair sits inside the Try, so the handler ends without
            ' error and without touching the label.
            If txt_Tipo_Item.Text = txt_DescCampo Then GoTo Sair

            ' The status text is set before the lookup, so the wait message is visible while
            ' BuscaNomePesquisaSecundaria runs.
            AtualizarStatusProcessamento("Aguarde... Pesquisando Tipo de Item.")

            ' The arguments are: the typed code, the source table, the label and text box the
            ' lookup works with, the description column, the code column, and an empty filter. The
            ' two flags follow; their meaning lives in BuscaNomePesquisaSecundaria.
            BuscaNomePesquisaSecundaria(txt_Tipo_Item.Text, "TBL_MATERIAIS_TIPO_ITEM", lbl_Tipo_Item, txt_Tipo_Item, "DS_TIPOITEM", "CD_TIPOITEM", "", True, True)
Sair:
        Catch ex As Exception
            ' GetCurrentMethod is evaluated inside this handler, so the report reads "Natureza do
            ' Evento: txt_Tipo_Item_Validating" after the exception message. The form's Name is
            ' also passed. Every Catch in this form builds its report the same way.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub
    Private Sub txt_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, 1)
    End Sub
    Private Sub txt_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' The character code is passed as an Int32 to Numeros, and whatever it returns is
        ' converted back to a Char and replaces the key. The typed key is therefore whatever
        ' Numeros decides, not necessarily the one pressed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_SubGrupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        ' The KeyEventArgs is passed where the button handler expects EventArgs. Pressing the
        ' Cd_Campo_Pesq key thus behaves like clicking btn_SubGrupo.
        If e.KeyCode = Cd_Campo_Pesq Then btn_SubGrupo_Click(sender, e)
    End Sub
    Private Sub txt_SubGrupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            If txt_SubGrupo.Text = txt_DescCampo Then GoTo Sair

            AtualizarStatusProcessamento("Aguarde... Pesquisando Sub-Grupo.")

            ' The sub-group lookup passes True and then False as its flags, where the item-type
            ' lookup passes True and True.
            BuscaNomePesquisaSecundaria(txt_SubGrupo.Text, "TBL_MATERIAIS_SUBGRUPO", lbl_SubGrupo, txt_SubGrupo, "DS_SUBGRUPO", "CD_SUBGRUPO", "", True, False)
Sair:
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Ordem_Compra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ordem_Compra.GotFocus
        ComFocus(Me, txt_Ordem_Compra, "Código da Ordem de Compra.", 1)
    End Sub
    Private Sub txt_Ordem_Compra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ordem_Compra.LostFocus
        SemFocus(Me, txt_Ordem_Compra, 1)
    End Sub
    Private Sub txt_Ordem_Compra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ordem_Compra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Ordem_Compra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Ordem_Compra.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Ordem_Compra_Click(sender, e)
    End Sub
    Private Sub txt_Ordem_Compra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Ordem_Compra.Validating
        ' The order-number check lives entirely in ValidarCampoOrdemCompra. Unlike most neighbors,
        ' this handler has no Try/Catch and no txt_DescCampo test of its own.
        ValidarCampoOrdemCompra()
    End Sub
    Private Sub txt_CME_FUF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_FUF.GotFocus
        ' The out-of-state nature field passes 0 as ComFocus's last argument, while its LostFocus
        ' passes 1 to SemFocus.
        ComFocus(Me, txt_CME_FUF, "Código da Natureza Fora da UF.", 0)
    End Sub
    Private Sub txt_CME_FUF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_FUF.LostFocus
        SemFocus(Me, txt_CME_FUF, 1)
    End Sub
    Private Sub txt_CME_FUF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_FUF.KeyDown
        ' This is the only KeyDown handler here wrapped in Try/Catch. An exception from
        ' btn_CME_FUF_Click is reported through Trata_Erros instead of leaving the handler.
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_CME_FUF_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CME_FUF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_FUF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CME_FUF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_FUF.Validating
        Try
            If txt_CME_FUF.Text = txt_DescCampo Then GoTo Sair

            AtualizarStatusProcessamento("Aguarde... Pesquisando Natureza Fora UF.")

            ' Out-of-state and in-state nature codes both come from TBL_CME with the same fixed
            ' filter, CD_TRANSACAO = 2 AND X_FATURAMENTO = 1. Only codes in rows passing that
            ' filter can be resolved.
            BuscaNomePesquisaSecundaria(txt_CME_FUF.Text, "TBL_CME", lbl_CME_FUF, txt_CME_FUF, "DS_CME", "CD_CME", "CD_TRANSACAO = 2 AND X_FATURAMENTO = 1", False, False)
Sair:
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CME_DUF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_DUF.GotFocus
        ComFocus(Me, txt_CME_DUF, "Código da Natureza Dentro da UF.", 0)
    End Sub
    Private Sub txt_CME_DUF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_DUF.LostFocus
        SemFocus(Me, txt_CME_DUF, 1)
    End Sub
    Private Sub txt_CME_DUF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_DUF.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_CME_DUF_Click(sender, e)
    End Sub
    Private Sub txt_CME_DUF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_DUF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CME_DUF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_DUF.Validating
        Try
            If txt_CME_DUF.Text = txt_DescCampo Then GoTo Sair

            AtualizarStatusProcessamento("Aguarde... Pesquisando Natureza Dentro UF.")

            ' Same table, columns, filter and flags as the out-of-state lookup; only the label and
            ' text box differ.
            BuscaNomePesquisaSecundaria(txt_CME_DUF.Text, "TBL_CME", lbl_CME_DUF, txt_CME_DUF, "DS_CME", "CD_CME", "CD_TRANSACAO = 2 AND X_FATURAMENTO = 1", False, False)
Sair:
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Grade_Tributaria_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grade_Tributaria.GotFocus
        ComFocus(Me, txt_Grade_Tributaria, "Código da Grade Tributária.", 0)
    End Sub
    Private Sub txt_Grade_Tributaria_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grade_Tributaria.LostFocus
        SemFocus(Me, txt_Grade_Tributaria, 1)
    End Sub
    Private Sub txt_Grade_Tributaria_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grade_Tributaria.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Grade_Tributaria_Click(sender, e)
    End Sub
    Private Sub txt_Grade_Tributaria_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grade_Tributaria.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Grade_Tributaria_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grade_Tributaria.Validating
        Try
            If txt_Grade_Tributaria.Text = txt_DescCampo Then GoTo Sair

            AtualizarStatusProcessamento("Aguarde... Pesquisando Grade Tributária.")

            ' The tax-grid lookup uses no filter, so any code in TBL_GRADE_TRIBUTARIA is a
            ' candidate.
            BuscaNomePesquisaSecundaria(txt_Grade_Tributaria.Text, "TBL_GRADE_TRIBUTARIA", lbl_Grade_Tributaria, txt_Grade_Tributaria, "DS_GRADE", "CD_GRADE", "", False, False)
Sair:
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Contabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.GotFocus
        ComFocus(Me, txt_Conta_Contabil, "Código da Conta Contábil para Crédito.", 1)
    End Sub
    Private Sub txt_Conta_Contabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.LostFocus
        SemFocus(Me, txt_Conta_Contabil, 1)
    End Sub
    Private Sub txt_Conta_Contabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Contabil_Click(sender, e)
    End Sub
    Private Sub txt_Conta_Contabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Conta_Contabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil.Validating
        Try
            If txt_Conta_Contabil.Text = txt_DescCampo Then GoTo Sair

            AtualizarStatusProcessamento("Aguarde... Pesquisando Tabela Contábil.")

            ' The filter is built by string concatenation with the current company code. For
            ' Codigo_Empresa = 3 it becomes "CD_EMPRESA = 3 AND (X_TIPO = 0) AND (X_ATIVO = 1)".
            ' Accounts are limited to that company, X_TIPO 0 and X_ATIVO 1.
            BuscaNomePesquisaSecundaria(txt_Conta_Contabil.Text, "TBL_CONTABIL_PLANO_CONTAS", lbl_Conta_Contabil, txt_Conta_Contabil, "DS_CONTA", "CD_CONTA", "CD_EMPRESA = " & Codigo_Empresa & " AND (X_TIPO = 0) AND (X_ATIVO = 1)", True, False)
Sair:
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus
        ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub
    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub
    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Historico_Click(sender, e)
    End Sub
    Private Sub txt_Historico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try
            If txt_Historico.Text = txt_DescCampo Then GoTo Sair

            AtualizarStatusProcessamento("Aguarde... Pesquisando Histórico Contábil.")

            ' History codes are filtered only by X_ATIVO = 1, with no company restriction.
            BuscaNomePesquisaSecundaria(txt_Historico.Text, "TBL_CONTABIL_HISTORICO", lbl_Historico, txt_Historico, "DS_HISTORICO", "CD_HISTORICO", "X_ATIVO = 1", True, False)
Sair:
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_ObsSped_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBSSped.GotFocus
        ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)
    End Sub
    Private Sub txt_ObsSped_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBSSped.LostFocus
        SemFocus(Me, txt_OBSSped, 1)
    End Sub
    Private Sub txt_ObsSped_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBSSped.KeyPress
        ' The observation box gets the same Numeros key filter as the numeric code boxes, since it
        ' also holds a lookup code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_ObsSped_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBSSped.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_ObsSped_Click(sender, e)
    End Sub
    Private Sub txt_ObsSped_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_OBSSped.Validating
        Try
            If txt_OBSSped.Text = txt_DescCampo Then GoTo Sair

            AtualizarStatusProcessamento("Aguarde... Pesquisando Observação SPED.")

            ' The observation code is resolved against TBL_MENSAGENS with no filter; DS_MENSAGEM
            ' is the description column.
            BuscaNomePesquisaSecundaria(txt_OBSSped.Text, "TBL_MENSAGENS", lbl_OBSSped, txt_OBSSped, "DS_MENSAGEM", "CD_MENSAGEM", "", False, False)
Sair:
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Chave_NFCom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Chave_NFCom.GotFocus
        ComFocus(Me, txt_Chave_NFCom, "Número da Chave da NFCom.", 0)
    End Sub
    Private Sub txt_Chave_NFCom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Chave_NFCom.LostFocus
        SemFocus(Me, txt_Chave_NFCom, 1)
    End Sub
    Private Sub txt_Chave_NFCom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Chave_NFCom.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Chave_NFCom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Chave_NFCom.Validating
        ' Any earlier error icon is cleared first, so neither early exit below leaves a stale
        ' message from a previous attempt.
        Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Chave_NFCom, "", ErrorIconAlignment.MiddleLeft)

        ' Both the txt_DescCampo value and blank or all-space text end validation with no error
        ' shown.
        If txt_Chave_NFCom.Text = txt_DescCampo Then Exit Sub
        If Trim(txt_Chave_NFCom.Text) = "" Then Exit Sub

        ' Length is measured on the untrimmed text, while only the blank test above trims. A
        ' 43-character entry gets the message and the handler exits. e.Cancel is never set, so
        ' focus can still leave the box.
        If Len(txt_Chave_NFCom.Text) <> 44 Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Chave_NFCom, "Número da Chave da NFCom deve conter 44 números.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        ' Reached only for a 44-character entry, which ends with an empty error message.
        Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Chave_NFCom, "", ErrorIconAlignment.MiddleLeft)
    End Sub
    Private Sub txtTabelaContabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txtTabelaContabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTabelaContabil.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            btnTabelaContabil_Click(sender, e)
        End If
    End Sub
    Private Sub txtTabelaContabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTabelaContabil.Validating
        Try
            ' Here GoTo Sair reaches Exit Sub, but that still passes through the Finally below.
            If txtTabelaContabil.Text = txt_DescCampo Then GoTo Sair

            AtualizarStatusProcessamento("Aguarde... Pesquisando Tabela Contábil.")

            BuscaNomePesquisaSecundaria(txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", False, False)
Sair:
            ' Exit Sub inside the Try still runs Finally. Focus therefore moves to txt_SerieNF
            ' whether the lookup was skipped, succeeded or threw.
            Exit Sub
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        Finally
            ' Validation ends by sending focus to txt_SerieNF, which fixes the next field after
            ' the accounting table in every outcome.
            txt_SerieNF.Focus()
        End Try
    End Sub
    Private Sub txtContaGerencial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContaGerencial.GotFocus
        ' This handler and the cost-center ones call helpers qualified by module name (Procedures,
        ' Funcoes, Variaveis); most others in this form use the names unqualified.
        Procedures.ComFocus(Me, Me.txtContaGerencial, "Conta Gerencial", 1)
    End Sub
    Private Sub txtContaGerencial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContaGerencial.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btnContaGerencial_Click(sender, e)
    End Sub
    Private Sub txtContaGerencial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContaGerencial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txtContaGerencial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContaGerencial.LostFocus
        Procedures.SemFocus(Me, Me.txtContaGerencial, 1)
    End Sub
    Private Sub txtContaGerencial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtContaGerencial.Validating
        ' The management-account check is handed entirely to ValidarCampoContaGerencial; like the
        ' order field, no Try or txt_DescCampo test is done here.
        ValidarCampoContaGerencial()
    End Sub
    Private Sub txtCentroCusto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCentroCusto.GotFocus
        Procedures.ComFocus(Me, txtCentroCusto, "Centro de Custo", 1)
    End Sub
    Private Sub txtCentroCusto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCentroCusto.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btnCentroCusto_Click(sender, e)
    End Sub
    Private Sub txtCentroCusto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCentroCusto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txtCentroCusto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCentroCusto.LostFocus
        Procedures.SemFocus(Me, txtCentroCusto, 1)
    End Sub
    Private Sub txtCentroCusto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCentroCusto.Validating
        Try
            If txtCentroCusto.Text = Variaveis.txt_DescCampo Then GoTo Sair

            AtualizarStatusProcessamento("Aguarde... Pesquisando Centro de Custos.")

            ' The lookup reads the view SEL_CUSTOS_CENTRO_CUSTOS rather than a table. The first
            ' flag comes from _configuracoesPadraoSistema.DesdobramentoCustoObrigatorio, so it
            ' follows system configuration instead of being fixed. The interpolated filter for
            ' company 3 reads "CD_EMPRESA = 3 AND X_ATIVO = 1".
            BuscaNomePesquisaSecundaria(txtCentroCusto.Text, "SEL_CUSTOS_CENTRO_CUSTOS", lblCentroCusto, txtCentroCusto, "DS_CENTRO_CUSTO", "CD_CENTRO_CUSTO", $"CD_EMPRESA = {Variaveis.Codigo_Empresa} AND X_ATIVO = 1", _configuracoesPadraoSistema.DesdobramentoCustoObrigatorio, False)

Sair:
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_TipoDoc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.GotFocus
        ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", 1)
    End Sub
    Private Sub txt_TipoDoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TipoDoc.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_TipoDoc_Click(sender, e)
    End Sub
    Private Sub txt_TipoDoc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TipoDoc.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_TipoDoc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.LostFocus
        SemFocus(Me, txt_TipoDoc, 1)
    End Sub
    Private Sub txt_TipoDoc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TipoDoc.Validating
        Try
            If txt_TipoDoc.Text = txt_DescCampo Then GoTo Sair

            AtualizarStatusProcessamento("Aguarde... Pesquisando Tipo de Documento.")

            ' Document types come from the view SEL_TIPO_DOCUMENTOS, limited to active rows of the
            ' current company.
            BuscaNomePesquisaSecundaria(txt_TipoDoc.Text, "SEL_TIPO_DOCUMENTOS", lbl_TipoDoc, txt_TipoDoc, "DS_TIPODOCUMENTO", "CD_TIPODOCUMENTO", $"CD_EMPRESA = {Variaveis.Codigo_Empresa} AND X_ATIVO = 1", True, False)
Sair:
            ' As in the accounting-table handler, this Exit Sub still runs Finally.
            Exit Sub
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        Finally
            ' Focus always moves on to txt_Carteira after document-type validation, including
            ' after an error or a skipped lookup.
            txt_Carteira.Focus()
        End Try
    End Sub
    Private Sub txt_SerieNF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.GotFocus
        Procedures.ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)
    End Sub
    Private Sub txt_SerieNF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_SerieNF_Click(sender, e)
    End Sub
    Private Sub txt_SerieNF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.LostFocus
        Procedures.SemFocus(Me, txt_SerieNF, 1)
    End Sub
    Private Sub txt_SerieNF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_SerieNF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating
        Try
            If txt_SerieNF.Text = txt_DescCampo Then GoTo Sair

            AtualizarStatusProcessamento("Aguarde... Pesquisando Série Nota Fiscal.")

            ' Series codes are restricted to both the current company and the current branch. For
            ' Codigo_Empresa = 3 and Codigo_Filial = 2 the filter is "CD_EMPRESA = 3 AND CD_FILIAL
            ' = 2 AND X_ATIVO = 1". A series from another branch is not found.
            BuscaNomePesquisaSecundaria(txt_SerieNF.Text, "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", lbl_SerieNF, txt_SerieNF, "DS_SERIE", "CD_SERIE", $"CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial} AND X_ATIVO = 1", True, False)
Sair:
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
End Class
