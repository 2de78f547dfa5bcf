' Event handlers of the management panel form. Loading checks permissions, creates the four panel
' settings objects and their tabs, and then fills the period and company fields with defaults.
' Each filter box limits the keys typed and opens a search form on a key or a button. When the
' user leaves a filter box, Valida_Filtro checks its code against the database and puts the
' description in the matching label, or keeps the focus there on a miss. Searches run through
' Pesquisar from the run button, from a key, or from a tab change once a search has built panels.
' Limpar restores the defaults and removes the panels. Errors in most handlers go to Trata_Erros
' with the handler's name.
Imports System.Reflection.MethodBase

Partial Public Class frm_Painel_Gerencial
    Inherits System.Windows.Forms.Form

#Region "Formulário"

    Private Sub frm_Painel_Gerencial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, nav_Bar)

            Call Carrega_Configuracoes_Formulario(Me)

            ' Every panel shows all of its boxes; the tabs are built from the captions the load
            ' routines compare against.
            painelFaturamento = New Painel_Faturamento With {.X_Clientes = True, .X_Produtos = True, .X_Prazo_AVista = True, .X_Forma_Pgto = True,
                                                             .X_Periodos = True, .X_Estados = True, .X_Cidades = True, .X_Vendedores = True}
            painelFinanceiro = New Painel_Financeiro With {.X_ContasAReceber = True, .X_ContasAPagar = True, .X_PrazoMedioRecebimento = True, .X_PrazoMedioPagamento = True,
                                                           .X_BoletosEmitidos = True, .X_ChequesRecebidos = True, .X_ChequesEmitidos = True}
            painelCompras = New Painel_Compras With {.X_Fornecedor_Mais_Compras = True, .X_Produtos_Mais_Compras = True, .X_Compras_Periodo = True}
            painelEstoque = New Painel_Estoque With {.X_Maior_Estoque = True, .X_Maior_Valor = True}

            ' Criar_Tab and Adicionar_Tab_Ao_Principal run as a pair for each caption, in the
            ' order of this array, and Abas keeps the same captions in the same order.
            For Each Ds_Aba As String In {DS_ABA_FATURAMENTO, DS_ABA_FINANCEIRO, DS_ABA_COMPRAS, DS_ABA_ESTOQUE}
                Call Criar_Tab(Ds_Aba)
                Call Adicionar_Tab_Ao_Principal()
                Abas.Add(Ds_Aba)
            Next

            ' Defaults come last, after the tabs exist; they read the period from the main form's
            ' status bar and query the company and branch names.
            Call Valores_Padrao()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Painel_Gerencial_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The cursor starts on the initial date when the form first appears.
        txt_DtInicial.Focus()
    End Sub

    Private Sub frm_Painel_Gerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Sair / Esc
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                ' Closing exits at once, so the same key is not also tested against Cd_Pesquisar;
                ' with Shift held neither shortcut fires.
                Me.Close()
                Exit Sub
            End If

            ' Pesquisar
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                Call Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Painel_Gerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key typed anywhere on the form is passed to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The period of the status bar, the logged company and branch, and no optional filter.
    ''' </summary>
    Private Sub Valores_Padrao()
        ' Characters 1 to 10 of the status-bar period become the initial date, and the text from
        ' character 14 becomes the final date; characters 11 to 13 are skipped. Mid returns only
        ' what exists, so a length of 24 that runs past the end of a shorter text does not fail.
        txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
        txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

        txt_Empresa.Text = Codigo_Empresa
        txt_Filial.Text = Codigo_Filial
        ' Company and branch default to the logged codes. Busca_Descricao_Filtro binds them to the
        ' '?' marks in order, company first and then branch, and returns an empty description
        ' without querying when a code is not numeric.
        lbl_Empresa.Text = Busca_Descricao_Filtro("SELECT DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = ?", Codigo_Empresa)
        lbl_Filial.Text = Busca_Descricao_Filtro("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = ? AND CD_FILIAL = ?", Codigo_Empresa, Codigo_Filial)

        ' The six optional filters and their labels are emptied, so no filter is left over from an
        ' earlier search.
        For Each Campo As TextBox In {txt_Grupo, txt_SubGrupo, txt_Produto, txt_TipoItem, txt_Serie, txt_Vendedor}
            Campo.Text = ""
        Next
        For Each Rotulo As Label In {lbl_Grupo, lbl_SubGrupo, lbl_Produto, lbl_TipoItem, lbl_Serie, lbl_Vendedor}
            Rotulo.Text = ""
        Next
    End Sub

#End Region

#Region "Botões"

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Call Pesquisar()
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            ' Error icons are cleared before the defaults are written back; then the panels built
            ' by earlier searches are removed.
            frm_Principal.ErrorProvider.Clear()
            Call Valores_Padrao()
            Call Remover_Panels()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pesquisar loads only the selected tab, so a tab reached after a search is loaded with the
    ''' same filters when it has no panel yet.
    ''' </summary>
    Private Sub tab_Principal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tab_Principal.SelectedIndexChanged
        Try
            If tab_Principal.SelectedTab Is Nothing OrElse X_Tem_Panels_Pesquisa() Then Exit Sub
            ' A search runs only if some tab page already holds a control, so before any search
            ' has built panels, switching tabs only changes the page.
            If tab_Principal.TabPages.Cast(Of TabPage)().Any(Function(p) p.Controls.Count > 0) Then Call Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campos Período e Empresa"

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' The typed character is replaced by what Numeros returns for its code. The date fields
        ' share this with the single-code filters, while the list filters use NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            ' An empty date only shows the error icon and lets the focus leave. A text that
            ' Format_Data rejects sets Cancel, so the focus stays until it is corrected.
            If txt_DtInicial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then e.Cancel = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If txt_DtFinal.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then e.Cancel = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

#Region "Filtros de Materiais e Faturamento"

    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' The stock filter reads a single group code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grupo.KeyDown
        ' The search key on the field opens the same search as the button beside it, passing the
        ' key arguments as the button's EventArgs.
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Grupo_Click(sender, e)
    End Sub

    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        ' Only groups marked active are accepted; an inactive code is reported as having no
        ' record.
        Call Valida_Filtro(txt_Grupo, lbl_Grupo, "Grupo", "SELECT DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE CD_GRUPO = ? AND (X_ATIVO = 1)", e)
    End Sub

    Private Sub btn_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Grupo.Click
        Try
            ' frm_Nome is set to this form's name before Centra_Pesquisa opens the search, as in
            ' the other search buttons; the item-type button sets a different value.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_SubGrupo_Click(sender, e)
    End Sub

    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Call Valida_Filtro(txt_SubGrupo, lbl_SubGrupo, "SubGrupo", "SELECT DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = ? AND (X_ATIVO = 1)", e)
    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 1)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Produto_Click(sender, e)
    End Sub

    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        ' Materials are looked up with no active-flag condition, unlike groups and subgroups.
        Call Valida_Filtro(txt_Produto, lbl_Produto, "Material", "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", e)
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            ' Zero is stored first, so a code left from an earlier search is not taken as this
            ' one's choice.
            Codigo_Pesquisado = 0
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            ' The material search hands back its choice in Codigo_Pesquisado.
            If Codigo_Pesquisado > 0 Then
                txt_Produto.Text = Codigo_Pesquisado
                ' A new CancelEventArgs is passed because no validation event is in progress. A
                ' miss still shows the error icon, but the Cancel it sets reaches no control, so
                ' the focus is not held.
                Call Valida_Filtro(txt_Produto, lbl_Produto, "Material", "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", New System.ComponentModel.CancelEventArgs())
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TipoItem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TipoItem.KeyPress
        ' Several item types are taken, separated by ';'.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_TipoItem_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TipoItem.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_TipoItem_Click(sender, e)
    End Sub

    Private Sub txt_TipoItem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TipoItem.Validating
        ' Only a single numeric code is looked up; a ';' list typed here skips the query and shows
        ' the multiple-selection text.
        Call Valida_Filtro(txt_TipoItem, lbl_TipoItem, "Tipo de Item", "SELECT DS_TIPOITEM FROM DBO.TBL_MATERIAIS_TIPO_ITEM WHERE CD_TIPOITEM = ?", e)
    End Sub

    Private Sub btn_TipoItem_Click(sender As Object, e As EventArgs) Handles btn_TipoItem.Click
        Try
            ' This name turns on the multiple selection of the search.
            frm_Nome = Me.Name & "_TipoItem"
            Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Serie_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Serie_Click(sender, e)
    End Sub

    Private Sub txt_Serie_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating
        ' Codigo_Empresa follows the typed code in Outros, so the series is matched for the logged
        ' company only: typing 3 with company 1 binds 3 to CD_SERIE and 1 to CD_EMPRESA.
        Call Valida_Filtro(txt_Serie, lbl_Serie, "Série Nota Fiscal", "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = ? AND CD_EMPRESA = ?", e, Codigo_Empresa)
    End Sub

    Private Sub btn_Serie_Click(sender As Object, e As EventArgs) Handles btn_Serie.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Vendedor_Click(sender, e)
    End Sub

    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        ' Only entities flagged as sellers are accepted, and the text from
        ' Get_Filtro_Entidade_Filial is appended directly after that condition.
        Call Valida_Filtro(txt_Vendedor, lbl_Vendedor, "Vendedor", "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me), e)
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            frm_Nome = Me.Name
            ' The shared entity search gets this caption before it opens.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A single code is looked up (Sql takes it as its first '?', then Outros) and a miss keeps the
    ''' focus; a ';' list shows "SELEÇÃO MULTIPLA" and an empty field clears the description.
    ''' </summary>
    Private Sub Valida_Filtro(ByVal Campo As TextBox, ByVal Rotulo As Label, ByVal Ds_Campo As String, ByVal Sql As String,
                              ByVal e As System.ComponentModel.CancelEventArgs, ByVal ParamArray Outros() As Object)
        Try
            ' A field whose text equals txt_DescCampo is left as it is: no lookup, no label change
            ' and no change to the error icon.
            If Campo.Text = txt_DescCampo Then Exit Sub

            ' IsNumeric fails for a list such as 1;2, so lists reach the ';' branch and are never
            ' queried.
            If IsNumeric(Campo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando " & Ds_Campo & "."
                ' DoEvents lets the status text paint before the query blocks the form.
                System.Windows.Forms.Application.DoEvents()

                ' The typed code is bound to the first '?' and the values of Outros to the
                ' following ones, in order.
                Dim Valores As New List(Of Object) From {CLng(Campo.Text)}
                Valores.AddRange(Outros)
                Dim Descricao As Object = Busca_Valor_Parametros(Sql, Valores.ToArray())

                ' A Nothing result is taken as no row: the error icon is shown, Cancel keeps the
                ' focus, and the exit skips the icon clearing below.
                If Descricao Is Nothing Then
                    Provider_Erro(frm_Principal.ErrorProvider, Campo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                End If
                Rotulo.Text = Descricao
            ElseIf Campo.Text.Contains(";") Then
                Rotulo.Text = "SELEÇÃO MULTIPLA"
            Else
                ' An empty field, or any other text that is neither numeric nor a list, clears the
                ' description without an error.
                Rotulo.Text = ""
            End If

            ' This is reached only when the value was accepted; the empty message replaces any
            ' error text left on the field.
            Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function Busca_Descricao_Filtro(ByVal Sql As String, ByVal ParamArray Valores() As Object) As String
        ' Every value must be numeric before any query runs; otherwise the description is empty.
        ' Convert.ToString also turns a Nothing result into an empty string.
        If Not Valores.All(Function(v) IsNumeric(v)) Then Return ""
        Return Convert.ToString(Busca_Valor_Parametros(Sql, Valores))
    End Function

#End Region

End Class
