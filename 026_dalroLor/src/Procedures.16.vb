' Shared helpers for the user's key settings, field focus styling and row deletion, with all state
' kept in module-level globals and the main form's status bar. ComFocus and SemFocus are a pair:
' the first is called when a field gains focus, saving its text in txt_DescCampo, tinting it and
' drawing a border; the second is called on leave, erasing the border and normalising the typed
' text. Deleta_RegTabela deletes row by row through an ADO recordset, stamping the current user on
' each row and updating the D4 register for budget rows. Deleta_Dados does the same
' stamp-then-delete as two set-based SQL commands. Errors are passed to Trata_Erros with the
' failing method's name.
Imports System.Text.RegularExpressions
Imports ADODB
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Win32
Imports System.Reflection
Imports nMivorio.TabOrder
Imports System.Drawing
Imports System.Math
Imports dalroLor.ConexaoBd

Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Mivorio.Empresarial.Utilitarios

Partial Public Module Procedures
    Sub SetTeclasUsuario(usuarioCodigo As Integer)
        Dim integracaoLogin As New IntegracaoLogin
        ' The repository is built on the shared base instance, and the key settings it returns for
        ' this user are loaded into global variables by the login integration.
        Dim usuariosRepositorio As New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
        integracaoLogin.CarregaVariaveisGlobaisTeclasUsuario(usuariosRepositorio.ObterTeclasConfiguracao(usuarioCodigo))
    End Sub
    Sub Cor_Borda(ByVal Formulario As System.Windows.Forms.Form, ByVal Campo As System.Windows.Forms.Control, ByVal Cor As System.Drawing.Color)
        Try
            ' Control locations are relative to the parent, so drawing on the parent's surface
            ' places the rectangle exactly around the control's bounds. Drawing made through
            ' CreateGraphics is not kept, so the parent's next repaint wipes it.
            Dim objBrush As System.Drawing.Graphics = Campo.Parent.CreateGraphics
            Dim Borda As New System.Drawing.Pen(Cor, 2) 'Borda aumentada para 2, p/ ficar + visível.
            objBrush.DrawRectangle(Borda, New System.Drawing.Rectangle(Campo.Location, Campo.Size))
            Borda.Dispose()
            objBrush.Dispose()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    Public Sub ComFocus(ByVal Formulario As System.Windows.Forms.Form, ByVal Campo As System.Windows.Forms.Control, Optional ByVal Info As String = "", Optional ByVal Comando As Integer = 0)
        Try
            ' The text on entry is kept in a global, where other code can read it after the user
            ' edits the field.
            txt_DescCampo = Campo.Text
            Campo.BackColor = System.Drawing.Color.Lavender
            Cor_Borda(Formulario, Campo, System.Drawing.SystemColors.ActiveCaption)

            ' Comando 0 shows Info as is; 1 appends the description of the search key held in
            ' Cd_Campo_Pesq; any other value leaves the status bar unchanged.
            Select Case Comando
                Case 0
                    frm_Principal.st_Status.Text = Info
                Case 1
                    frm_Principal.st_Status.Text = Info + " - " + Busca_Descricao_Tecla(Cd_Campo_Pesq) + " p/ Pesquisar."
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    Public Sub SemFocus(ByVal Formulario As System.Windows.Forms.Form, ByVal Campo As System.Windows.Forms.Control, Optional ByVal Tipo As Byte = 1)
        Try
            ' Tipo 1 and 2 both restore white; any other value keeps the current colour.
            Select Case Tipo
                Case 1
                    Campo.BackColor = System.Drawing.Color.White
                Case 2
                    Campo.BackColor = System.Drawing.Color.White
            End Select

            ' Redraws the focus border in the face colour so that it no longer shows.
            Cor_Borda(Formulario, Campo, System.Drawing.SystemColors.ButtonFace)
            ' Runs of spaces collapse and the ends are trimmed before the pipe is removed, so "
            ' ana   maria |" becomes "ana maria " with the trailing space left in.
            Campo.Text = Trim(Regex.Replace(Campo.Text, " +", " "))
            Campo.Text = Replace(Campo.Text, "|", "")
            ' With format 2 only the first character is uppercased, and the rest keeps its case.
            ' Empty text stays empty, because both Mid calls return "".
            Select Case Nr_Formato_Letras 'Grava com a 1ª Letra Maiuscula
                Case 2
                    ' TypeName gives the runtime class name, so only a plain TextBox is checked
                    ' for a password mask; masked text (# or *) is left as typed.
                    If TypeName(Campo) = "TextBox" Then
                        Select Case CType(Campo, System.Windows.Forms.TextBox).PasswordChar
                            Case "#"c, "*"c
                            Case Else
                                Campo.Text = Mid(Campo.Text.ToUpper, 1, 1) & Mid(Campo.Text, 2, Len(Campo.Text))
                        End Select
                    Else
                        Campo.Text = Mid(Campo.Text.ToUpper, 1, 1) & Mid(Campo.Text, 2, Len(Campo.Text))
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    Sub ComFocus_ToolStrip(ByVal Formulario As System.Windows.Forms.Form, ByVal Campo As ToolStripTextBox, ByVal Info As String, ByVal Comando As Integer)
        Try
            txt_DescCampo = Campo.Text
            ' A ToolStripTextBox has no parent location to outline, so only the colour and status
            ' bar change here.
            Campo.BackColor = System.Drawing.Color.Lavender
            Select Case Comando
                Case 0
                    frm_Principal.st_Status.Text = Info
                Case 1
                    frm_Principal.st_Status.Text = Info + " - " + Busca_Descricao_Tecla(Cd_Campo_Pesq) + " p/ Pesquisar."
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    Sub SemFocus_ToolStrip(ByVal Formulario As System.Windows.Forms.Form, ByVal Campo As ToolStripTextBox, ByVal Tipo As Byte)
        Try
            Select Case Tipo
                Case 1
                    Campo.BackColor = System.Drawing.Color.White
                Case 2
                    Campo.BackColor = System.Drawing.Color.White
            End Select
            ' Only spaces are normalised here; pipes and letter case are not touched.
            Campo.Text = Trim(Regex.Replace(Campo.Text, " +", " "))
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    Public Sub Deleta_RegTabela(ByVal Tabela As String, ByVal Campo As String, ByVal Valor As String)
        Dim Tb_Itens_Delete As New Recordset
        Try
            If Len(Tabela) = 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens a Excluir."
            Application.DoEvents()

            ' Valor goes into the SQL text as is, so a text value must arrive already quoted.
            Dim Strsql As String = "", Campo_Item As String = String.Empty

            If Trim(X_Pdv) <> "" Then
                If X_Pdv = True Then
                    ' Mid from position 9 skips an eight-character prefix, e.g.
                    ' "DBO.TBL_ORCAMENTOS_ITENS" gives "ORCAMENTOS_ITENS". Only those budget
                    ' tables, in PDV mode, also select CD_ITEM for the D4 update below.
                    If Mid(Tabela, 9, 50) = "ORCAMENTOS_ITENS" Or Mid(Tabela, 9, 50) = "ORCAMENTOS_SERVICOS" Then
                        Campo_Item = " CD_ITEM, "
                    End If
                End If
            End If

            With Tb_Itens_Delete
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount give the real row count, which the check
                ' below depends on.
                .CursorLocation = CursorLocationEnum.adUseClient
                Try
                    If Campo_Item = "" Then
                        Strsql = "SELECT " & Tabela & "." & Campo & ", CD_USUARIOAT FROM " & Tabela & " WHERE (" & Tabela & "." & Campo & " = " & Valor & ")"
                    Else
                        Strsql = "SELECT " & Tabela & "." & Campo & "," & Campo_Item & "CD_USUARIOAT FROM " & Tabela & " WHERE (" & Tabela & "." & Campo & " = " & Valor & ")"
                    End If

                    .Open(Strsql, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Catch
                    ' If the first query fails, for example when the table has no CD_USUARIOAT
                    ' column, it is retried with just the key column.
                    Strsql = "SELECT " & Tabela & "." & Campo & " FROM " & Tabela & " WHERE (" & Tabela & "." & Campo & " = " & Valor & ")"
                    .Open(Strsql, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                End Try
                Strsql = String.Empty
                If .RecordCount > 0 Then
                    While Not .EOF
                        Try
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário Exclusão - Log."
                            Application.DoEvents()
                            ' The current user is saved on the row before it is deleted so the
                            ' delete can be attributed. A table without this column fails silently
                            ' here and deletion goes on.
                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            .Update()
                        Catch
                        End Try

                        If Trim(X_Pdv) <> "" Then
                            If X_Pdv = True Then
                                If Mid(Tabela, 9, 50) = "ORCAMENTOS_ITENS" Then
                                    ' Each budget row deleted in PDV mode is reported to the D4
                                    ' register with the parent key Valor and the row's CD_ITEM,
                                    ' before the row is removed.
                                    Atualiza_Registro_D4(Valor, Tb_Itens_Delete.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", True, 2)
                                ElseIf Mid(Tabela, 9, 50) = "ORCAMENTOS_SERVICOS" Then
                                    Atualiza_Registro_D4(Valor, Tb_Itens_Delete.Fields("CD_ITEM").Value, "ORCAMENTO_SERVICO", True, 2)
                                End If
                            End If
                        End If
                        frm_Principal.st_Status.Text = "Aguarde... Excluíndo Itens Relacionados."
                        Application.DoEvents()
                        ' Delete removes the current row; MoveNext then advances until EOF, so
                        ' every matching row is processed.
                        .Delete()
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            Tb_Itens_Delete = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' A pending edit is cancelled only when the recordset is open (state 1) and on a
            ' record, so CancelUpdate is not called where there is nothing to cancel.
            If Tb_Itens_Delete IsNot Nothing AndAlso Tb_Itens_Delete.State = 1 AndAlso Not Tb_Itens_Delete.BOF AndAlso Not Tb_Itens_Delete.EOF Then Tb_Itens_Delete.CancelUpdate()
            Fechar_Recordset(Tb_Itens_Delete)
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    Sub Deleta_Dados(ByVal Tabela As String, ByVal Filtro As String)
        Try
            ' A blank filter exits early, so no DELETE is sent without a condition.
            If Trim(Filtro) = "" Then Exit Sub
            If Len(Tabela) = 0 Then Exit Sub
            ' Only the uppercase "DBO." prefix is stripped, then added back in both statements, so
            ' "DBO.TBL_X" and "TBL_X" end up the same.
            Tabela = Replace(Tabela, "DBO.", "")

            Try
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Usuário Exclusão."
                Application.DoEvents()
                ' The user and time are stamped on the matching rows before the DELETE. Errors
                ' here are ignored, so tables without these columns are still deleted from.
                ConexaoBd.CnBanco.Execute("UPDATE DBO." & Tabela & " SET CD_USUARIOAT = " & Codigo_Usuario & ", DT_ATUALIZACAO = GETDATE() WHERE " & Filtro, Missing.Value, -1)
            Catch
            End Try

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            Dim StrSql_Delete As String = "DELETE FROM DBO." & Tabela & " WHERE (" & Filtro & ")"
            ConexaoBd.CnBanco.Execute(StrSql_Delete, Missing.Value, -1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Private Sub AtualizarRegistroD4ExclusaoPAF(tabela As String, filtro As String)
        ' Uppercasing lets the uppercase patterns match filters written in any case.
        filtro = filtro.ToUpper()

        ' Each pattern finds a column name, optional spaces, "=" and a number. The digits are then
        ' taken from the match, e.g. "cd_orcamento = 15 and cd_item=3" yields "15" and "3". With
        ' no match both steps return "", so empty keys are passed on.
        Dim regexCdOrcamento As Regex = New Regex("CD_ORCAMENTO\s*?=\s*?\d+")
        Dim regexCdOrdem As Regex = New Regex("CD_ORDEM\s*?=\s*?\d+")
        Dim regexCdItemOuServico As Regex = New Regex("CD_ITEM\s*?=\s*?\d+")
        Dim regexColetarApenasNumeros As Regex = New Regex("\d+")

        ' Table names are compared exactly, so they must be given without the DBO. prefix and in
        ' uppercase. Each table gets its own check, and at most one can match.
        If tabela.Equals("TBL_ORCAMENTOS_ITENS") Then
            Atualiza_Registro_D4(regexColetarApenasNumeros.Match(regexCdOrcamento.Match(filtro).Value).Value,
                                 regexColetarApenasNumeros.Match(regexCdItemOuServico.Match(filtro).Value).Value,
                                 "ORCAMENTO_ITEM", True, 2)
        End If

        If tabela.Equals("TBL_ORCAMENTOS_SERVICOS") Then
            Atualiza_Registro_D4(regexColetarApenasNumeros.Match(regexCdOrcamento.Match(filtro).Value).Value,
                                 regexColetarApenasNumeros.Match(regexCdItemOuServico.Match(filtro).Value).Value,
                                 "ORCAMENTO_SERVICO", True, 2)
        End If

        ' Work-order tables use CD_ORDEM instead of CD_ORCAMENTO as the parent key.
        If tabela.Equals("TBL_ORDEM_SERVICO_ITENS") Then
            Atualiza_Registro_D4(regexColetarApenasNumeros.Match(regexCdOrdem.Match(filtro).Value).Value,
                                 regexColetarApenasNumeros.Match(regexCdItemOuServico.Match(filtro).Value).Value,
                                 "ORDEM_SERVICO_ITEM", True, 2)
        End If

        If tabela.Equals("TBL_ORDEM_SERVICO_SERVICOS") Then
            Atualiza_Registro_D4(regexColetarApenasNumeros.Match(regexCdOrdem.Match(filtro).Value).Value,
                                 regexColetarApenasNumeros.Match(regexCdItemOuServico.Match(filtro).Value).Value,
                                 "ORDEM_SERVICO_SERVICOS", True, 2)
        End If
    End Sub
End Module
