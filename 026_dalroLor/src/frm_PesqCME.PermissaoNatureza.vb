Imports System.Reflection

Partial Public Class frm_PesqCME

    ''' <summary>
    ''' Reads whether the company limits the stock natures to each user or group's access list
    ''' (TBL_EMPRESAS.X_NATUREZA_ESTOQUE_USUARIO) into Usa_Controle_Natureza_Estoque.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            Dim Controle As Object = Busca_Valor_Parametros("SELECT X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = ?", Codigo_Empresa)
            Usa_Controle_Natureza_Estoque = If(Controle IsNot Nothing AndAlso CBool(Controle), CByte(1), CByte(0))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With the company's nature control on, the nature of the current row must be in the access
    ''' list of the user's group (TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE) or, without a group, of
    ''' the user (TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE); otherwise the user is told and False comes
    ''' back. User 0 and a company without the control always pass.
    ''' </summary>
    Private Function Verifica_Permissao_Natureza() As Boolean
        Try
            If Codigo_Usuario = 0 OrElse Usa_Controle_Natureza_Estoque = 0 Then Return True
            If dgv_Pesquisa.CurrentRow Is Nothing Then Return False

            Dim Cod_CME As Long = CLng(dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value)
            Dim Total As Object
            If IsNumeric(Cod_Grupo_Usuario) Then
                Total = Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE WHERE CD_GRUPO = ? AND CD_CME = ?", CLng(Cod_Grupo_Usuario), Cod_CME)
            Else
                Total = Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE WHERE CD_CODUSUARIO = ? AND CD_CME = ?", Codigo_Usuario, Cod_CME)
            End If
            If IsNumeric(Total) AndAlso CLng(Total) > 0 Then Return True

            MsgBox("USUÁRIO SEM PERMISSÃO DE ACESSO A ESSA NATUREZA DE ESTOQUE.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Several selected rows: the codes go to Variaveis.codigos_Pesquisados (";" between them),
    ''' Codigo_Pesquisado is -1 and SelecionouRegistroPesquisa is set, as the other searches do;
    ''' the report screens also get them through Multi_Selecao_Relatorios.
    ''' </summary>
    Private Sub Multi_Selecao()
        Try
            Dim Codigos As New List(Of String)
            For Each Linha As DataGridViewRow In dgv_Pesquisa.Rows
                If Linha.Selected Then Codigos.Add(Convert.ToString(Linha.Cells("CD_CME").Value))
            Next
            Codigo_Pesquisado = -1
            SelecionouRegistroPesquisa = True
            codigos_Pesquisados = String.Join(";", Codigos)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
