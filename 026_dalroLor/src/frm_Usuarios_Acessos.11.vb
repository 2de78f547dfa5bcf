' Grants the include permission to a user for every form listed in the grid of the currently
' selected tab. After the user confirms, the tab's caption picks one of twelve grids. Each row of
' that grid adds one UPDATE on the user permission table, keyed by the form code in its first cell
' and by the user code shown on frm_Usuarios. All the statements then go to the database in a
' single Execute call. Any exception is handed to Trata_Erros together with the handler's name and
' the form's name.
Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

#Region "BTN"
#Region "INCLUIR"
    Private Sub btn_Incluir_Click(sender As Object, e As EventArgs) Handles btn_Incluir.Click
        Try

            ' No is the default button, so pressing Enter cancels. Cancelling leaves before
            ' Loading_Inicia runs, so no matching Loading_Fim is needed.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            Loading_Inicia(False)

            ' VL_COMANDOS collects one UPDATE per grid row, separated by CRLF, so the whole tab is
            ' sent as one batch.
            Dim i As Integer = 0
            Dim VL_COMANDOS As String = ""

            ' The tab caption, not its name or index, selects the grid. If a caption matches no
            ' Case, no statement runs, but the success message and Pesquisar still follow.
            Select Case tab_Acessos.SelectedTab.Text

                Case "Ajuda"
                    ' An empty grid ends the operation without a message. Loading_Fim balances the
                    ' earlier Loading_Inicia.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Every row is granted, not only the selected ones. Cell 0 holds the form
                        ' code, and lbl_Cod on the default frm_Usuarios instance holds the user
                        ' code. Both go through CLng, so non-numeric text raises an exception that
                        ' lands in the Catch. Example: rows with codes 5, 8 and 12 for user 7
                        ' yield three lines, the last being UPDATE ... SET X_INCLUIR = 1 WHERE
                        ' CD_FORMULARIO = 12 AND CD_CODUSUARIO = 7.
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ' A single Execute call sends the whole batch. If it raises, control jumps to
                    ' the Catch and the success message is skipped.
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)

                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)

                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        ' Same pattern as the tabs above, building one UPDATE per row of the
                        ' Financeiro grid.
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)

                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Estoque.RowCount - 1
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)

                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Compras.RowCount - 1
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)

                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)


                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)

                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_NFE.RowCount - 1
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)


                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Administracao.RowCount - 1
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)

                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        ' The Arquivos tab is backed by the Exportacao grid, so its caption and
                        ' grid names differ.
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)

                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_CTE.RowCount - 1
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)

                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Agricola.RowCount - 1
                        ' The Cereais tab is backed by the Agricola grid.
                        VL_COMANDOS &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(VL_COMANDOS)

            End Select

            ' Reached after any Case has run its batch, and also when no Case matched the caption.
            Loading_Fim(False)

            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' MsgBox is modal, so Pesquisar runs only after the user dismisses the success
            ' message.
            Pesquisar()

        Catch ex As Exception
            ' The method name is read by reflection at run time and appended under the Natureza do
            ' Evento label. Me.Name identifies the form, and the third argument is passed as
            ' Nothing.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#End Region

End Class
