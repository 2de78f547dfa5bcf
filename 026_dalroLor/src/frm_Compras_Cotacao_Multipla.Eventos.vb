' Event handlers for the multiple-quotation form. The toolbar ticks or clears the X_ATUALIZAR
' column of every product row, and Type_Cast clears the form. The product grid loads the suppliers
' of its current row, and checkbox clicks in both grids are committed at once. The supplier,
' request, NCM and product-name filters share one pattern: a search button opened through
' Centra_Pesquisa after frm_Nome is set, the Cd_Campo_Pesq key opening that search, a per-key
' character filter, and Validating lookups that mark errors through Provider_Erro. A supplier code
' typed into txt_Fornecedor stops the supplier grid from following the product selection.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Compras_Cotacao_Multipla
    Inherits System.Windows.Forms.Form

#Region "Barra de Menu"

    ''' <summary>Ticks every product of the grid for the quotation.</summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Marca_Produtos(True)
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        ' Clears the tick on every product row.
        Marca_Produtos(False)
    End Sub

    Private Sub Marca_Produtos(ByVal Marcar As Boolean)
        Try
            ' Ending any pending cell edit first stops a cell being edited from keeping its old
            ' value over the new tick.
            dgv_Pesquisa.EndEdit()
            For Each Linha As DataGridViewRow In dgv_Pesquisa.Rows
                ' Every row of the grid gets the same value, whatever filter produced it.
                Linha.Cells("X_ATUALIZAR").Value = Marcar
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            ' Errors from clearing the form are reported with this method's name.
            Type_Cast(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Grades"

    ''' <summary>The suppliers of the product on the current row (when no supplier filters the search).</summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        Try
            ' When a supplier code is typed, the supplier grid is not reloaded per product.
            ' Without a current row there is nothing to load.
            If dgv_Pesquisa.CurrentRow Is Nothing OrElse IsNumeric(txt_Fornecedor.Text) Then Exit Sub
            ' Only a numeric material code loads the supplier grid.
            If IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value) Then Carrega_Grid_Fornecedor(CLng(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>A tick in the grids is committed at once, so Atualiza_Produtos and Atualiza_Fornecedor read it.</summary>
    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        If e.RowIndex >= 0 AndAlso TypeOf dgv_Pesquisa.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then dgv_Pesquisa.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub dgv_Pesquisa_Fornecedor_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa_Fornecedor.CellContentClick
        If e.RowIndex >= 0 AndAlso TypeOf dgv_Pesquisa_Fornecedor.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then dgv_Pesquisa_Fornecedor.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

#End Region

#Region "Fornecedor"

    Private Sub btn_Fornecedor_Click(sender As Object, e As EventArgs) Handles btn_Fornecedor.Click
        Try
            ' The supplier search sets frm_Nome to Name & "_Fornecedor", while the request and NCM
            ' searches set it to Name alone. It is set before Centra_Pesquisa opens
            ' frm_PesqEntidades.
            frm_Nome = Name & "_Fornecedor"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Fornecedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor.GotFocus
        ' Validating below skips any text equal to txt_DescCampo.
        ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Fornecedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor.LostFocus
        SemFocus(Me, txt_Fornecedor, 1)
    End Sub

    Private Sub txt_Fornecedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        ' Each typed character is passed through Numeros by its character code, and the result
        ' replaces the key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Fornecedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Fornecedor.KeyDown
        ' The Cd_Campo_Pesq key opens the supplier search, just as the button does.
        If e.KeyCode = Cd_Campo_Pesq Then btn_Fornecedor_Click(sender, e)
    End Sub

    Private Sub txt_Fornecedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Fornecedor.Validating
        Try
            ' Text equal to txt_DescCampo is not looked up.
            If txt_Fornecedor.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Fornecedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()
                ' Only entities flagged X_FORNECEDOR = 1 count as suppliers.
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_FORNECEDOR = 1", CLng(txt_Fornecedor.Text))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the field until a valid code is typed or the field
                    ' is cleared.
                    e.Cancel = True
                Else
                    lbl_Fornecedor.Text = Convert.ToString(Rst.Fields("DS_ENTIDADE").Value)
                    ' An empty message removes any earlier error mark.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                ' Non-numeric text, including an empty field, clears the supplier name and the
                ' error mark without cancelling.
                lbl_Fornecedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Solicitação"

    Private Sub btn_Solicitacao_Click(sender As Object, e As EventArgs) Handles btn_Solicitacao.Click
        Try
            ' Here frm_Nome is the plain form name, with no suffix.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqCompras_Solicitacao, "frm_Compras_Solicitacao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Solicitacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Solicitacao.GotFocus
        ComFocus(Me, txt_Solicitacao, "Código da Solicitação de Compra (várias separadas por ;).", 1)
    End Sub

    Private Sub txt_Solicitacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Solicitacao.LostFocus
        SemFocus(Me, txt_Solicitacao, 1)
    End Sub

    ''' <summary>Digits and ";" (Localizar takes a list of requests).</summary>
    Private Sub txt_Solicitacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Solicitacao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Solicitacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Solicitacao.KeyDown
        ' The Cd_Campo_Pesq key opens the request search.
        If e.KeyCode = Cd_Campo_Pesq Then btn_Solicitacao_Click(sender, e)
    End Sub

    ''' <summary>A single request shows its requester; a list of them is taken as typed.</summary>
    Private Sub txt_Solicitacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Solicitacao.Validating
        Try
            If txt_Solicitacao.Text = txt_DescCampo Then Exit Sub
            ' Only a single code is numeric. A list such as "12;15" goes to the Else branch.
            If IsNumeric(txt_Solicitacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Solicitação."
                Application.DoEvents()
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_SOLICITANTE FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE CD_SOLICITACAO = ?", CLng(txt_Solicitacao.Text))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Solicitacao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Solicitacao.Text = "SOLICITANTE: " & Convert.ToString(Rst.Fields("DS_SOLICITANTE").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Solicitacao, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                ' A list such as "12;15" shows "SELEÇÃO MULTIPLA" and is not checked code by code.
                ' Any other non-numeric text blanks the label.
                lbl_Solicitacao.Text = If(txt_Solicitacao.Text.Contains(";"), "SELEÇÃO MULTIPLA", "")
                Provider_Erro(frm_Principal.ErrorProvider, txt_Solicitacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "NCM / Nome do Produto"

    Private Sub btn_NCM_Click(sender As Object, e As EventArgs) Handles btn_NCM.Click
        Try
            frm_Nome = Name
            ' The NCM search is opened with an empty second argument, unlike the supplier and
            ' request searches.
            Centra_Pesquisa(frm_PesqMateriais_NCM, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NCM_GotFocus(sender As Object, e As EventArgs) Handles txt_NCM.GotFocus
        ComFocus(Me, txt_NCM, "Código NCM (parte do código).", 1)
    End Sub

    Private Sub txt_NCM_LostFocus(sender As Object, e As EventArgs) Handles txt_NCM.LostFocus
        SemFocus(Me, txt_NCM, 1)
    End Sub

    Private Sub txt_NCM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NCM.KeyPress
        ' Each key passes through Letras with False as its second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NCM_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NCM.KeyDown
        ' The Cd_Campo_Pesq key opens the NCM search.
        If e.KeyCode = Cd_Campo_Pesq Then btn_NCM_Click(sender, e)
    End Sub

    Private Sub txt_Nome_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome_Produto.GotFocus
        ComFocus(Me, txt_Nome_Produto, "Nome do Produto (parte do nome).", 0)
    End Sub

    Private Sub txt_Nome_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome_Produto.LostFocus
        SemFocus(Me, txt_Nome_Produto, 1)
    End Sub

    Private Sub txt_Nome_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nome_Produto.KeyPress
        ' The product name uses the same Letras filter as the NCM field.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

#End Region

End Class
