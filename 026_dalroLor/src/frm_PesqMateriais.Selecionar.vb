Imports System.Reflection

Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hands the chosen product back. Several selected rows go through Multi_Selecao. Otherwise the
    ''' code is left in Codigo_Pesquisado and codigos_Pesquisados (with SelecionouRegistroPesquisa) and
    ''' written into the calling screen, report screens too (the field Selecionar_Relatorios looks for
    ''' is cleared once this form is shown), found by frm_Nome, which callers set to their own name,
    ''' optionally followed by a suffix naming the field ("frm_X_Substituto" fills
    ''' txt_Produto_Substituto or txt_Substituto); without a suffix the field is txt_Produto; else the
    ''' text box of the button the search was opened from (btn_Equipamento: txt_Equipamento). The
    ''' description goes to the matching lbl_, and the screen's X_Retornou_Pesquisa_Produto is set.
    ''' </summary>
    Private Sub Selecionar()
        Try
            If dgv_Pesquisa.RowCount <= 0 OrElse dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub

            If dgv_Pesquisa.SelectedRows.Count > 1 Then
                Call Multi_Selecao()
                Exit Sub
            End If

            Dim codigo As Object = dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value
            If Not IsNumeric(codigo) Then Exit Sub
            Dim descricao As String = Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("DS_MATERIAL").Value)

            Codigo_Pesquisado = CLng(codigo)
            codigos_Pesquisados = CStr(codigo)
            SelecionouRegistroPesquisa = True

            Preencher_Chamador(CStr(codigo), descricao)

            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Preencher_Chamador(ByVal codigo As String, ByVal descricao As String)
        Dim nome As String = Convert.ToString(frm_Nome)
        If nome = "" Then Exit Sub

        ' The calling screen: the open form whose name begins frm_Nome (the longest such name),
        ' or whose name frm_Nome begins with (callers that cut their name short).
        Dim chamador As Form = Nothing
        Dim sufixo As String = ""
        For Each aberto As Form In Application.OpenForms
            If aberto Is Me Then Continue For
            If nome.StartsWith(aberto.Name, StringComparison.OrdinalIgnoreCase) Then
                If chamador Is Nothing OrElse aberto.Name.Length > chamador.Name.Length Then
                    chamador = aberto
                    sufixo = nome.Substring(aberto.Name.Length)
                End If
            ElseIf chamador Is Nothing AndAlso aberto.Name.StartsWith(nome, StringComparison.OrdinalIgnoreCase) Then
                chamador = aberto
                sufixo = ""
            End If
        Next
        ' "ObterProdutoTroca" names the mode of frm_Pedidos_Troca_Item's search, not a screen: the screen
        ' is the main window's active one, and reads its txt_Produto afterwards.
        If chamador Is Nothing AndAlso nome = "ObterProdutoTroca" Then chamador = frm_Principal.ActiveMdiChild
        If chamador Is Nothing Then Exit Sub

        ' The screen's own flag that a product came back, which it clears before the search and
        ' reads after it (frm_Pedidos_Balcao, frm_Pre_Venda_Itens, frm_Requisicao_Simplificada...).
        Dim retornou As FieldInfo = chamador.GetType().GetField("X_Retornou_Pesquisa_Produto")
        If retornou IsNot Nothing Then retornou.SetValue(chamador, True)

        ' Where neither the suffix nor the usual names give a field, the button the search was opened
        ' from names it (btn_Equipamento: txt_Equipamento; btn_ProdutoFichaTecnica: txt_ProdutoFichaTecnica).
        Dim ativo As Control = chamador.ActiveControl
        Do While TypeOf ativo Is ContainerControl AndAlso CType(ativo, ContainerControl).ActiveControl IsNot Nothing
            ativo = CType(ativo, ContainerControl).ActiveControl
        Loop
        Dim doBotao As String = If(ativo IsNot Nothing AndAlso ativo.Name.StartsWith("btn", StringComparison.OrdinalIgnoreCase), "txt" & ativo.Name.Substring(3), "txt_Produto")

        Dim candidatos As New List(Of String)
        If sufixo <> "" Then candidatos.AddRange({"txt_Produto" & sufixo, "txt" & sufixo, doBotao})
        candidatos.AddRange({"txt_Produto", "txtProduto", "txt_Material", doBotao})

        For Each candidato As String In candidatos
            Dim campo As Control = chamador.Controls.Find(candidato, True).FirstOrDefault()
            If campo Is Nothing OrElse Not TypeOf campo Is TextBox Then Continue For

            campo.Text = codigo
            Provider_Erro(frm_Principal.ErrorProvider, campo, "", ErrorIconAlignment.MiddleLeft)

            Dim rotulo As Control = chamador.Controls.Find(Replace(candidato, "txt", "lbl", 1, 1), True).FirstOrDefault()
            If rotulo IsNot Nothing Then rotulo.Text = descricao

            If campo.CanFocus Then campo.Focus()
            Exit For
        Next
    End Sub

End Class
