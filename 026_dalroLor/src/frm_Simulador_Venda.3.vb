' Looks up this form's permissions for the current user and marks the caption read-only when none
' of insert, delete or alter is granted; errors go to the shared handler.
Partial Public Class frm_Simulador_Venda
    Inherits System.Windows.Forms.Form

#Region " windows form designer generated code "

#End Region

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Doubling single quotes keeps the form name a valid SQL literal.
            Dim sqlPermissao As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Replace(Me.Name, "'", "''") & "') AND (CD_CODUSUARIO = " & CStr(Variaveis.Codigo_Usuario) & ")"

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, sqlPermissao)
            sqlPermissao = String.Empty

            ' Only the current row is read, and all three flags must be False.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

End Class
