' Event handlers for the contract-management form. Print and invoice buttons hand off to Relatorio
' and Gerar_Nota. Other buttons open child screens, or a list of the invoices already issued for
' the shown contract. Link labels open the register of the code typed beside them, first setting
' the shared values frm_Nome, frm_Chamou and Codigo_Pesquisado. Field handlers show hints on focus
' and filter keystrokes. They also check work and city codes against their tables, fill the
' description labels, and flag errors on the main form's ErrorProvider; a failed lookup cancels
' Validating so focus stays in the field.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

#Region "Botões"

    ''' <summary>
    ''' Both print buttons call Relatorio and differ only in the number passed: 3 here, 4 in the
    ''' next handler.
    ''' </summary>
    Private Sub btn_Imprimir_Mod3_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Mod3.Click
        Relatorio(3)
    End Sub

    Private Sub btn_Imprimir_Mod4_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Mod4.Click
        Relatorio(4)
    End Sub

    Private Sub btn_Nota_Click(sender As Object, e As EventArgs) Handles btn_Nota.Click
        Gerar_Nota()
    End Sub

    Private Sub btn_Termos_Aditivos_Click(sender As Object, e As EventArgs) Handles btn_Termos_Aditivos.Click
        Try
            ' Amendments need a contract code, so the button does nothing while lbl_Cod does not
            ' hold a number.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' This opens the default instance of the amendments form, while the hours button below
            ' builds a new instance on each click.
            Call CentraMDIFilho(frm_Principal, frm_Contratos_Gestao_Termos_Aditivos, 1)
        Catch ex As Exception
            ' The error goes to Trata_Erros with the handler's name appended, so the report shows
            ' which event failed and the form stays open.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The contract hours are kept in the time sheet screen of the same name.</summary>
    Private Sub btn_Horas_Contrato_Click(sender As Object, e As EventArgs) Handles btn_Horas_Contrato.Click
        Try
            Call CentraMDIFilho(frm_Principal, New frmTimeSheetHorasContrato, 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The sales invoices generated for this contract (TBL_CONTRATOS_GESTAO_NOTAS), as the contracts'
    ''' invoicing screen lists them for its chosen contract.
    ''' </summary>
    Private Class Pesquisa_Notas_Faturadas_Contrato
        Inherits Pesquisa_Lista
        ''' <summary>
        ''' The contract code is fixed when the search is built and is the only value the query
        ''' binds.
        ''' </summary>
        Private ReadOnly Contrato As Long
        Public Sub New(ByVal Contrato As Long)
            ' The second and third arguments name the invoice-code and client columns that the
            ' query below returns.
            MyBase.New("Notas Faturadas do Contrato", "CD_LANCAMENTO", "DS_CLIENTE")
            Me.Contrato = Contrato
        End Sub
        ''' <summary>
        ''' Valores collects the values for the ? markers in order, and here the single marker takes
        ''' the contract code.
        ''' </summary>
        Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
            Valores.Add(Contrato)
            ' Invoice data comes from SEL_NOTAS_FATURAMENTO through the contract's link rows,
            ' newest first, so a contract with no link rows lists nothing.
            Return "SELECT F.CD_LANCAMENTO, F.NR_DOCUMENTO, F.DT_EMISSAO, F.DS_CLIENTE, F.VL_TOTAL FROM DBO.TBL_CONTRATOS_GESTAO_NOTAS N" &
                   " INNER JOIN DBO.SEL_NOTAS_FATURAMENTO F ON F.CD_LANCAMENTO = N.CD_LANCAMENTO_FATURAMENTO WHERE N.CD_CONTRATO = ? ORDER BY F.DT_EMISSAO DESC"
        End Function
        ''' <summary>
        ''' Picking a row hands nothing back to this form, so the list is only for viewing.
        ''' </summary>
        Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        End Sub
    End Class

    Private Sub btn_NotasFaturadas_Contrato_Click(sender As Object, e As EventArgs) Handles btn_NotasFaturadas_Contrato.Click
        Try
            ' The same guard applies: without a numeric contract code no search opens.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            frm_Nome = Me.Name
            ' A new search object is built on each click, so the list uses whatever contract
            ' lbl_Cod shows at that moment.
            Call Centra_Pesquisa(New Pesquisa_Notas_Faturadas_Contrato(CLng(lbl_Cod.Text)), "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Cadastros dos Campos"

    ''' <summary>Opens the register of a field's code, as the other financial screens' links do.</summary>
    Private Sub Abrir_Cadastro(ByVal Campo As TextBox, ByVal Cadastro As Form)
        ' The caller marker, the caller's name and the code are set before the register screen
        ' opens.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        ' A blank or non-numeric field leaves Codigo_Pesquisado untouched, so a code left by an
        ' earlier search may still be there.
        If IsNumeric(Campo.Text) Then Codigo_Pesquisado = CLng(Campo.Text)
        Call CentraMDIFilho(frm_Principal, Cadastro, 0)
    End Sub

    Private Sub lkb_Entidade_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Entidade.LinkClicked
        ' This sets the same shared values as Abrir_Cadastro, but Get_Tela_Padrao chooses the
        ' entity screen instead of a fixed form.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Entidade.Text) Then Codigo_Pesquisado = CLng(txt_Entidade.Text)
        Call Get_Tela_Padrao(0)
    End Sub

    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        Abrir_Cadastro(txt_Carteira, frm_Carteira)
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        Abrir_Cadastro(txt_FrPagto, frm_Forma_Pagamento)
    End Sub

    Private Sub lkb_Servico_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Servico.LinkClicked
        Abrir_Cadastro(txt_Servico, frm_Servicos)
    End Sub

    Private Sub lkb_Indice_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Indice.LinkClicked
        Abrir_Cadastro(txt_Indice, frm_Contratos_Gestao_Indices)
    End Sub

    ''' <summary>The equipment is a material (btn_Equipamento searches frm_Materiais).</summary>
    Private Sub lkb_Equipamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Equipamento.LinkClicked
        Abrir_Cadastro(txt_Equipamento, frm_Materiais)
    End Sub

    Private Sub lkb_tabelaContabil_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_tabelaContabil.LinkClicked
        Abrir_Cadastro(txt_tabelaContabil, frm_Tabela_Contabil)
    End Sub

#End Region

#Region "Campos"

    Private Sub txt_tabelaContabil_GotFocus(sender As Object, e As EventArgs) Handles txt_tabelaContabil.GotFocus
        Call ComFocus(Me, txt_tabelaContabil, "Código da Tabela Contábil.", 1)
    End Sub

    Private Sub txt_NrContrato_GotFocus(sender As Object, e As EventArgs) Handles txt_NrContrato.GotFocus
        Call ComFocus(Me, txt_NrContrato, "Número do Contrato.", 0)
    End Sub

    Private Sub txt_NrContrato_LostFocus(sender As Object, e As EventArgs) Handles txt_NrContrato.LostFocus
        Call SemFocus(Me, txt_NrContrato, 1)
    End Sub

    Private Sub txt_NrContrato_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrContrato.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Ano_Reajuste_GotFocus(sender As Object, e As EventArgs) Handles txt_Ano_Reajuste.GotFocus
        Call ComFocus(Me, txt_Ano_Reajuste, "Ano do Reajuste.", 0)
    End Sub

    Private Sub txt_Ano_Reajuste_LostFocus(sender As Object, e As EventArgs) Handles txt_Ano_Reajuste.LostFocus
        Call SemFocus(Me, txt_Ano_Reajuste, 1)
    End Sub

    Private Sub txt_Ano_Reajuste_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ano_Reajuste.KeyPress, txt_Obra.KeyPress
        ' This handler serves both the year and the work fields: the character code goes through
        ' Numeros, and its result replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Obra.GotFocus
        Call ComFocus(Me, txt_Obra, "Código da Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Obra.LostFocus
        Call SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
        ' Cd_Campo_Pesq holds the configured search key, and pressing it in the field acts like
        ' clicking the search button.
        If e.KeyCode = Cd_Campo_Pesq Then btn_Obra_Click(sender, e)
    End Sub

    Private Sub txt_Obra_Validating(sender As Object, e As CancelEventArgs) Handles txt_Obra.Validating
        Try
            ' When the text equals the shared txt_DescCampo, the lookup is skipped and the label
            ' and error icon are left as they are.
            If txt_Obra.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Obra.Text) Then
                ' Busca_Valor_Parametros gives Nothing when no work has the code; for example,
                ' code 57 with no TBL_OBRAS row shows the error and keeps focus.
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = ?", CLng(txt_Obra.Text))
                If Descricao Is Nothing Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Obra.Text = CStr(Descricao)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An empty or non-numeric field is accepted: the label is cleared and any error
                ' icon is removed.
                lbl_Obra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
        Try
            ' Only this search gives frm_Nome the _Obras suffix; the other searches on this form
            ' pass Me.Name alone.
            frm_Nome = Me.Name & "_Obras"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The city where the service is rendered; it starts as the entity's city (txt_Entidade_Validating).
    ''' </summary>
    Private Sub txtCodigoCidade_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigoCidade.Validating
        Try
            If txtCodigoCidade.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txtCodigoCidade.Text) Then
                ' EOF on the freshly opened recordset means no city has the code.
                Dim Rs = Executar_Consulta("SELECT DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = ?", CLng(txtCodigoCidade.Text))
                If Rs.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtCodigoCidade, "Nenhuma Cidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The label joins city and state with a slash, for example CITY/UF.
                    lblCidade.Text = Rs.Fields("DS_CIDADE").Value & "/" & Rs.Fields("DS_UF").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txtCodigoCidade, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed once either branch has filled the label or flagged the
                ' error.
                Rs.Close()
            Else
                lblCidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtCodigoCidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCodigoCidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigoCidade.KeyDown
        ' Pressing the search key in the city code runs the city search below.
        If e.KeyCode = Cd_Campo_Pesq Then btnServico_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The search button beside the city code (btnServico sits with txtCodigoCidade and lblCidade).
    ''' </summary>
    Private Sub btnServico_Click(sender As Object, e As EventArgs) Handles btnServico.Click
        Try
            ' The flag is reset first, so a pick left over from an earlier search is not mistaken
            ' for this one.
            SelecionouRegistroPesquisa = False
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidades", False, False)
            ' The flag is read after Centra_Pesquisa returns, and the field is filled only when
            ' the search reports a pick with a positive code.
            If SelecionouRegistroPesquisa AndAlso Codigo_Pesquisado > 0 Then
                txtCodigoCidade.Text = Codigo_Pesquisado
                ' Validating is called directly to fill the label; because it gets a fresh
                ' CancelEventArgs, a failed lookup shows the error icon but does not hold focus.
                Call txtCodigoCidade_Validating(txtCodigoCidade, New CancelEventArgs)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
