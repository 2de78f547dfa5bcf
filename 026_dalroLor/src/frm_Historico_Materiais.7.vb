' Partial code for the materials history form: keyboard dispatch, load and shown setup, and the
' company, branch and entity code fields with their lookups. Function keys reach the form's
' KeyDown handler, which runs the query for whichever history tab is selected, prints or closes.
' The toolbar buttons send those same keys with SendKeys, so mouse and keyboard share one path.
' Each code field filters typed characters, opens its search form on the search key and, on
' Validating, looks the code up through an ADODB recordset on CnBanco to fill its description
' label. Shared globals such as frm_Nome, frm_Chamou, Codigo_Empresa and Codigo_Pesquisado carry
' context to and from other forms.
Imports System.ComponentModel
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

#Region "KeyDown"

    ''' <summary>
    ''' Central shortcut handler. Each branch checks Shift = False, so Shift plus the same key does
    ''' nothing here. Every branch sets e.Handled = False, which leaves the key unhandled for any
    ''' later handler.
    ''' </summary>
    Private Sub frm_Historico_Materiais_Financeiros_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' The query is chosen by matching the selected tab's caption text exactly. There
                ' is no Case Else, so a tab whose Text matches none of these strings makes the
                ' search key do nothing.
                Select Case tab_Historico.SelectedTab.Text
                    Case "Compras"
                        Get_Compras()
                    Case "Cotações"
                        Get_Cotacao()
                    Case "Transferências"

                    Case "Solicitações"
                        Get_Solicitacao()
                    Case "Vendas"
                        Get_Vendas()
                    Case "Outras NF"
                        Get_Notas_Emitidas()
                    Case "Orçamentos"
                        Get_Orcamentos()
                    Case "Produtos"
                        Produtos_Ultima_Venda()
                    Case "Requisições"
                        Get_Requisicao()
                    Case "Pedidos"
                        Get_Pedidos()
                    Case "Pré-Venda"
                        Get_Pre_Venda()
                    Case "PDV / Cupom Fiscal"
                        Get_PDV()
                    Case "Ordens de Compra"
                        Get_Ordem_Compra()
                    Case "Ordem Prod. Produzidos"
                        Get_Ordem_Producao_Produzido()
                    Case "Ordem Prod. Consumo"
                        Get_Ordem_Producao_Consumo()
                    Case "Ordem de Serviço"
                        Get_Ordem_Servico()
                    Case "Histórico Vl. Venda"
                        Get_Historico_Vl_Venda()
                    Case "Contagem de Estoque"
                        GetContagemEstoque()
                    Case "Lotes"
                        ObterEstoqueLotes()
                End Select
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "", "")
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            ' Every handler in the form reports errors the same way. The exception message is
            ' joined with the current method's name, found by reflection, and passed with the form
            ' name to Trata_Erros. Exceptions are therefore never rethrown.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "KeyPress"

    Private Sub frm_Historico_Materiais_Financeiros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Load"

    Private Sub frm_Historico_Materiais_Financeiros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Setup runs in sequence inside one Try. If any earlier step throws, the repository
            ' fields below are never assigned, and later code that uses them would find them
            ' unset.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            ' Both repositories are built from whatever RepositorioBaseEmpresarial.ObterInstancia
            ' returns.
            _materialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _filialRepositorio = New FilialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Empresa"

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        Try
            Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        Try
            Call SemFocus(Me, txt_Empresa, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The typed character is replaced by the character whose code NumerosP returns for the
        ' original code, so the rule for what this field accepts lives entirely in NumerosP. The
        ' Filial and Entidade fields use the same filter.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' The field search key behaves exactly like clicking the lookup button beside the
            ' field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating
        Try
            ' When the text equals txt_DescCampo, validation is skipped entirely, and the label
            ' and error indicator keep their current state.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text triggers a lookup. Empty or non-numeric text, for example "" or
            ' "abc", clears the label and the error mark without cancelling, so focus can still
            ' leave the field.
            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' DoEvents lets the status bar repaint the waiting message before the synchronous
                ' query blocks the UI thread.
                Application.DoEvents()
                Dim TbTemp As New ADODB.Recordset
                With TbTemp
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO's RecordCount return the real row count. The
                    ' zero check below relies on that, because a server-side forward-only cursor
                    ' reports -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim Sql = $"SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = {txt_Empresa.Text}"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the field until a code that exists
                        ' is entered.
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed before the reference is dropped, on both the found
                    ' and the not-found paths.
                    .Close()
                End With
                TbTemp = Nothing
            Else
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome is set to this form's name before the company search form opens, so the
            ' shared value is already in place when that form starts.
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Filial"

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Try
            Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Try
            Call SemFocus(Me, txt_Filial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim TbTemp As New ADODB.Recordset
                With TbTemp
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The branch code is checked together with the shared Codigo_Empresa. For
                    ' example, branch 3 that exists only under company 1 is rejected while
                    ' Codigo_Empresa is 2, so the company must be settled first.
                    Dim Sql As String = "SELECT DS_FILIAL " &
                                        "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                                        "WHERE CD_FILIAL = " & txt_Filial.Text & " AND " &
                                        "CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Sql)
                    Sql = String.Empty
                    ' Same outcome rules as the company lookup: no row cancels validation and
                    ' shows the error, and a match fills lbl_Filial and clears the error.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbTemp = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            ' Same pattern as the company button: frm_Nome is set first, then the branch search
            ' form is centred and shown.
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Entidade"

    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        Try
            Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        Try
            Call SemFocus(Me, txt_Entidade, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' Entity validation follows the same steps as the company field. Text equal to
            ' txt_DescCampo is skipped, and a numeric code is looked up in TBL_ENTIDADES with an
            ' exact match on CD_ENTIDADE.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim TbTemp As New ADODB.Recordset
                With TbTemp
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Sql As String = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Sql)
                    Sql = String.Empty
                    ' No matching entity keeps focus in the field with an error mark. A match
                    ' copies DS_ENTIDADE into lbl_Entidade.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbTemp = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            ' The entity lookup passes "frm_Clientes" as its name argument, so it differs from the
            ' company and branch lookups, which pass "frm_Empresa" and "frm_Filial".
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Carrega_Configuracoes_Formulario already ran in Load and runs again here, followed by the
    ''' branch settings.
    ''' </summary>
    Private Sub frm_Historico_Materiais_Financeiros_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Call Carrega_Configuracoes_Formulario(Me)
            CarregarConfiguracoesFilial()

            ' Only when the shared frm_Chamou is "frm_Materiais" is the product pre-filled from
            ' that form's code and description fields. Any other caller leaves the product fields
            ' as they are.
            Select Case frm_Chamou
                Case "frm_Materiais"
                    txt_Produto.Text = frm_Materiais.txt_Codigo.Text
                    lbl_Produto.Text = frm_Materiais.txt_Material.Text
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' SendKeys needs named keys wrapped in braces, for example "{F5}". The key description
            ' from Busca_Descricao_Tecla is wrapped here so the click goes through the KeyDown
            ' dispatch above.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' The print button reuses the Cd_Imprimir branch of KeyDown, which calls Relatorio.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' The exit button goes through the Cd_Sair branch, which closes the form.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            ' Clearing the form is left entirely to Type_Cast, which receives the whole form.
            Call Type_Cast(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgvContagemEstoque_DoubleClick(sender As Object, e As EventArgs) Handles dgvContagemEstoque.DoubleClick
        Try
            ' The row count check keeps double-clicks on an empty grid from reading CurrentRow.
            If dgvContagemEstoque.RowCount > 0 Then
                ' The first cell of the current row is converted with CLng. A value that cannot be
                ' converted throws, and the Catch below reports it.
                Codigo_Pesquisado = CLng(dgvContagemEstoque.CurrentRow.Cells(0).Value)
                ' Codigo_Pesquisado and frm_Nome are both set before the stock count form is
                ' opened, so the shared values are already in place when it loads.
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Materiais_Contagem_Estoque, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
