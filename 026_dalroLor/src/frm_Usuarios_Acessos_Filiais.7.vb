' Grants every permission flag to one user for all forms listed in the grid of the selected tab,
' limited to one company and branch. After a Yes/No confirmation, the click handler picks the grid
' that matches the selected tab's caption. It turns each row's form code into an UPDATE statement
' against the per-branch permissions table and sends the whole batch to the database connection in
' one call. The user code is read from frm_Usuarios, so that form must be loaded with a user
' shown, while company and branch come from this form's text boxes. Any error in these steps ends
' up in Procedures.Trata_Erros.
Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every branch of the Select has the same shape: leave on an empty grid, build one UPDATE per
    ''' row, then execute the joined text once. Only the grid being read differs between branches.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            ' DefaultButton2 makes No the preselected answer, so pressing Enter cancels. Answering
            ' No returns before the loading indicator is started, so there is nothing to close.
            If MsgBox("CONFIRMA OPERAÇÃO?",
     MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub


            ' Paired with Procedures.Loading_Fim(False), which is called on the empty-grid exits
            ' and after the Select finishes.
            Procedures.Loading_Inicia(False)

            ' sSql accumulates the statements of the chosen tab. It starts empty and only one Case
            ' runs, so it never mixes statements from two grids.
            Dim iCont As Integer = 0, sSql As String = ""


            ' The match is on the tab's visible caption, so renaming a tab page breaks its branch.
            ' A caption with no matching Case runs no SQL, yet still reaches the success message
            ' below.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda" 'Ajuda
                    ' An empty grid closes the loading indicator and leaves without a message or a
                    ' database call.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    ' Row indexes run from 0 to RowCount - 1. With three rows this yields three
                    ' UPDATE statements separated by vbNewLine, all sent together in one Execute.
                    For iCont = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Column 0 of each row must hold the form code. CLng on that cell, on
                        ' frm_Usuarios.lbl_Cod.Text and on both permission text boxes throws for
                        ' non-numeric text. Because this happens while the string is being built,
                        ' no statement has been sent when that exception reaches the Catch. All
                        ' eight flags are set to 1. Rows are only updated, never inserted, so a
                        ' form without an existing permission row for this user, company and
                        ' branch stays unchanged, with no error raised.
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
            "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
            "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ' The batch holds one statement per grid row and runs on ConexaoBd.CnBanco; a
                    ' failure here is also handled by the Catch below.
                    ConexaoBd.CnBanco.Execute(sSql)

                ' The "Faturamento" caption is served by dgv_Acessos_Faturamento. The remaining
                ' branches repeat the Ajuda logic, each with its own grid.
                Case "Faturamento" 'Vendas
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For iCont = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
                      "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                      "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(sSql)
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For iCont = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
                      "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                      "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(sSql)
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For iCont = 0 To dgv_Acessos_Estoque.RowCount - 1
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
                      "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                      "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(sSql)
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For iCont = 0 To dgv_Acessos_Compras.RowCount - 1
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
                      "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                      "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(sSql)
                Case "Gerenciador Empresa" 'Gerenciador Empresa
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For iCont = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
                      "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                      "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(sSql)

                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For iCont = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
                      "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                      "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(sSql)
                Case "NF-e" 'Notas Fiscais
                    If dgv_Acessos_NFE.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For iCont = 0 To dgv_Acessos_NFE.RowCount - 1
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
                      "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                      "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(sSql)
                Case "Administração" 'Administração
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For iCont = 0 To dgv_Acessos_Administracao.RowCount - 1
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
                        "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                        "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(sSql)
                ' The "Arquivos" tab is served by dgv_Acessos_Exportacao, so grid names and tab
                ' captions do not always match.
                Case "Arquivos" 'Arquivos
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For iCont = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
                      "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                      "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(sSql)
                Case "CT-e" 'CT-e
                    If dgv_Acessos_CTE.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For iCont = 0 To dgv_Acessos_CTE.RowCount - 1
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
                      "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                      "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(sSql)

                ' Likewise, the "Cereais" caption reads dgv_Acessos_Agricola.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For iCont = 0 To dgv_Acessos_Agricola.RowCount - 1
                        sSql = sSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, " &
                      "X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                      "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(iCont).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(sSql)
            End Select

            ' Reached after any branch that executed its batch, and also when no Case matched the
            ' caption.
            Procedures.Loading_Fim(False)
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Called only when no exception occurred, after the user has dismissed the success
            ' message.
            Pesquisar()

        Catch ex As Exception
            ' The handler's method name is appended to the exception text so the report shows
            ' where it came from. The form name and Nothing are passed as Trata_Erros's other two
            ' arguments.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
