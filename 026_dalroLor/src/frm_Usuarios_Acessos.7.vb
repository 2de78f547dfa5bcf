' Handles the search, exit and "grant all" buttons of the user-permissions form. The grant-all
' handler reads the grid on the currently selected tab, builds one batch of UPDATE statements that
' set every permission flag to 1 for each listed form, and runs it on the shared CnBanco
' connection. The affected user is the one whose code is shown in frm_Usuarios.lbl_Cod, so that
' form must already be loaded with a user selected. After the batch runs, Pesquisar reloads the
' grids so they show the stored values.
Imports ADODB
Imports Mivorio.Framework.Configuracoes
Imports Mivorio.Conexao
Imports Mivorio.Funcoes
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Framework.Formularios
Imports Mivorio.Framework.Seguranca

Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

#Region "[ CONTROLE DE FORMULÁRIO ]"

#Region "[ PESQUISAR/SAIR/TODOS ]"

    ''' <summary>
    ''' Search does no work of its own. It hands off to Pesquisar, which the grant-all handler also
    ''' calls afterwards to refresh the grids.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Pesquisar()
    End Sub

    ''' <summary>
    ''' Exit does not close the form directly. It simulates pressing the key configured for the exit
    ''' action, so the form's existing key handling does the closing.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Busca_Descricao_Tecla turns the Cd_Sair code into a key name, and wrapping it in
            ' braces gives SendKeys syntax such as {ESC}. The keystroke goes to whichever control
            ' has focus at that moment.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the exception text, the handler name
            ' (found by reflection) and the form name, so the log shows where the failure came
            ' from.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Grants full rights on every form listed in the active tab's grid in one step. The user is
    ''' asked to confirm first, and the grids are refreshed at the end.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            ' vbDefaultButton2 makes "No" the default button, so pressing Enter by accident
            ' cancels the bulk grant. Answering No leaves before the loading indicator starts.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Loading_Inicia is paired with Loading_Fim on each normal exit path. The empty-grid
            ' checks below call Loading_Fim before leaving so the indicator is closed.
            Loading_Inicia(False)
            Dim i As Integer = 0
            ' Query starts empty and collects one UPDATE per grid row. Each statement ends with
            ' vbNewLine, so the whole tab is sent to the database in a single Execute call.
            Dim Query As String = ""

            ' The branch is chosen by the tab's visible caption. Each Case string must match the
            ' caption exactly, including accents and spaces. A caption that matches no case runs
            ' no update, but the success message and refresh below still follow.
            Select Case tab_Acessos.SelectedTab.Text
                'PROGRAMA > AJUDA
                Case "Ajuda"
                    ' With an empty grid there is nothing to update, so the indicator is closed
                    ' and the handler returns without a message or a refresh.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Column 0 of each row must hold the numeric form code. For example, rows
                        ' with codes 10 and 25 and a user code of 7 produce two statements ending
                        ' "WHERE CD_FORMULARIO = 10 AND CD_CODUSUARIO = 7" and "... = 25 AND
                        ' CD_CODUSUARIO = 7". An empty or non-numeric cell, or an empty lbl_Cod,
                        ' makes CLng throw before anything reaches the database.
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    ' Execute runs only after the whole batch is built, so a conversion error in
                    ' any row stops the handler with no rows updated. The UPDATE only touches
                    ' permission rows that already exist for this user and form. It does not
                    ' create missing ones.
                    CnBanco.Execute(Query)

                    'PROGRAMA > FATURAMENTO
                Case "Faturamento"
                    ' This branch is the same as the Ajuda one, applied to the Faturamento grid.
                    ' The extra row-count check inside its loop repeats the check made just before
                    ' the loop.
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Query)

                    'PROGRAMA > FINANCEIRO
                Case "Financeiro"
                    ' From here on, each module branch builds the same statement. Only the grid it
                    ' reads from changes.
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Query)

                    'PROGRAMA > ESTOQUE
                Case "Estoque"
                    ' The Estoque tab reads dgv_Acessos_Estoque. Its form codes come from column
                    ' 0, as in the other tabs.
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Estoque.RowCount - 1
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Query)

                    'PROGRAMA > COMPRAS
                Case "Compras"
                    ' The Compras tab follows the same pattern: the same eight flags are set to 1,
                    ' and the WHERE clause filters by form code and user code.
                    If dgv_Acessos_Compras.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Compras.RowCount - 1
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Query)

                    'PROGRAMA > GERENCIADOR
                Case "Gerenciador Empresa"
                    ' The caption here is "Gerenciador Empresa", but the rows come from
                    ' dgv_Acessos_Gerenciador. If the caption is renamed, this Case must be
                    ' changed with it.
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Query)

                    'PROGRAMA > CONTABILIDADE
                Case "Contabilidade"
                    ' The Contabilidade tab uses dgv_Acessos_Contabilidade. As in every branch,
                    ' its statements are joined with vbNewLine and run in a single batch.
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Query)

                    'PROGRAMA > N-FE
                Case "NF-e"
                    ' The "NF-e" caption is matched with its hyphen exactly. Its rows come from
                    ' dgv_Acessos_NFE.
                    If dgv_Acessos_NFE.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_NFE.RowCount - 1
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Query)

                    'PROGRAMA > ADMIN
                Case "Administração"
                    ' The caption "Administração" is compared with its accented characters, so the
                    ' tab text must use the same spelling and encoding.
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Administracao.RowCount - 1
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Query)

                    'PROGRAMA > ARQUIVOS
                Case "Arquivos"
                    ' The tab captioned "Arquivos" reads its form codes from
                    ' dgv_Acessos_Exportacao, not from a grid named after the caption.
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Query)

                    'PROGRAMA > CT-E
                Case "CT-e"
                    ' The "CT-e" tab uses dgv_Acessos_CTE, with the same single-batch update as
                    ' the other tabs.
                    If dgv_Acessos_CTE.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_CTE.RowCount - 1
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Query)

                    'PROGRAMA > AGRICOLA
                Case "Cereais"
                    ' The tab captioned "Cereais" reads from dgv_Acessos_Agricola. The grid name
                    ' and the caption differ, so both must be kept in step when either is renamed.
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Agricola.RowCount - 1
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES " _
                                      & "SET X_ACESSO = 1, " _
                                      & "X_VISUALIZAR = 1, " _
                                      & "X_INCLUIR = 1, " _
                                      & "X_ALTERAR = 1, " _
                                      & "X_EXCLUIR = 1, " _
                                      & "X_OCULTA_PESQUISA = 1, " _
                                      & "X_METODO = 1, " _
                                      & "X_HABILITA_CAMPOS = 1 " _
                                      & "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(i).Cells(0).Value) & " " _
                                      & "AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Query)

            End Select

            ' The loading indicator is closed before the message box opens, so the indicator does
            ' not stay up while the user reads the message.
            Loading_Fim(False)
            ' Success is reported whenever Execute did not throw. Execute's result is not read, so
            ' the message does not mean that any row actually matched.
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Pesquisar reloads the grids, so the checkboxes now show the flags that were just
            ' saved.
            Call Pesquisar()
        Catch ex As Exception
            ' Any failure in building or running the batch ends up here. The loading indicator
            ' started above is not closed on this path.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

End Class
