Partial Public Class frm_Materiais

    ''' <summary>
    ''' The product's branches (txt_Filiais), as frm_Funcionario and frm_Fornecedor set theirs: when
    ''' branch lists are not in use (validarFiliaisPermitidas off) the field is disabled and emptied;
    ''' when they are, a record being edited keeps its list and a new one starts with the current branch.
    ''' </summary>
    Private Sub FormatarCampoFilial(Optional editando As Boolean = False)
        txt_Filiais.Enabled = validarFiliaisPermitidas
        If Not editando OrElse Not validarFiliaisPermitidas Then
            txt_Filiais.Text = String.Empty
            If validarFiliaisPermitidas Then txt_Filiais.Text = CStr(Codigo_Filial)
        End If
    End Sub

End Class
