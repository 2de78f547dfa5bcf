' Grants the change permission to every form listed in the grid of the selected module tab, for
' the user whose code appears on frm_Usuarios. After a Yes/No confirmation, the click handler
' picks a grid by the tab caption and builds one UPDATE per grid row into a single
' newline-separated batch. It then sends that batch to CnBanco in one Execute call. Each numeric
' value passes through Codigo_Sql before it is spliced into the text. On success the loading state
' is closed, a message is shown and Pesquisar runs; on an exception control goes to Trata_Erros
' instead.
#Region "Namespaces"
Imports ADODB
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization.Charting
Imports CrystalDecisions.CrystalReports.Engine

#End Region

Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

#Region "Eventos dos Botões"

#Region "Botões Diversos"

    ''' <summary>
    ''' Turns a cell or label value into whole-number text for the SQL string. CLng parses strings
    ''' and rounds fractions to even (7.5 gives 8, 6.5 gives 6). The invariant culture keeps the
    ''' output independent of the machine's regional settings. Text that is not numeric makes CLng
    ''' throw InvalidCastException, which reaches the caller's Catch.
    ''' </summary>
    Private Shared Function Codigo_Sql(ByVal Valor As Object) As String
        Return CLng(Valor).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Sets X_ALTERAR = 1 for every row of one tab's grid. Sql starts empty on each click, so only
    ''' rows of the tab selected at that moment are sent.
    ''' </summary>
    Private Sub btn_Alterar_Click(sender As Object, e As EventArgs) Handles btn_Alterar.Click

        Try

            ' Indice and Sql are shared by all Case branches, which is safe because exactly one
            ' branch can run per click.
            Dim Indice As Integer = 0
            Dim Sql As String = "" : Dim TabSelecionada As String = ""

            ' vbDefaultButton2 makes No the default button, so pressing Enter cancels. Cancelling
            ' leaves before the loading state starts, so nothing needs ending.
            If MsgBox("CONFIRMA OPERAÇÃO?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' Started before the grid check, so an empty grid ends it before leaving.
            Loading_Inicia(False)
            ' Matching is by the visible caption, so renaming a tab means changing its Case label
            ' too. A caption that matches no Case sends no SQL but still reaches the success
            ' message below.
            TabSelecionada = tab_Acessos.SelectedTab.Text

            ' Each Case has the same shape: leave on an empty grid, loop over every row taking
            ' cell 0 as the form code, then make one Execute call.
            Select Case TabSelecionada

                Case "Ajuda"
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Example: rows with form codes 5 and 9 and a user code of 3 give two
                        ' lines. The first is "... WHERE CD_FORMULARIO = 5 AND CD_CODUSUARIO = 3"
                        ' and the second is the same with 9, each ended by vbNewLine. The user
                        ' code is read and converted again on every row.
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_Ajuda.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    ' The whole batch goes in a single Execute after the loop. If Codigo_Sql
                    ' cannot convert a value in any row, it throws before any statement of this
                    ' tab is sent.
                    CnBanco.Execute(Sql)


                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_Faturamento.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_Financeiro.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_Estoque.RowCount - 1
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_Estoque.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_Compras.RowCount - 1
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_Compras.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_Gerenciador.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_Contabilidade.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_NFE.RowCount - 1
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_NFE.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_Administracao.RowCount - 1
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_Administracao.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                ' The "Arquivos" caption is served by dgv_Acessos_Exportacao, so caption and grid
                ' name differ here.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_Exportacao.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_CTE.RowCount - 1
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_CTE.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                ' Likewise, the "Cereais" caption uses dgv_Acessos_Agricola.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                    For Indice = 0 To dgv_Acessos_Agricola.RowCount - 1
                        Sql = Sql _
                              & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " &
                              Codigo_Sql(dgv_Acessos_Agricola.Rows(Indice).Cells(0).Value) _
                              & " AND CD_CODUSUARIO = " & Codigo_Sql(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Sql)


            End Select

            ' Reached both after an executed batch and after an unmatched caption; it closes the
            ' loading state opened before the Select.
            Loading_Fim(False)
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Because MsgBox is modal, Pesquisar runs only after the success message has been
            ' dismissed.
            Call Pesquisar()

        Catch ex As Exception
            ' The method name is added so the logged error shows which event failed. This path
            ' skips Pesquisar; Trata_Erros ends the loading state.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

End Class
