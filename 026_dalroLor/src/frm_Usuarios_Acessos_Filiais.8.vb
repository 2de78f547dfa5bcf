' Clears every permission flag for the forms listed in whichever tab grid is selected, for one
' user at one company and branch. The click handler asks for confirmation and shows a loading
' indicator. It then turns each grid row into an UPDATE statement and sends the whole batch in one
' Execute call on the shared ADODB connection. Finally it reports success and calls Pesquisar. The
' user code comes from the label on frm_Usuarios, and the company and branch come from this form's
' text boxes, so both must hold numbers before the button is pressed.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

#Region "BOTOES LIMPAR, TOTAL E NENHUM"


    ''' <summary>
    ''' Sets all eight X_ flags to 0 for each form code found in column 0 of the active tab's grid.
    ''' The caption of the selected tab decides which grid is read, and each case repeats the same
    ''' check, build and execute pattern.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click

        Try

            ' DefaultButton2 makes No the focused choice, so pressing Enter cancels without
            ' touching the database.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                Exit Sub

            End If

            ' Each early exit for an empty grid and the normal end call Loading_Fim(False) to
            ' close what this call opened.
            Loading_Inicia(False)

            Dim I As Integer
            ' Collects one UPDATE per row, each ending in vbNewLine, so a grid of 3 rows yields 3
            ' statements sent in a single round trip.
            Dim str As String = ""

            I = 0

            ' Matching is by the exact caption text. If a caption matches no case, nothing is sent
            ' to the database, yet the success message and Pesquisar still run.
            Select Case tab_Acessos.SelectedTab.Text

                Case "Ajuda"

                    ' With no rows there is nothing to clear, so the indicator is closed and the
                    ' handler returns without any message.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    ' The loop covers rows 0 through RowCount - 1. On the first row str is still
                    ' empty, so the statements start at the beginning of the batch.
                    For I = 0 To dgv_Acessos_Ajuda.RowCount - 1

                        If dgv_Acessos_Ajuda.RowCount <= 0 Then

                            Exit Sub

                        End If

                        ' Every value is passed through CLng before concatenation. A blank or
                        ' non-numeric cell, label or text box raises an exception, which jumps to
                        ' the Catch before Execute, so nothing is sent. For example, cell 15, user
                        ' 7, company 1 and branch 2 produce WHERE CD_FORMULARIO = 15 AND
                        ' CD_CODUSUARIO = 7 AND (CD_EMPRESA = 1) AND (CD_FILIAL = 2). A row with
                        ' no matching record is updated zero times, and no record is created.
                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

                ' Same pattern as the Ajuda case, applied to the Faturamento grid and also keeping
                ' the in-loop row-count check.
                Case "Faturamento"

                    If dgv_Acessos_Faturamento.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    For I = 0 To dgv_Acessos_Faturamento.RowCount - 1

                        If dgv_Acessos_Faturamento.RowCount <= 0 Then

                            Exit Sub

                        End If

                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

                ' From this case on, the loop has no inner row-count check, because the check
                ' before the loop already ensured at least one row.
                Case "Financeiro"

                    If dgv_Acessos_Financeiro.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    ' Column 0 of the Financeiro grid must hold the form code, as in every other
                    ' grid, because that is the only cell read.
                    For I = 0 To dgv_Acessos_Financeiro.RowCount - 1

                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

                ' Clears the forms listed in the Estoque grid, building the same WHERE clause from
                ' the same user, company and branch.
                Case "Estoque"

                    If dgv_Acessos_Estoque.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    For I = 0 To dgv_Acessos_Estoque.RowCount - 1

                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

                ' Clears the forms listed in the Compras grid, using the same batch that is
                ' executed once after the loop.
                Case "Compras"

                    If dgv_Acessos_Compras.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    For I = 0 To dgv_Acessos_Compras.RowCount - 1

                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

                ' The caption "Gerenciador Empresa" maps to dgv_Acessos_Gerenciador, so this
                ' string and the tab caption must stay identical.
                Case "Gerenciador Empresa"

                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    For I = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

                ' Clears the forms listed in the Contabilidade grid for the chosen company and
                ' branch only. Other branches keep their flags.
                Case "Contabilidade"

                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    For I = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

                ' The caption "NF-e" includes the hyphen and maps to dgv_Acessos_NFE.
                Case "NF-e"

                    If dgv_Acessos_NFE.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    For I = 0 To dgv_Acessos_NFE.RowCount - 1

                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

                ' The caption is matched with its accented letters, so "Administração" must be
                ' written exactly as shown on the tab.
                Case "Administração"

                    If dgv_Acessos_Administracao.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    For I = 0 To dgv_Acessos_Administracao.RowCount - 1

                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

                ' The caption "Arquivos" is served by the grid named dgv_Acessos_Exportacao, so
                ' the caption and grid names differ here.
                Case "Arquivos"

                    If dgv_Acessos_Exportacao.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    For I = 0 To dgv_Acessos_Exportacao.RowCount - 1

                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

                ' The caption "CT-e" maps to dgv_Acessos_CTE and follows the same empty check,
                ' build and execute steps.
                Case "CT-e"

                    If dgv_Acessos_CTE.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    For I = 0 To dgv_Acessos_CTE.RowCount - 1

                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

                ' The caption "Cereais" is served by dgv_Acessos_Agricola, which is another case
                ' where the tab and grid names differ.
                Case "Cereais"

                    If dgv_Acessos_Agricola.RowCount <= 0 Then

                        Loading_Fim(False)
                        Exit Sub

                    End If

                    For I = 0 To dgv_Acessos_Agricola.RowCount - 1

                        str &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next

                    'Envia os comando em SQL para o Banco de Dados.
                    ConexaoBd.CnBanco.Execute(str)

            End Select

            ' This step is reached only after Execute returns without an exception, or when no
            ' case matched. The indicator is closed before the modal message box appears.
            Loading_Fim(False)
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            ' Pesquisar is called after the database changes, so whatever it queries sees the
            ' zeroed flags.
            Pesquisar()

        Catch ex As Exception

            ' Errors from CLng conversions, the grid access or Execute end up here. The text
            ' passed to Trata_Erros combines the exception message with this method's name,
            ' obtained through reflection, and the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
