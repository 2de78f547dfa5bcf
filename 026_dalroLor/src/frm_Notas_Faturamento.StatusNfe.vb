' Keeps the NF-e status box and the _statusNfe field in step, and checks whether the invoice's
' client is a public entity. AtualizarStatusNfe must run before
' AtualizarDescricaoStatusNfeDataCancelamento. The second reads _statusNfe and appends the
' cancellation protocol date to the text the first one wrote.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Entities.Entidades
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Utilitarios
Imports System.Text
Imports System.Reflection
Imports cCTe_CEL.TIPOS
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Servico.Estoque
Imports ADODB
Imports Mivorio.Empresarial.Entities.Loja
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports nMivorio.Utils.Extensions
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.IntegracaoTalroLix.Entidades
Imports Mivorio.Empresarial.IntegracaoTalroLix.Dto
Imports Mivorio.Empresarial.Entities.Compartilhado
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports TiposNfse = Mivorio.Empresarial.Entities.Compartilhado.Enums.TipoNfse
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Function VerificaConfiguracaoEntidadePublica() As Boolean
        Try
            ' Blank or non-numeric client codes return False without a repository call.
            If String.IsNullOrWhiteSpace(txt_Cliente.Text) OrElse Not IsNumeric(Me.txt_Cliente.Text) Then
                Return False
            End If
            Dim codigoEntidade As Integer = CInt(Me.txt_Cliente.Text)
            Dim entidade = _entidadeRepositorio.ObterEntidade(codigoEntidade)
            ' A missing entity counts as not public.
            If entidade IsNot Nothing AndAlso entidade.EntidadePublica = TipoEntidadePublica.Sim Then
                Return True
            End If
            Return False
        Catch ex As Exception
            ' After a reported failure the function ends without Return, so it yields False.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub AtualizarStatusNfe(ByVal valorStatusNfe As Integer, ByVal descricaoStatusNfe As String)
        ' ToEnum receives NaoEnviada as its fallback value, and the result is kept nullable.
        Dim statusNfeSelecionado As EStatusNfe? = valorStatusNfe.ToEnum(EStatusNfe.NaoEnviada)
        _statusNfe = statusNfeSelecionado
        ' Shows the enum's number and the given description, for example value 2 with description
        ' X gives "2 - X". A Nothing status empties the box.
        ed_Status_NFE.Text = If(statusNfeSelecionado,
            $"{CInt(statusNfeSelecionado)} - {descricaoStatusNfe}", "")
    End Sub

    Private Sub AtualizarDescricaoStatusNfeDataCancelamento(ByVal dataProtocoloNfeCancelamento As String)
        ' When _statusNfe is Nothing, the comparison is Nothing and the If treats it as False, so
        ' the text is left unchanged.
        If Not String.IsNullOrWhiteSpace(dataProtocoloNfeCancelamento) AndAlso _statusNfe <> EStatusNfe.NaoEnviada Then
            ed_Status_NFE.Text &= " - " & dataProtocoloNfeCancelamento
        End If
    End Sub
End Class
