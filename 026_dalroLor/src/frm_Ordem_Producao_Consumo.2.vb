' Looks up the current user's permissions for this form and marks the window title read-only when
' the user may not insert, delete or alter. It writes a wait message to the status bar, opens the
' shared TbPermissoes recordset on CnBanco through Procedures.Abrir_RecordSet, and checks the
' flags. Any error is passed to Trata_Erros.
Partial Public Class frm_Ordem_Producao_Consumo
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the form.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The query filters on this form's Name and the current user's code.
                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)

                Sql = String.Empty

                ' The flags come from the record the recordset is on after opening. Only when all
                ' three are False is the suffix appended.
                If TbPermissoes.Fields("X_INCLUIR").Value = False _
                And TbPermissoes.Fields("X_EXCLUIR").Value = False _
                And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Text = Text & " - " & "SOMENTE LEITURA"

                End If
            End With

        Catch ex As System.Exception
            ' Adds the method name so the error report shows where it happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Function

End Class
