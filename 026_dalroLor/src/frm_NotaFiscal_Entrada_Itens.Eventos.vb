' Event handlers of the entry item form: its buttons, the storeroom and service order code boxes,
' and the value boxes. Each code box follows one pattern: GotFocus and LostFocus call ComFocus and
' SemFocus, KeyPress keeps only digits, and the Cd_Campo_Pesq key opens the lookup window.
' Validating then checks a typed code in the database and writes the description label and
' frm_Principal's error provider, or cancels to keep the focus. The value boxes filter keystrokes
' with NumerosD and call Formata_Campos when validated with changed text. Errors are reported
' through Trata_Erros with the handler's name.
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

#Region "Botões"

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' The button does not delete directly. It sends the keystroke whose name
            ' Busca_Descricao_Tecla returns for Cd_Excluir, so deletion goes through the same path
            ' as that shortcut key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Deletes several items of the entry at once, then reloads the items and their totals.</summary>
    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            ' frm_Nome is set to this form's name before the window opens, as the lookups below
            ' also do.
            frm_Nome = Name
            Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)
            ' After the multiple deletion, the grid, the current item and the totals are reloaded
            ' in that order, and Novo(2) runs last.
            Carrega_Grid_Itens()
            Atualiza_Item()
            Carrega_Totais_Itens()
            Novo(2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The cost breakdown of the saved item (entries: origin 40).</summary>
    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        Try
            ' Without a numeric lbl_ID there is no saved item, so no breakdown is opened.
            If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Tag = 40
            ' The form's Tag and frm_Chamou are set before Centra_Detalhamento opens
            ' frm_Custos_Desdobramentos.
            Variaveis.frm_Chamou = "frm_NotaFiscal_Entrada"
            Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Almoxarifado"

    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            ' The suffix makes frm_Nome differ from the plain form name that the service order
            ' lookup sets.
            frm_Nome = Me.Name & "_Almoxarifado"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Almoxarifado", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 1)
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
        SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' Each keystroke passes through Numeros, which receives the character code and returns the
        ' character to keep.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        ' The lookup key runs the same handler as the button.
        If e.KeyCode = Cd_Campo_Pesq Then btn_Almoxarifado_Click(sender, e)
    End Sub

    ''' <summary>A storeroom of the branch that the user may move.</summary>
    Private Sub txt_Almoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            ' When the text still equals txt_DescCampo and is not empty, the code counts as
            ' already checked and no query runs.
            If txt_Almoxarifado.Text = txt_DescCampo AndAlso txt_Almoxarifado.Text <> "" Then Exit Sub
            ' Empty or non-numeric text is accepted, with the label and error cleared, so the
            ' field can be left blank.
            If IsNumeric(txt_Almoxarifado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                Application.DoEvents()
                ' The storeroom must belong to the current company and branch. A code from another
                ' branch reads as not found.
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = ? AND CD_EMPRESA = ? AND CD_FILIAL = ?", CLng(txt_Almoxarifado.Text), CLng(Codigo_Empresa), CLng(Codigo_Filial))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                ElseIf Not New Usuarios.UsuarioServico(Variaveis.Codigo_Usuario).ValidarPermissaoAlmoxarifado(CInt(txt_Almoxarifado.Text)) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Usuário sem Permissão para este Almoxarifado.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Almoxarifado.Text = Convert.ToString(Rst.Fields("DS_ALMOXARIFADO").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed on every path of the numeric branch.
                Rst.Close()
            Else
                lbl_Almoxarifado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Ordem de Serviço"

    Private Sub btn_Ordem_Servico_Click(sender As Object, e As EventArgs) Handles btn_Ordem_Servico.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Ordem_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Servico.GotFocus
        ComFocus(Me, txt_Ordem_Servico, "Código da Ordem de Serviço.", 1)
    End Sub

    Private Sub txt_Ordem_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Servico.LostFocus
        SemFocus(Me, txt_Ordem_Servico, 1)
    End Sub

    Private Sub txt_Ordem_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ordem_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ordem_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Ordem_Servico.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Ordem_Servico_Click(sender, e)
    End Sub

    ''' <summary>An open service order (status 1): its client and date go to the label.</summary>
    Private Sub txt_Ordem_Servico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Ordem_Servico.Validating
        Try
            ' Same guard as the storeroom box: an unchanged, non-empty code is not looked up
            ' again.
            If txt_Ordem_Servico.Text = txt_DescCampo AndAlso txt_Ordem_Servico.Text <> "" Then Exit Sub
            If IsNumeric(txt_Ordem_Servico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Serviço."
                Application.DoEvents()
                ' Only orders with CD_STATUS 1 are found, with no company or branch filter. An
                ' order in any other status reads as not found.
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_CLIENTE, DT_EMISSAO FROM DBO.SEL_ORDEM_SERVICO WHERE CD_ORDEM = ? AND CD_STATUS = 1", CLng(txt_Ordem_Servico.Text))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The label shows the client and the issue date joined by a space.
                    lbl_Ordem_Servico.Text = Rst.Fields("DS_CLIENTE").Value & " " & Rst.Fields("DT_EMISSAO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                lbl_Ordem_Servico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Valores"

    Private Sub txtQuantidadeReal_GotFocus(sender As Object, e As EventArgs) Handles txtQuantidadeReal.GotFocus
        ComFocus(Me, txtQuantidadeReal, "Quantidade Real Recebida.", 0)
    End Sub

    Private Sub txtQuantidadeReal_LostFocus(sender As Object, e As EventArgs) Handles txtQuantidadeReal.LostFocus
        SemFocus(Me, txtQuantidadeReal, 1)
    End Sub

    Private Sub txtQuantidadeReal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQuantidadeReal.KeyPress
        ' NumerosD receives the box's current text as well as the key, unlike Numeros in the code
        ' boxes.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtQuantidadeReal_Validating(sender As Object, e As CancelEventArgs) Handles txtQuantidadeReal.Validating
        ' Formata_Campos runs only when the text differs from txt_DescCampo. The same rule holds
        ' for the value boxes below.
        If txtQuantidadeReal.Text <> txt_DescCampo Then Formata_Campos()
    End Sub

    Private Sub txt_VlST_Pago_GotFocus(sender As Object, e As EventArgs) Handles txt_VlST_Pago.GotFocus
        ComFocus(Me, txt_VlST_Pago, "Valor do ICMS ST Pago em Guia.", 0)
    End Sub

    Private Sub txt_VlST_Pago_LostFocus(sender As Object, e As EventArgs) Handles txt_VlST_Pago.LostFocus
        SemFocus(Me, txt_VlST_Pago, 1)
    End Sub

    Private Sub txt_VlST_Pago_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlST_Pago.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlST_Pago_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlST_Pago.Validating
        If txt_VlST_Pago.Text <> txt_DescCampo Then Formata_Campos()
    End Sub

    Private Sub txt_VlOutros_Creditos_GotFocus(sender As Object, e As EventArgs) Handles txt_VlOutros_Creditos.GotFocus
        ComFocus(Me, txt_VlOutros_Creditos, "Valor de Outros Créditos.", 0)
    End Sub

    Private Sub txt_VlOutros_Creditos_LostFocus(sender As Object, e As EventArgs) Handles txt_VlOutros_Creditos.LostFocus
        SemFocus(Me, txt_VlOutros_Creditos, 1)
    End Sub

    Private Sub txt_VlOutros_Creditos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlOutros_Creditos.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutros_Creditos_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlOutros_Creditos.Validating
        If txt_VlOutros_Creditos.Text <> txt_DescCampo Then Formata_Campos()
    End Sub

    ''' <summary>
    ''' Same validation rule as the value boxes above.
    ''' </summary>
    Private Sub txt_PrReducaoST_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrReducaoST.Validating
        If txt_PrReducaoST.Text <> txt_DescCampo Then Formata_Campos()
    End Sub

#End Region

End Class
