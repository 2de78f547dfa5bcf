Imports ADODB
Imports AutoMapper
Imports DFe.Classes.Entidades
Imports Newtonsoft.Json
Imports nMivorio.ExtensaoMetodos
Imports jalneMex.NfeControlador
Imports Mivorio.Empresarial.BD.Valid2
Imports Mivorio.Empresarial.DocumentosEletronicos
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Entities
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoFendaNor
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.UI.ViewModels
Imports System.Data.SqlClient
Imports System.Net.Http
Imports Enderecos = Mivorio.Empresarial.Entities.Entities.Enderecos
Imports Utilitarios = Mivorio.Empresarial.Utilitarios.Utilitarios

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

#Region "Atributos"


#End Region

    ''' <summary>
    ''' Runs while the form is closing. Only the Yes branch awaits anything, so the handler returns
    ''' only once the save chain ends.
    ''' </summary>
    Private Async Sub frm_Notas_Faturamento_NFSe_Closed(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths


#Disable Warning BC42105 ' Function doesn't return a value on all code paths
        ' A close already cancelled (the unsaved-record prompt) keeps the form without asking again.
        If e.Cancel Then Exit Sub
        ' Button1 is the default, so pressing Enter chooses Yes and saves.
        Select Case MessageBox.Show("Deseja salvar as alterações ?",
                                    "Exclusão",
                                   MessageBoxButtons.YesNoCancel,
                                    MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button1)

            Case DialogResult.Yes
                Await frm_Notas_Faturamento_NFSe_Closing(sender, e)
            Case DialogResult.No
                ' No saves nothing and releases the form, so pending edits are dropped.
                Call Me.Dispose()
            Case DialogResult.Cancel
                ' Cancel skips both saving and disposal, keeping the edits on screen.
                e.Cancel = True
                Call Me.Show()
        End Select

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    End Sub

    ''' <summary>
    ''' The invoice, then the orders, then the history are saved, each call finishing before the
    ''' next. No result is ever assigned, so the task always yields False.
    ''' </summary>
    Private Async Function frm_Notas_Faturamento_NFSe_Closing(sender As Object, e As EventArgs) As Task(Of Boolean)

        'Salvar a Nota antes de Sair do Sistema...
        Call Salvar_Nota()

        Call Salvar_Excluir_Pedidos_Clientes()

        Call Salvar_Excluir_Historicos()

    End Function

End Class
