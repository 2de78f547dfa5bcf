' Gathers what an outgoing email needs: it collects wallet (carteira) codes for the selected
' invoice records, writes each wallet's deposit PDF to disk as an attachment, and reads per-entity
' flags for sending DANFE and boleto PDFs. AlimentarListaCarteira fills the shared listaCarteiras,
' which AdicionarArquivosDeposito then reads, so it must run first. Deposit files go under
' caminhoRaiz, which must be set beforehand. Attachments shown in lst_Anexos are kept unique by
' file name.
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities.Dtos.Request
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.BD.Tabelas
Imports System.IO
Imports System.Net.Mail
Imports System.Linq
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios.Dtos
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Email
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Root folder where the deposit PDFs are written; AdicionarArquivosDeposito builds every file
    ''' path from it.
    ''' </summary>
    Private caminhoRaiz As String

#Region "Funçoes Privadas"

    ''' <summary>
    ''' tipoNota 1 looks up billing invoices and 2 other issued invoices. Only new, positive codes
    ''' are added, so listaCarteiras [5] with query result [5, 0, 7, 7] becomes [5, 7].
    ''' </summary>
    Private Sub AlimentarListaCarteira(listaLancamentos As List(Of Integer), tipoNota As Integer)


        If listaLancamentos.Count > 0 Then

            Dim listaCodigoCarteira As List(Of Integer)

            If tipoNota = 1 Then
                listaCodigoCarteira = BuscarListaCodigoCarteiraNotasFaturamento(listaLancamentos)
            ElseIf tipoNota = 2 Then
                listaCodigoCarteira = BuscarListaCodigoCarteiraOutrasNotas(listaLancamentos)
            End If

            For Each itemCarteira In listaCodigoCarteira
                If Not listaCarteiras.Contains(itemCarteira) Then
                    If itemCarteira > 0 Then
                        listaCarteiras.Add(itemCarteira)
                    End If
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Open invoice forms are checked in a fixed order: billing, billing NFS-e, then other
    ''' invoices. The first one with a non-empty wallet field wins, and an empty string means none
    ''' was found.
    ''' </summary>
    Private Function SelecionaCodigoCarteiraNotaFiscal() As String

        Dim codigoCarteira As String

        If Not IsNothing(frm_Notas_Faturamento) AndAlso Not String.IsNullOrEmpty(frm_Notas_Faturamento.txt_Carteira.Text) Then
            codigoCarteira = frm_Notas_Faturamento.txt_Carteira.Text
        ElseIf Not IsNothing(frm_Notas_Faturamento_NFSe) AndAlso Not String.IsNullOrEmpty(frm_Notas_Faturamento_NFSe.txt_Carteira.Text) Then
            codigoCarteira = frm_Notas_Faturamento_NFSe.txt_Carteira.Text
        ElseIf Not IsNothing(frm_Outras_Notas) AndAlso Not String.IsNullOrEmpty(frm_Outras_Notas.txt_Carteira.Text) Then
            codigoCarteira = frm_Outras_Notas.txt_Carteira.Text
        Else
            codigoCarteira = ""
        End If

        Return codigoCarteira

    End Function

    ''' <summary>
    ''' Each wallet produces at most one file, named Deposito_Carteira_{code}.pdf. An existing file
    ''' with that name is overwritten.
    ''' </summary>
    Private Sub AdicionarArquivosDeposito()

        If listaCarteiras.Count > 0 Then
            For Each numeroCarteira In listaCarteiras
                Dim depositoPdf = BuscarPDFCarteiraDeposito(CStr(numeroCarteira))
                Dim caminhoArquivoDeposito = String.Format("{0}\Deposito_Carteira_{1}.pdf", caminhoRaiz, numeroCarteira)
                ' A wallet with no stored deposit PDF is skipped, so no file or attachment path is
                ' produced for it.
                If Not String.IsNullOrEmpty(depositoPdf) Then
                    File.WriteAllBytes(caminhoArquivoDeposito, Convert.FromBase64String(depositoPdf))
                    listaEnderecosArquivos.Add(caminhoArquivoDeposito)
                End If
            Next
        End If

    End Sub

    Private Function BuscarCodigoCarteiraNotasFaturamento(codigoLancamento As String) As String

        Dim numeroLancamento As Long
        ' Text that is not a Long returns Nothing before any query runs, so only a parsed number
        ' is placed into the SQL.
        If Not Long.TryParse(codigoLancamento, numeroLancamento) Then
            Return Nothing
        End If

        Dim query As String = $"SELECT CD_CARTEIRA FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {numeroLancamento}"

        Return _repositorioBase.BuscarPorQuery(Of String)(query)

    End Function

    Private Function BuscarCodigoCarteiraOutrasNotas(codigoLancamento As String) As String

        Dim numeroLancamento As Long
        If Not Long.TryParse(codigoLancamento, numeroLancamento) Then
            Return Nothing
        End If

        Dim query As String = $"SELECT CD_CARTEIRA FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {numeroLancamento}"

        Return _repositorioBase.BuscarPorQuery(Of String)(query)

    End Function

    Private Function BuscarListaCodigoCarteiraNotasFaturamento(listaLancamentos As List(Of Integer)) As List(Of Integer)

        ' The codes are joined into an IN list, so [10, 20] becomes "IN (10,20)". The result holds
        ' one wallet code per matching row and may include duplicates.
        Dim query As String = $"SELECT CD_CARTEIRA FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO IN ({String.Join(",", listaLancamentos)})"

        Return _repositorioBase.BuscarTodosPorQuery(Of Integer)(query)

    End Function

    Private Function BuscarListaCodigoCarteiraOutrasNotas(listaLancamentos As List(Of Integer)) As List(Of Integer)

        Dim query As String = $"SELECT CD_CARTEIRA FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA IN ({String.Join(",", listaLancamentos)})"

        Return _repositorioBase.BuscarTodosPorQuery(Of Integer)(query)

    End Function

    Private Function EnviaDanfePDF(codigoEntidade As String) As Boolean

        ' A non-numeric code returns False before its text is concatenated into the filter.
        If Not IsNumeric(codigoEntidade) Then
            Return False
        End If

        ' The X_ENVIAR_DANFE_PDF value read for the entity is converted to Boolean on assignment.
        Dim enviarDanfePdf As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & codigoEntidade, "", "")

        Return enviarDanfePdf

    End Function

    Private Function EnviaBoletoPDF(codigoEntidade As String) As Boolean

        If Not IsNumeric(codigoEntidade) Then
            Return False
        End If

        Dim enviarBoletoPdf As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & codigoEntidade, "", "")

        Return enviarBoletoPdf

    End Function

    Private Function AdicionarAnexoUnico(caminhoArquivo As String) As Boolean

        If String.IsNullOrWhiteSpace(caminhoArquivo) Then
            Return False
        End If

        If Not File.Exists(caminhoArquivo) Then
            Return False
        End If

        Dim nomeArquivo As String = Path.GetFileName(caminhoArquivo)

        ' Duplicates are matched by file name alone, ignoring case and folder. So with
        ' C:\a\Nota.pdf listed, D:\b\NOTA.PDF is rejected and the method returns False.
        If lst_Anexos.Items.Cast(Of String)().Any(Function(i) Path.GetFileName(i).Equals(nomeArquivo, StringComparison.OrdinalIgnoreCase)) Then
            Return False
        End If

        lst_Anexos.Items.Add(caminhoArquivo)
        Return True

    End Function

#End Region

End Class
