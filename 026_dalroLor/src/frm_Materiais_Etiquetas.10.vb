' Prepares and launches material label printing for the current user, and separately downloads a
' barcode SVG and converts it to PNG bytes. ImprimirEtiqueta works on this user's rows of
' TMP_MATERIAIS_ETIQUETAS: it optionally rebuilds the blank labels, stamps the logo on every row,
' opens the print settings form, then sets a report filter for rows marked for printing. The
' selected label model picks the report layout.
Imports System.Windows.Forms
Imports Mivorio.Empresarial.BD.Comum
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Cadastros
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Drawing.Imaging
Imports Svg

Partial Public Class frm_Materiais_Etiquetas
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Rotinas"
    Private Async Sub ImprimirEtiqueta()
        Try
            ' CDbl throws on empty or non-numeric text, which goes to the Catch; zero or less
            ' skips this step and leaves existing blank rows untouched.
            If CDbl(txt_NrEtiquetas_Branco.Text) > 0 Then
                Dim Cont As Integer = 0

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Etiquetas Nulas."
                ' DoEvents lets the status bar repaint between blocking database calls.
                Application.DoEvents()
                ' Blank labels are rows with no CD_MATERIAL, so this user's old blanks are removed
                ' first; entering 3 twice still queues 3, not 6.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ETIQUETAS WHERE CD_MATERIAL IS NULL AND CD_USUARIO = " & Codigo_Usuario)

                For Cont = 1 To CInt(txt_NrEtiquetas_Branco.Text)
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Etiquetas em Branco."
                    Application.DoEvents()
                    ' Each blank row is inserted already flagged X_IMPRIMIR = 1 so the report
                    ' filter includes it.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS (CD_USUARIO, X_IMPRIMIR) VALUES (" & Codigo_Usuario & ", 1)")
                Next
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Logomarca das Etiquetas."
            Application.DoEvents()
            ' Touches all of the user's rows, not only new blanks, using the branch logo or, via
            ' ISNULL, the company logo.
            ConexaoBd.CnBanco.Execute("UPDATE TMP_MATERIAIS_ETIQUETAS SET DS_LOGOMARCA_FILIAL = TBL_FONTE.DS_LOGO FROM (SELECT ISNULL(DS_LOGOMARCA, DS_LOGOMARCA_EMPRESA) As DS_LOGO FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & ") AS TBL_FONTE WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{TMP_MATERIAIS_ETIQUETAS.X_IMPRIMIR} = TRUE AND {TMP_MATERIAIS_ETIQUETAS.CD_USUARIO} = " & Codigo_Usuario

            ' Matched on the exact combo text; any other value prints nothing.
            Select Case cmb_ModeloEtiqueta.Text
                Case "1 Coluna"
                    Centra_Relatorio("rel_Materiais_Etiquetas_1c.lay", "ETIQUETAS", "Etiquetas de Materiais.")
                Case "2 Coluna"
                    Centra_Relatorio("rel_Materiais_Etiquetas_2c.lay", "ETIQUETAS", "Etiquetas de Materiais.")
                Case "3 Coluna"
                    Centra_Relatorio("rel_Materiais_Etiquetas_3c.lay", "ETIQUETAS", "Etiquetas de Materiais.")
                Case "4 Coluna"
                    Centra_Relatorio("rel_Materiais_Etiquetas_4c.lay", "ETIQUETAS", "Etiquetas de Materiais.")
                Case "5 Coluna"
                    Centra_Relatorio("rel_Materiais_Etiquetas_5c.lay", "ETIQUETAS", "Etiquetas de Materiais.")
                Case "6 - QR Code - Número de Série"
                    ImprimirQrCodeEtiqueta()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Async Function BaixarImagemCodigoBarra(caminho As String, enderecoBase As String) As Task(Of Byte())
        Using cliente As New HttpClient() With {.BaseAddress = New Uri(enderecoBase)}
            Using resposta As HttpResponseMessage = Await cliente.GetAsync(caminho)

                ' Any other status, including other 2xx codes, falls through to Return Nothing.
                If resposta.StatusCode = HttpStatusCode.OK Then
                    If Not Directory.Exists("Arquivos") Then
                        Directory.CreateDirectory("Arquivos")
                    End If

                    ' Relative paths under the current directory; each call overwrites the same
                    ' SVG and PNG files.
                    File.WriteAllBytes("Arquivos\\codigoBarra.svg", Await resposta.Content.ReadAsByteArrayAsync())

                    ' The Svg library renders the document to a bitmap, saved as PNG and then
                    ' disposed.
                    Using imagem As Bitmap = SvgDocument.Open("Arquivos\\codigoBarra.svg").Draw()
                        imagem.Save("Arquivos\\codigoBarra.png", ImageFormat.Png)
                    End Using

                    Return Convert.FromBase64String(Convert.ToBase64String(File.ReadAllBytes("Arquivos\\codigoBarra.png")))
                End If

            End Using
        End Using

        Return Nothing
    End Function
#End Region

End Class
