Imports dalroLor.FuncoesGlobais
Imports System.Data.SqlClient
Imports nMivorio.Funcoes.Texto

Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

#Region "Procedimentos"
    ''' <summary>
    ''' Comando 0 comes from the Novo button and 2 from the grid's ADD_NEW. Any other value skips
    ''' both checks and creates the record directly.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status bar repaint before the work starts.
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then 'Chamada pelo botão Novo.

                'Verifica se o botão Novo realmente está ativo.
                With btn_Novo
                    If .Enabled = False Then Exit Sub
                End With

                'Verifica se o botão Editar está inativo,
                'pois, caso esteja, então deve salvar primeiro
                'o registro que estava sendo editado.
                With btn_Editar
                    ' When Editar is enabled, the save prompt is skipped.
                    If .Enabled = True Then GoTo Pula_Aqui
                End With

                If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If

            End If

Pula_Aqui:

            If Comando = 2 Then 'Chamada por um ADD_NEW do DBGRID.

                'Verifica se existe algum registro aberto,
                'então fecha o mesmo.
                With TbPreCalculo
                    ' State 1 is adStateOpen, so only an open recordset is closed.
                    If .State = 1 Then .Close()
                End With

            End If

            'Cria um novo registro.
            Type_Cast(Me)

            Call Formata_Campos()

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On error, the status text is left at the waiting message.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub
#End Region

End Class
