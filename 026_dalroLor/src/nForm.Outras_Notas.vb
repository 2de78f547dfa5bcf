' Labels the form's caption as read-only when the current user's permission row for this form
' grants no insert, delete or alter right.
Imports ADODB

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

#Region "Funções"
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the query blocks.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Quotes in the form name are doubled so it stays one SQL literal.
                Dim query As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name.Replace("'", "''") & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, query)
                query = String.Empty
                ' Any single granted right leaves the caption unchanged.
                If TbPermissoes!X_INCLUIR = False And
                    TbPermissoes!X_EXCLUIR = False And
                    TbPermissoes!X_ALTERAR = False Then
                    Me.Text = Me.Text + " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Function
#End Region
End Class
