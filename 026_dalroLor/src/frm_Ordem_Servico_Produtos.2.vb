' Checks the current user's rights on this form by loading the permissions row matched by the
' form's name and the user code. When the user may not include, delete or alter, the window
' caption is marked as read-only. Any exception is passed to Trata_Erros along with the method
' name.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

#Region " Procedimentos "

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status message repaint before the query runs.
            Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim lSQLString As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                       "WHERE (DS_NOMEFORM = '" & Me.Name & "') " &
                                       "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                ' The fields read next come from the current row of the opened recordset.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, lSQLString)
                lSQLString = String.Empty

                ' The caption changes only when all three flags are False; any single True flag
                ' leaves it as it is.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    ' The suffix is appended on every call, so a second call would add it twice.
                    Text = Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

#End Region

End Class
