' Looks up the current user's permission row for this form and marks the window title as read-only
' when inserting, deleting and altering are all denied. Any error goes to the shared error
' handler.
Imports ADODB
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Math
Imports System.Data.SqlTypes
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports dalroLor.MontagemMenu


Partial Public Class frm_Materiais_Promocao_Agrupamento
  Inherits System.Windows.Forms.Form

	Private Function Get_Permissao_User_OLD() As Byte

		Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
			' Lets the status bar repaint with the waiting message before the query blocks the
			' interface.
			Call System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is ADO's client-side cursor location.
                .CursorLocation = 3
            End With

			Dim StrSql As String

            StrSql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0L, TbPermissoes, StrSql)
			StrSql = String.Empty

			' The suffix is added only when all three flags are False. If any one is True, the
			' title stays as it is.
			If CBool(TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False) Then

                Me.Text += " - SOMENTE LEITURA"
			End If

		Catch ex As Exception

            ' The current method name is appended so the error report shows where the failure
            ' happened.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Function

End Class
