' Validates the purchase-suggestion filter fields and the suggested-quantity grid cell. Each
' filter field's Validating passes its label and a one-parameter lookup query to Valida_Filtro.
' Its focus, key and search-key handlers go through the form's shared helpers. Ending an edit of
' the grid cell keeps X_GERAR in step with the quantity, which the order generation later reads.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared body of the filter fields' Validating. The filters take one code or several separated by
    ''' ";" (ObterFiltro): one code is looked up with the query and its description goes to the label
    ''' (an unknown code keeps the focus with an error); a list shows "SELEÇÃO MULTIPLA".
    ''' </summary>
    Private Sub Valida_Filtro(ByVal Campo As TextBox, ByVal Rotulo As Label, ByVal e As CancelEventArgs, ByVal Sql As String)
        Try
            ' A non-empty text equal to txt_DescCampo leaves the field and its label as they are,
            ' with no lookup.
            If Campo.Text = txt_DescCampo AndAlso Campo.Text <> "" Then Exit Sub
            ' Only a numeric text is looked up, with its code passed as the query's single
            ' parameter. A text such as 3;7 is not numeric and goes to the Else branch.
            If IsNumeric(Campo.Text) Then
                Dim Rst As ADODB.Recordset = Executar_Consulta(Sql, CLng(Campo.Text))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, Campo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling the Validating event keeps the focus in the field until a known
                    ' code or another text is typed.
                    e.Cancel = True
                Else
                    Rotulo.Text = Convert.ToString(Rst.Fields(0).Value)
                    Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                ' An empty field clears the label, so no stale description is left after the code
                ' is removed.
                Rotulo.Text = If(Campo.Text.Contains(";"), "SELEÇÃO MULTIPLA", "")
                Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubGrupo.Validating
        Valida_Filtro(txt_SubGrupo, lbl_SubGrupo, e, "SELECT DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = ?")
    End Sub

#Region "Grupo"

    ''' <summary>
    ''' The Grupo, Marca and Fornecedor Principal fields all follow one pattern. Focus enter and
    ''' leave go through ComFocus and SemFocus. Each typed key's code goes through NumerosP, and the
    ''' character it returns replaces the one typed. The Cd_Campo_Pesq key runs the field's search
    ''' button handler.
    ''' </summary>
    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grupo.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Grupo_Click(sender, e)
    End Sub

    Private Sub txt_Grupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Grupo.Validating
        Valida_Filtro(txt_Grupo, lbl_Grupo, e, "SELECT DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE CD_GRUPO = ?")
    End Sub

#End Region

#Region "Marca"

    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Código da Marca.", 1)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Marca.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Marca_Click(sender, e)
    End Sub

    Private Sub txt_Marca_Validating(sender As Object, e As CancelEventArgs) Handles txt_Marca.Validating
        Valida_Filtro(txt_Marca, lbl_Marca, e, "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = ?")
    End Sub

#End Region

#Region "Fornecedor Principal"

    Private Sub txt_Fornecedor_Principal_GotFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor_Principal.GotFocus
        ComFocus(Me, txt_Fornecedor_Principal, "Código do Fornecedor Principal.", 1)
    End Sub

    Private Sub txt_Fornecedor_Principal_LostFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor_Principal.LostFocus
        SemFocus(Me, txt_Fornecedor_Principal, 1)
    End Sub

    Private Sub txt_Fornecedor_Principal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fornecedor_Principal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Fornecedor_Principal_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Fornecedor_Principal.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Fornecedor_Principal_Click(sender, e)
    End Sub

    Private Sub txt_Fornecedor_Principal_Validating(sender As Object, e As CancelEventArgs) Handles txt_Fornecedor_Principal.Validating
        ' The X_FORNECEDOR = 1 condition makes an entity that is not a supplier fail the same way
        ' as an unknown code.
        Valida_Filtro(txt_Fornecedor_Principal, lbl_Fornecedor_Principal, e, "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_FORNECEDOR = 1")
    End Sub

#End Region

    ''' <summary>A suggested quantity typed in the grid marks the product to be generated; an empty one becomes 0.</summary>
    Private Sub dgv_Detalhamento_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellEndEdit
        Try
            ' Header clicks (row -1) and edits of any other column are ignored.
            If e.RowIndex < 0 OrElse dgv_Detalhamento.Columns(e.ColumnIndex).Name <> "NR_QUANTIDADE_SUGESTAO" Then Exit Sub
            Dim Linha As DataGridViewRow = dgv_Detalhamento.Rows(e.RowIndex)
            ' A cleared or non-numeric entry is reset to 0. Typing abc leaves 0 and unticks the
            ' row, while typing 12 ticks it.
            If Not IsNumeric(Linha.Cells("NR_QUANTIDADE_SUGESTAO").Value) Then Linha.Cells("NR_QUANTIDADE_SUGESTAO").Value = 0
            ' X_GERAR is overwritten on every edit, so a row ticked by hand is unticked when its
            ' quantity is set to 0.
            Linha.Cells("X_GERAR").Value = CDbl(Linha.Cells("NR_QUANTIDADE_SUGESTAO").Value) > 0
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
