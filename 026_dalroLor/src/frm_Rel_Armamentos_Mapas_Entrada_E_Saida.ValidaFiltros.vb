' Checks the code typed into each of the six filter fields when it loses focus. Every Validating
' handler calls Valida_Filtro with its own table, name column and key column. Only the branch
' lookup adds a filter, and that filter is the session company. No handler sets e.Cancel, so focus
' always leaves the field, and a bad code shows up only as the mark that blocks the report later.
Partial Public Class frm_Rel_Armamentos_Mapas_Entrada_E_Saida
    Inherits System.Windows.Forms.Form

#Region "Validações dos Filtros"

    ''' <summary>
    ''' A typed code brings its name into the label as the searches do (BuscaNomePesquisaSecundaria);
    ''' a code with no row is cleared and marked. An empty field leaves that filter out.
    ''' </summary>
    Private Sub Valida_Filtro(campoCodigo As TextBox, campoNome As Label, tabela As String, descricao As String, codigo As String, Optional filtro As String = "")
        Try
            ' When the field's text equals Variaveis.txt_DescCampo and is not empty, the lookup is
            ' skipped; an empty field never takes this exit.
            If campoCodigo.Text = Variaveis.txt_DescCampo AndAlso campoCodigo.Text <> "" Then Exit Sub

            ' Text made only of spaces counts as empty: the label is cleared and no lookup runs,
            ' so the filter is left out.
            If Trim(campoCodigo.Text) = "" Then
                campoNome.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' The raw Text is passed, not the trimmed one, so the lookup receives any surrounding
            ' spaces.
            BuscaNomePesquisaSecundaria(campoCodigo.Text, tabela, campoNome, campoCodigo, descricao, codigo, filtro, True, False)
        Catch ex As Exception
            ' The exception object itself is not passed on; only its message and the method name
            ' reach Trata_Erros.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub field_empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles field_empresa.Validating
        Call Valida_Filtro(field_empresa, lbl_empresa, "TBL_EMPRESAS", "DS_EMPRESA", "CD_EMPRESA")
    End Sub

    Private Sub field_filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles field_filial.Validating
        ' The branch must belong to the session company in Codigo_Empresa, whatever company code
        ' the screen holds.
        Call Valida_Filtro(field_filial, lbl_filial, "TBL_EMPRESAS_FILIAIS", "DS_FILIAL", "CD_FILIAL", "CD_EMPRESA = " & Codigo_Empresa)
    End Sub

    Private Sub field_produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles field_produto.Validating
        Call Valida_Filtro(field_produto, lbl_produto, "TBL_MATERIAIS", "DS_MATERIAL", "CD_MATERIAL")
    End Sub

    Private Sub field_grupo_mapa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles field_grupo_mapa.Validating
        Call Valida_Filtro(field_grupo_mapa, lbl_grupo_mapa, "TBL_MATERIAIS_GRUPO", "DS_GRUPO", "CD_GRUPO")
    End Sub

    Private Sub field_entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles field_entidade.Validating
        Call Valida_Filtro(field_entidade, lbl_entidade, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE")
    End Sub

    Private Sub field_calibre_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles field_calibre.Validating
        ' Calibres are checked against the same table and columns as BuscarRegistroCalibre.
        Call Valida_Filtro(field_calibre, lbl_calibre, "TBL_CALIBRES_ARMAMENTOS", "DS_DESCRICAO", "CD_CODIGO")
    End Sub

#End Region

End Class
