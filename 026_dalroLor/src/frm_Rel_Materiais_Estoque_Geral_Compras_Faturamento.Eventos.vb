' Field handlers of the general stock, purchases and billing report screen, for its filter codes.
' Each filter field follows one pattern: GotFocus and LostFocus go through ComFocus and SemFocus,
' KeyPress replaces the typed character, the search key runs the field's search button, and
' Validating calls the shared Valida_Filtro with the field, its label and a lookup query. The
' search buttons set frm_Nome from this form's name before opening a search form. The supplier
' field also accepts a name and opens its search when the field is left.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' The report reads this user's rows of the temporary table Estoque_Geral fills.
            Informacao_Tabelas(Me, "TMP_MATERIAIS_ESTOQUE_COMPRAS_FATURAMENTO", "")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' One code is looked up (Sql takes it as its '?') and a miss keeps the focus; a ';' list,
    ''' which Estoque_Geral passes on as it is, shows "SELEÇÃO MULTIPLA"; other text clears the label.
    ''' </summary>
    Private Sub Valida_Filtro(ByVal Campo As TextBox, ByVal Rotulo As Label, ByVal Ds_Campo As String, ByVal Sql As String, ByVal e As CancelEventArgs)
        Try
            ' The field is skipped only when it shows the txt_DescCampo text and that text is not
            ' empty, so a blank field still goes on and clears its label.
            If Campo.Text = txt_DescCampo AndAlso Campo.Text <> "" Then Exit Sub

            ' For example, "15" is looked up and its description fills the label, while "15;16" is
            ' not numeric and falls to the multiple-selection branch.
            If IsNumeric(Campo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando " & Ds_Campo & "."
                Application.DoEvents()

                ' The CLng of the text is the only parameter passed, so each query given must hold
                ' exactly one "?", as every query in this form does.
                Dim Descricao As Object = Busca_Valor_Parametros(Sql, CLng(Campo.Text))
                If Descricao Is Nothing Then
                    Provider_Erro(frm_Principal.ErrorProvider, Campo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the field and, through the Exit Sub, skips the
                    ' clearing of the error mark below.
                    e.Cancel = True
                    Exit Sub
                End If
                Rotulo.Text = Descricao
            ElseIf Campo.Text.Contains(";") Then
                Rotulo.Text = "SELEÇÃO MULTIPLA"
            Else
                Rotulo.Text = ""
            End If

            ' Every path except a missed lookup or an exception reaches this line, so a found
            ' code, a list or other text removes any earlier error mark.
            Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Campo Classificação"
    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        ComFocus(Me, txt_Classificacao, "Código da Classificação do Material.", 0)
    End Sub
    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        SemFocus(Me, txt_Classificacao, 1)
    End Sub
    Private Sub txt_Classificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        ' The character code goes through NumerosP, and the returned code replaces the key that
        ' was pressed.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Classificacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Classificacao.KeyDown
        ' The search key acts as a click on the search button.
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Classificacao_Click(sender, e)
    End Sub
    Private Sub txt_Classificacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Classificacao.Validating
        Call Valida_Filtro(txt_Classificacao, lbl_Classificacao, "Classificação", "SELECT DS_CLASSIFICACAO FROM DBO.TBL_MATERIAIS_CLASSIFICACAO WHERE CD_CLASSIFICACAO = ?", e)
    End Sub
    Private Sub btn_Classificacao_Click(sender As Object, e As EventArgs) Handles btn_Classificacao.Click
        Try
            ' Mid(Me.Name, 1, 17) is "frm_Rel_Materiais" for this form. The suffix added here
            ' differs per field: _Classificacao, _Fornecedor, _Tipos, or none for the location and
            ' item-type searches.
            frm_Nome = Mid(Me.Name, 1, 17) & "_Classificacao"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Classificacao", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Campo Fornecedor Principal"
    Private Sub txt_Fornecedor_Principal_GotFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor_Principal.GotFocus
        ComFocus(Me, txt_Fornecedor_Principal, "Código do Fornecedor Principal do Produto.", 1)
    End Sub
    Private Sub txt_Fornecedor_Principal_LostFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor_Principal.LostFocus
        SemFocus(Me, txt_Fornecedor_Principal, 1)
    End Sub
    Private Sub txt_Fornecedor_Principal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fornecedor_Principal.KeyPress
        ' A name may be typed: it opens the supplier search on leaving the field.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Fornecedor_Principal_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Fornecedor_Principal.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Fornecedor_Principal_Click(sender, e)
    End Sub
    Private Sub txt_Fornecedor_Principal_Validating(sender As Object, e As CancelEventArgs) Handles txt_Fornecedor_Principal.Validating
        ' Text that is not numeric, not blank, not a ";" list and not the txt_DescCampo text is
        ' taken as a name. The supplier search opens instead of validation, and the event is not
        ' cancelled. Codes, lists and blank text go on to Valida_Filtro.
        If Not IsNumeric(txt_Fornecedor_Principal.Text) AndAlso Trim(txt_Fornecedor_Principal.Text) <> "" AndAlso Not txt_Fornecedor_Principal.Text.Contains(";") AndAlso txt_Fornecedor_Principal.Text <> txt_DescCampo Then
            Call btn_Fornecedor_Principal_Click(sender, e)
            Exit Sub
        End If
        ' Only entities with X_FORNECEDOR = 1 in SEL_FORNECEDORES are found, so the code of an
        ' entity that is not a supplier is reported as not found.
        Call Valida_Filtro(txt_Fornecedor_Principal, lbl_Fornecedor_Principal, "Fornecedor", "SELECT DS_ENTIDADE FROM DBO.SEL_FORNECEDORES WHERE CD_ENTIDADE = ? AND X_FORNECEDOR = 1", e)
    End Sub
    Private Sub btn_Fornecedor_Principal_Click(sender As Object, e As EventArgs) Handles btn_Fornecedor_Principal.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 17) & "_Fornecedor"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Campos Localização no Estoque"
    Private Sub txt_Localizacao_Estoque_GotFocus(sender As Object, e As EventArgs) Handles txt_Localizacao_Estoque.GotFocus
        Call ComFocus(Me, txt_Localizacao_Estoque, "Localização Livre no Estoque.", 0)
    End Sub
    Private Sub txt_Localizacao_Estoque_LostFocus(sender As Object, e As EventArgs) Handles txt_Localizacao_Estoque.LostFocus
        Call SemFocus(Me, txt_Localizacao_Estoque, 1)
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_GotFocus(sender As Object, e As EventArgs) Handles txt_Localizacao_Estoque_Cadastro.GotFocus
        ComFocus(Me, txt_Localizacao_Estoque_Cadastro, "Código da Localização no Estoque.", 0)
    End Sub
    Private Sub txt_Localizacao_Estoque_Cadastro_LostFocus(sender As Object, e As EventArgs) Handles txt_Localizacao_Estoque_Cadastro.LostFocus
        SemFocus(Me, txt_Localizacao_Estoque_Cadastro, 1)
    End Sub
    Private Sub txt_Localizacao_Estoque_Cadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyPress
        ' Registered location codes are filtered the same way as the other code fields, through
        ' NumerosP.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Localizacao_Estoque_Cadastro_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Localizacao_Estoque_Cadastro_Click(sender, e)
    End Sub
    Private Sub txt_Localizacao_Estoque_Cadastro_Validating(sender As Object, e As CancelEventArgs) Handles txt_Localizacao_Estoque_Cadastro.Validating
        ' The registered location is checked like the other codes, against
        ' TBL_MATERIAIS_LOCALIZACAO_ESTOQUE.
        Call Valida_Filtro(txt_Localizacao_Estoque_Cadastro, lbl_Localizacao_Estoque_Cadastro, "Localização Estoque", "SELECT DS_LOCALIZACAO FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE WHERE CD_LOCALIZACAO = ?", e)
    End Sub
    Private Sub btn_Localizacao_Estoque_Cadastro_Click(sender As Object, e As EventArgs) Handles btn_Localizacao_Estoque_Cadastro.Click
        Try
            ' Unlike the classification, supplier and type searches, this one sets frm_Nome with
            ' no suffix, as the item-type search does.
            frm_Nome = Mid(Name, 1, 17)
            Centra_Pesquisa(frm_PesqMateriais_Localizacao_Estoque, "frm_Materiais_Localizacao_Estoque", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Campos Tipo e Tipo de Item"
    Private Sub txt_Tipo_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo.GotFocus
        ComFocus(Me, txt_Tipo, "Código do Tipo de Produto.", 0)
    End Sub
    Private Sub txt_Tipo_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo.LostFocus
        SemFocus(Me, txt_Tipo, 1)
    End Sub
    Private Sub txt_Tipo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Tipo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Tipo_Click(sender, e)
    End Sub
    Private Sub txt_Tipo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo.Validating
        ' The product type is checked against TBL_MATERIAIS_TIPOS, with the same lookup, error
        ' mark and multiple-selection rules as the other fields.
        Call Valida_Filtro(txt_Tipo, lbl_Tipo, "Tipo", "SELECT DS_TIPO FROM DBO.TBL_MATERIAIS_TIPOS WHERE CD_TIPO = ?", e)
    End Sub
    Private Sub btn_Tipo_Click(sender As Object, e As EventArgs) Handles btn_Tipo.Click
        Try
            ' The type search shares the generic search form with the classification search, so
            ' the suffix and the key "frm_Materiais_Tipos" are what distinguish the two requests.
            frm_Nome = Mid(Name, 1, 17) + "_Tipos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Tipos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Item_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Item.GotFocus
        ComFocus(Me, txt_Tipo_Item, "Código do Tipo de Item.", 0)
    End Sub
    Private Sub txt_Tipo_Item_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Item.LostFocus
        SemFocus(Me, txt_Tipo_Item, 1)
    End Sub
    Private Sub txt_Tipo_Item_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Item.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Tipo_Item_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Item.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Tipo_Item_Click(sender, e)
    End Sub
    Private Sub txt_Tipo_Item_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_Item.Validating
        ' The item type is looked up in its own table, TBL_MATERIAIS_TIPO_ITEM, and not in the
        ' product type table used above.
        Call Valida_Filtro(txt_Tipo_Item, lbl_Tipo_Item, "Tipo de Item", "SELECT DS_TIPOITEM FROM DBO.TBL_MATERIAIS_TIPO_ITEM WHERE CD_TIPOITEM = ?", e)
    End Sub
    Private Sub btn_Tipo_Item_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Item.Click
        Try
            frm_Nome = Mid(Name, 1, 17)
            ' The item-type search opens its own form with the key "frm_Materiais_Tipo", while
            ' frm_Nome carries no suffix.
            Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
