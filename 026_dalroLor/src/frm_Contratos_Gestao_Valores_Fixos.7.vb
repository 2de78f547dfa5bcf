' The form validates service and seller codes against the database, opens lookup and registration
' forms, starts reports, and recomputes unit and converted currency values. A service code is
' first looked up as a contracted service through _contratosServico, using both the service and
' the contract codes. When nothing comes back, it falls back to a branch-filtered query on
' TBL_MATERIAIS. Several handlers set shared variables such as frm_Nome, frm_Chamou and
' Codigo_Pesquisado before opening another form. The currency routines do nothing while
' estaPesquisando is set.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios.Faturamento.Contratos

Partial Public Class frm_Contratos_Gestao_Valores_Fixos
    Inherits System.Windows.Forms.Form

    Private Sub txt_Servico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Servico.Validating

        Try

            ' When the text equals txt_DescCampo the handler exits without querying, so the
            ' description, unit price and error mark stay as they were.
            If txt_Servico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Servico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviço."

                ' DoEvents lets the status text repaint before the blocking lookup runs.
                Application.DoEvents()

                Dim sSQL As String

                ' The contract-specific lookup runs only when the contract box holds a number.
                ' Otherwise material is Nothing and the general material query below is used; for
                ' example, service 15 with an empty contract box goes straight to TBL_MATERIAIS.
                Dim material = If(IsNumeric(txt_Contrato.Text), _contratosServico.BuscarServicoContratado(CType(txt_Servico.Text, Integer), CType(txt_Contrato.Text, Integer)), Nothing)
                If material IsNot Nothing Then
                    With material
                        lbl_Servico.Text = CType(.Descricao, String)
                        txt_VlUnitario.Text = CType(.ValorVenda, String)
                        Formata_Campos()
                        ' Both success paths call Provider_Erro without a message, while the
                        ' not-found path passes one.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico)
                    End With
                Else
                    Dim bd As New ADODB.Recordset
                    With bd
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Only rows flagged X_SERVICO = 1 qualify. The branch test accepts an
                        ' empty list, a list equal to the branch, or a semicolon-separated list
                        ' that contains it. For branch 3, the list "1;3" matches the first LIKE,
                        ' "3;5" matches the second and "2;3;4" matches the third.
                        sSQL = String _
                        .Format("SELECT DS_MATERIAL, VL_VENDA " &
                                "FROM DBO.TBL_MATERIAIS " &
                                "WHERE X_SERVICO = 1 AND " &
                                        "CD_MATERIAL = {0} AND " &
                                        "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{1}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{1};%' OR CD_FILIAL_MATERIAL LIKE '%;{1};%')",
                                        txt_Servico.Text,
                                        Codigo_Filial)

                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name,
                                        Me.Name,
                                        0,
                                        bd,
                                        sSQL)
                        sSQL = String.Empty

                        ' The Finally closes the recordset even when reading a field throws; the
                        ' exception then reaches the outer Catch.
                        Try
                        ' The client-side cursor set above is what makes RecordCount an actual
                        ' count here.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Registro com este Código.")
                            lbl_Servico.Text = ""
                        Else
                            ' Only the first returned row is read.
                            lbl_Servico.Text = .Fields("DS_MATERIAL").Value
                            txt_VlUnitario.Text = CType(.Fields("VL_VENDA").Value, String)
                            Formata_Campos()
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Servico)
                        End If
                        Finally
                        Call Fechar_Recordset(bd)
                        End Try
                    End With : bd = Nothing
                End If
            Else
                ' Non-numeric text, including an empty box, blanks the description without any
                ' query and leaves txt_VlUnitario untouched.
                lbl_Servico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Servico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Servico.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome is set to this form's bare name, which tells this search apart from the
            ' seller search that adds "_Vendedor".
            Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Marca_Periodicidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Marca_Periodicidade.Click
        Try
            ' Every period item is checked.
            For i = 0 To clb_Periodo.Items.Count - 1
                clb_Periodo.SetItemChecked(i, True)
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Normal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Normal.Click
        Try
            ' Printing is sent as a simulated keystroke: the description of Cd_Imprimir, wrapped
            ' in braces as SendKeys syntax requires, goes to the active window.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Todos_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Todos.Click
        ' Both report buttons share Relatorio and differ only in the argument: 1 here and 2 for
        ' the selected-items button.
        Relatorio(1)
    End Sub

    Private Sub btn_Imprimir_Selecionados_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Selecionados.Click
        Relatorio(2)
    End Sub

    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Each typed character goes through Numeros as an integer code and back to a character,
        ' and the returned character replaces what was typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the seller search as a button click would,
            ' passing the KeyEventArgs along as the EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendedor_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating

        Try
            ' When lbl_Cod holds no numeric record code, txt_DescCampo is reset to empty, so the
            ' early exit below then fires only for an empty box.
            If IsNumeric(lbl_Cod.Text) = False Then txt_DescCampo = ""
            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."

                Application.DoEvents()

                Dim bd As New ADODB.Recordset
                Dim sSQL As String = ""
                With bd
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The seller must be flagged X_VENDEDOR and must pass the same semicolon-list
                    ' branch test used for services, here on DS_FILIAIS_ACESSO. The text from
                    ' Get_Filtro_Entidade_Filial(Me) is appended after the closing parenthesis.
                    sSQL = ("SELECT DS_ENTIDADE" &
                            " FROM DBO.TBL_ENTIDADES" &
                            " WHERE CD_ENTIDADE = " & txt_Vendedor.Text &
                                 " AND X_VENDEDOR = 1" &
                                 " AND (DS_FILIAIS_ACESSO IS NULL OR" &
                                       " DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR" &
                                       " DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR" &
                                       " DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" &
                                            Get_Filtro_Entidade_Filial(Me))

                    ' Open is retried for as long as Get_DeadLock returns True for the failure.
                    ' When it returns False the loop ends with the recordset unopened, and any
                    ' error from the RecordCount check below goes to the outer Catch.
                    Do While True
                        Try
                            .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                            Exit Do
                        Catch ex As Exception
                            If Not Get_DeadLock(MethodBase.GetCurrentMethod().Name, Me.Name,
                                    ex.Message +
                                    vbNewLine +
                                    "Comando: " +
                                    sSQL) Then Exit Do
                        End Try
                    Loop
                    sSQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.")
                        ' Unlike the service handler, a missing seller sets e.Cancel, so
                        ' validation fails until a valid or non-numeric code is entered.
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor)
                    End If
                    .Close()
                End With : bd = Nothing
            Else
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' Both the search form's caption and the "_Vendedor" suffix on frm_Nome are set before
            ' the shared entity search opens.
            frm_Nome = Me.Name + "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Codigo_Auxiliar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo_Auxiliar.GotFocus
        ComFocus(Me, txt_Codigo_Auxiliar, "Código Auxiliar.", 0)
    End Sub

    Private Sub txt_Codigo_Auxiliar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo_Auxiliar.LostFocus
        SemFocus(Me, txt_Codigo_Auxiliar, 1)
    End Sub

    Private Sub txt_Codigo_Auxiliar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo_Auxiliar.KeyPress
        ' Each key goes through Letras with False, and its result replaces the typed character.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub lkb_Servico_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Servico.LinkClicked

        ' frm_Nome, frm_Chamou and Codigo_Pesquisado are set before the service registration
        ' opens. Codigo_Pesquisado keeps its earlier value when the box isn't numeric.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Servico.Text) Then
            Codigo_Pesquisado = CType(txt_Servico.Text, Long)
        End If

        ' The box's current error text is saved so it can be put back if the code comes back
        ' unchanged.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Servico))

        CentraMDIFilho_Modal(frm_Servicos)
        ' After the registration call returns, an unchanged code gets its saved error restored. A
        ' numeric code is revalidated by calling the handler directly with a fresh
        ' CancelEventArgs, whose Cancel is not inspected, and focus returns to the box.
        If txt_Servico.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, txt_Provider)
        ElseIf IsNumeric(txt_Servico.Text) Then
            txt_Servico_Validating(Me, New System.ComponentModel.CancelEventArgs)
            txt_Servico.Focus()
        End If
    End Sub

    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Vendedor.Text) Then
            Codigo_Pesquisado = CType(txt_Vendedor.Text, Long)
        End If

        ' The seller and contract links open their forms through CentraMDIFilho and do not
        ' revalidate afterwards.
        CentraMDIFilho(frm_Principal, frm_Vendedor)
    End Sub

    Private Sub lkb_Contrato_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Contrato.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Contrato.Text) Then
            Codigo_Pesquisado = CType(txt_Contrato.Text, Long)
        End If

        CentraMDIFilho(frm_Principal, frm_Contratos_Gestao)
    End Sub

    Private Sub DescontoBonificaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescontoBonificaçãoToolStripMenuItem.Click

        ' With no numeric record code, the form first tries Gravar(False) and opens the discount
        ' form only if that produced a code. With a record loaded, a user with X_ALTERAR while
        ' btn_Editar is disabled is asked whether to save, and either answer continues.
        If Not IsNumeric(lbl_Cod.Text) Then

            Gravar(False)

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

        ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(False)
        End If

        frm_Chamou = Me.Name
        Centra_Detalhamento(frmContratosGestaoDescontoBonificacao)
    End Sub

    Private Function RealizarProcessoConversaoMoedaReversa(codigoMoeda As String)
        'Funçao Reversa
        If Not estaPesquisando Then
            ' Reverse conversion needs the contract check to pass, a non-empty unit price and a
            ' currency code above 1. The unit price is then derived from the converted value, and
            ' both are formatted to numeroCasasDecimais. A code of "1" takes the Else branch. And
            ' evaluates all three conditions.
            If ControlarBloqueioValorConvertidoContrato(codigoMoeda, txt_Contrato.Text) And txt_VlUnitario.Text <> "" And ToInteger(codigoMoeda) > 1 Then
                Label11.Text = BuscarDescricaoMoeda(codigoMoeda)
                txt_VlUnitario.Text = ConverterValorCasasDecimais(numeroCasasDecimais, CalcularConversaoMoedaReversa(codigoMoeda, txtValorConvertido.Text))
                txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, txtValorConvertido.Text)

            Else
                ' Otherwise the converted field and Label9 are disabled, the currency label is
                ' cleared and the converted value becomes zero in the configured decimal format.
                txtValorConvertido.Enabled = False
                Label9.Enabled = False
                Label11.Text = ""
                txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, 0)
            End If
        End If
    End Function

    Private Function RealizarProcessoConversaoMoeda(codigoMoeda As String)
        ' Conversao em Moeda
        If Not estaPesquisando Then
            ' The forward path checks that the contract text is non-empty instead of the unit
            ' price, and computes the converted value from the unit price, passing True.
            If ControlarBloqueioValorConvertidoContrato(codigoMoeda, txt_Contrato.Text) And txt_Contrato.Text <> "" And ToInteger(codigoMoeda) > 1 And Not estaPesquisando Then
                Label11.Text = BuscarDescricaoMoeda(codigoMoeda)
                txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, CalcularConversaoMoeda(codigoMoeda, txt_VlUnitario.Text, True))
            Else
                txtValorConvertido.Enabled = False
                Label9.Enabled = False
                Label11.Text = ""
                txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, 0)

            End If
            ' The unit price is reformatted in both branches, including when no conversion took
            ' place.
            txt_VlUnitario.Text = ConverterValorCasasDecimais(numeroCasasDecimais, txt_VlUnitario.Text)
        End If
    End Function

    Private Sub txt_VlUnitario_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.TextChanged
        ' Both value boxes set validaDigitacao to True on any text change, including changes made
        ' by the conversion routines; nothing in this class sets it back.
        validaDigitacao = True
    End Sub

    Private Sub txtValorConvertido_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorConvertido.TextChanged
        validaDigitacao = True
    End Sub

    Private Function ControlarUsoCampoValorConvertido()
        ' The contract's default currency decides the label. This routine only disables the field
        ' and Label9 and never enables them.
        Dim idMoeda = BuscarMoedaPadrao(txt_Contrato.Text)

        If ControlarBloqueioValorConvertidoContrato(idMoeda, txt_Contrato.Text) Then
            Label11.Text = BuscarDescricaoMoeda(idMoeda)
        Else
            txtValorConvertido.Enabled = False
            Label9.Enabled = False
            Label11.Text = ""
        End If
    End Function
End Class
