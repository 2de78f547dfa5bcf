' Starts a new order record on the quick-order form, or only opens a blank item line when a
' product was just saved. For a new record it may first offer to save the order being edited. It
' then resets the fields, buttons and extra information, and shows the delivery address. Any
' exception is passed to Trata_Erros.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoApiPE.Banco
Imports Mivorio.Empresarial.IntegracaoApiPE.IntegradorCentralRemessa
Imports Mivorio.Empresarial.IntegracaoTalroLix.Integracao
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.IntegracaoDeskManager
Imports Mivorio.Sincronizador
Imports Mivorio.ViaCep.Api.Response
Imports nMivorio
Imports nMivorio.Utilitarios

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region " Declarações "

#End Region
    Sub Novo(ByVal Comando As Byte)
        Try
            ' When produtoGravado is True, the current order stays open and only the item entry is
            ' reset.
            If produtoGravado = True Then
                ChamarNovoItemEmBranco()
            Else
                frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
                ' DoEvents lets the status text repaint before the slower reset below.
                Application.DoEvents()

                If Comando = 0 Then
                    ' Comando 0 is refused while the New button is disabled, and the status text
                    ' is restored before leaving.
                    If Not btn_Novo.Enabled Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub
                    ' A disabled Edit button is taken to mean an edit is in progress, so the user
                    ' is asked to save it first.
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?",
                                MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                                My.Application.Info.Title) =
                                MsgBoxResult.Yes Then

                            ' If the minimum-order check fails, nothing is saved and no new record
                            ' is started.
                            If Verifica_Minimo_Pedido() = False Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub

                            Gravar(0)
                        End If
                    End If
                End If

                If Comando = 2 Then
                    ' State 1 is ADODB's open state, so the previous order's recordset is closed
                    ' only when it is open.
                    If TbPedidos.State = 1 Then TbPedidos.Close()
                End If

                Type_Cast(Me)

                Formata_Campos()
                Controla_Botoes(1)
                Controla_Botoes_Itens(1)

                ' iniciando as funções "EXTRAS"
                Set_Informacoes_Extras(Me, -1, New Opcoes_Informacoes_Extras(True))

                ExibirEnderecoEntrega()

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch myerror As Exception
            Trata_Erros(myerror.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ChamarNovoItemEmBranco()
        Novo_Itens(0)

        txt_DescCampo = ""
        ' Clearing the flag sends the next Novo call down the full new-record path.
        Me.produtoGravado = False
        Me.focoProduto = True
    End Sub

End Class
