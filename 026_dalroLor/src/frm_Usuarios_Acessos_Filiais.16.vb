' Code-behind for a Windows Forms form. When the user confirms, the button handler sets X_METODO =
' 1 in TBL_USUARIOS_PERMISSOES_FILIAIS for each form code listed in the grid on the currently
' selected tab. The user code comes from frm_Usuarios.lbl_Cod, and the company and branch come
' from this form's permission text boxes. It builds one newline-separated batch of UPDATE
' statements, runs it with a single CnBanco.Execute, shows a success message and calls Pesquisar.
' SqlNumero checks every value placed in the SQL as a whole number and throws otherwise, so bad
' input lands in the Catch block and goes to Procedures.Trata_Erros. The txt_CME handlers hand
' focus, key and keystroke handling to shared helpers.
Imports System.Windows.Forms
Imports ADODB

Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every tab branch follows the same pattern: guard against an empty grid, loop over all rows,
    ''' append one UPDATE per row, then execute the whole batch once.
    ''' </summary>
    Private Sub btn_Metodo_Click(sender As Object, e As EventArgs) Handles btn_Metodo.Click

        Try

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels. Answering No
            ' leaves before Loading_Inicia, so no Loading_Fim is needed on that path.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' From here on, the empty-grid guards call Procedures.Loading_Fim before Exit Sub,
            ' pairing it with this Loading_Inicia on those early exits.
            Call Procedures.Loading_Inicia(False)

            Dim vCont As Integer = 0
            Dim vQtdeReg As Integer = 0
            ' vSql collects the statements for only one tab, because exactly one Case runs per
            ' click.
            Dim vSql As String = ""

            ' The branch is chosen by the tab's visible caption, so changing a TabPage's Text
            ' changes which Case matches. A caption that matches no Case runs no SQL but still
            ' shows the success message and calls Pesquisar.
            Select Case tab_Acessos.SelectedTab.Text

                '--AJUDA
                Case "Ajuda"
                    ' With no rows, the loop bounds below would be 0 To -1. This guard leaves
                    ' before any SQL is built or executed.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    ' Rows are zero-based, so for a grid with 3 rows vQtdeReg is 2 and the loop
                    ' visits indexes 0, 1 and 2.
                    vQtdeReg = dgv_Acessos_Ajuda.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Column 0 of each row supplies CD_FORMULARIO, while the user, company and
                        ' branch are the same for every row. For rows with codes 5 and 9, the
                        ' batch holds two UPDATE lines that differ only in the CD_FORMULARIO
                        ' value.
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Ajuda.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    ' Execute runs only after the loop finishes. If SqlNumero throws on any row,
                    ' no statement from this click reaches the database.
                    CnBanco.Execute(vSql)

                '--FATURAMENTO
                Case "Faturamento"
                    ' Same empty-grid guard as the other tabs, applied here to the Faturamento
                    ' grid.
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    vQtdeReg = dgv_Acessos_Faturamento.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Faturamento.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    CnBanco.Execute(vSql)

                '--FINANCEIRO
                Case "Financeiro"
                    ' This branch and the ones below have no row-count check inside the loop. The
                    ' guard here is the only empty-grid check for this tab.
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    vQtdeReg = dgv_Acessos_Financeiro.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Financeiro.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    CnBanco.Execute(vSql)

                '--Estoque
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    vQtdeReg = dgv_Acessos_Estoque.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Estoque.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    CnBanco.Execute(vSql)

                '--COMPRAS
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    vQtdeReg = dgv_Acessos_Compras.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Compras.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    CnBanco.Execute(vSql)

                '--GERENCIADOR
                Case "Gerenciador Empresa"
                    ' The caption must be the full text "Gerenciador Empresa" for this branch to
                    ' match.
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    vQtdeReg = dgv_Acessos_Gerenciador.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Gerenciador.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    CnBanco.Execute(vSql)

                '--CONTABILIDADE
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    vQtdeReg = dgv_Acessos_Contabilidade.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Contabilidade.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    CnBanco.Execute(vSql)

                '--NFE
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    vQtdeReg = dgv_Acessos_NFE.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_NFE.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    CnBanco.Execute(vSql)

                '--ADM
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    vQtdeReg = dgv_Acessos_Administracao.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Administracao.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    CnBanco.Execute(vSql)

                '--ARQUIVOS
                Case "Arquivos"
                    ' The "Arquivos" tab reads its form codes from dgv_Acessos_Exportacao, not
                    ' from a grid named after the tab.
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    vQtdeReg = dgv_Acessos_Exportacao.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Exportacao.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    CnBanco.Execute(vSql)

                '--CT-E
                Case "CT-e"
                    ' The CT-e tab follows the same pattern with dgv_Acessos_CTE.
                    If dgv_Acessos_CTE.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    vQtdeReg = dgv_Acessos_CTE.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_CTE.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    CnBanco.Execute(vSql)

                '--CEREAIS
                Case "Cereais"
                    ' The "Cereais" tab reads its form codes from dgv_Acessos_Agricola.
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub
                    vQtdeReg = dgv_Acessos_Agricola.RowCount - 1
                    For vCont = 0 To vQtdeReg
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Agricola.Rows(vCont).Cells.Item(0).Value) & " AND CD_CODUSUARIO = " & SqlNumero(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & ControlChars.NewLine
                    Next
                    CnBanco.Execute(vSql)

            End Select

            ' Reached after the selected tab's batch has executed, or when no Case matched.
            Call Procedures.Loading_Fim(False)

            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)
            ' Pesquisar runs only after Execute returns without an exception.
            Call Pesquisar()

        Catch ex As Exception
            ' The current method's name is appended to the message, so the handler that failed is
            ' visible in what Trata_Erros receives.
            Call Procedures.Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Accepts any object, such as a grid cell value or a control's Text, and returns digits ready
    ''' to concatenate into SQL.
    ''' </summary>
    Private Function SqlNumero(ByVal valor As Object) As String

        Dim numero As Long
        ' Convert.ToString turns Nothing into an empty string, so a null cell fails TryParse and
        ' throws instead of producing an empty SQL value. For example, " 42 " becomes "42", "-3"
        ' is accepted, and "4a" or a value outside the Long range throws.
        If Not Long.TryParse(Convert.ToString(valor).Trim(), numero) Then
            Throw New FormatException("Valor numérico inválido: " & Convert.ToString(valor))
        End If
        ' Long.ToString returns only an optional minus sign and digits, so no spaces or other
        ' characters from the input reach the SQL text.
        Return numero.ToString()

    End Function

    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_CME.GotFocus

        ' Procedures.ComFocus receives the form, the box, the hint "Código da Natureza." and the
        ' argument 0.
        Call Procedures.ComFocus(Me, txt_CME, "Código da Natureza.", 0)

    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As EventArgs) Handles txt_CME.LostFocus

        ' SemFocus is given 1 here, where ComFocus gets 0 on focus.
        Call Procedures.SemFocus(Me, txt_CME, 1)

    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME.KeyDown

        Try

            ' Cd_Campo_Pesq holds the key that triggers a search from this box. Other keys fall
            ' through without any action.
            If e.KeyCode = Cd_Campo_Pesq Then

                ' The KeyEventArgs is passed on as the click's EventArgs, so btn_CME_Click runs as
                ' if the button had been pressed.
                Call btn_CME_Click(sender, e)

            End If

        Catch ex As Exception
            ' Any exception from btn_CME_Click is reported from this handler, under this handler's
            ' own method name.
            Call Procedures.Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME.KeyPress

        ' The typed character's code goes through Numeros, and whatever it returns replaces the
        ' keystroke, so this box's character filtering is defined by that helper.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

End Class
