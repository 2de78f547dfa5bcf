' Handles closing by passing the form to Procedures.Libera_Form and sending any exception to
' Trata_Erros with the handler's name, and runs FormLoad on load. It reads DS_COPIA for the
' current company and adds a session-specific CCe PDF to lst_Anexos when that file exists. It also
' empties the NFe and NFSe Distribuicao folders under the application directory.
Imports System.IO

Partial Public Class frm_Email
    Inherits System.Windows.Forms.Form

    Friend WithEvents lst_Anexos As System.Windows.Forms.ListBox

    Private Sub frm_Email_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try : Procedures.Libera_Form(Me) : Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing) : End Try
    End Sub

    Private Function ObterCopiaEmail() As String
        Dim sSQL As String
        sSQL = String.Format("SELECT DS_COPIA FROM TBL_CONFIGURACOES_EMAIL WHERE CD_EMPRESA = {0}", Variaveis.Codigo_Empresa)

        Return Funcoes.retornarValorConsulta(Of String)(sSQL, Nothing, False)
    End Function

    Private Sub frm_Email_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormLoad()
    End Sub

    Private Sub BuscarRelatorios()
        Dim Caminho As String
        ' For example, session 42 gives the application directory followed by
        ' \RelatoriosPDF\CCe_42.pdf.
        Caminho = String.Format("{0}\RelatoriosPDF\CCe_{1}.pdf", My.Application.Info.DirectoryPath, Variaveis.Sessao_ID)

        ' A missing file adds nothing, so the list gets only a path that existed at this moment.
        If File.Exists(Caminho) Then
            lst_Anexos.Items.Add(Caminho)
        End If
    End Sub

    Private Sub excluirCriarDiretorios()
        ' The folders are deleted before they are created, so each call leaves both present and
        ' empty.
        excluirDiretorio(My.Application.Info.DirectoryPath & "\NFe\Distribuicao")
        excluirDiretorio(My.Application.Info.DirectoryPath & "\NFSe\Distribuicao")
        criarDiretorio(My.Application.Info.DirectoryPath & "\NFSe\Distribuicao")
        criarDiretorio(My.Application.Info.DirectoryPath & "\NFe\Distribuicao")
    End Sub

    Private Sub excluirDiretorio(ByVal diretorio As Object)
        If IO.Directory.Exists(CStr(diretorio)) Then
            ' The True argument makes the delete recursive, removing files and subfolders too.
            IO.Directory.Delete(CStr(diretorio), True)
        End If
    End Sub
    Private Sub criarDiretorio(ByVal diretorio As Object)
        ' CreateDirectory also makes any missing parent folders and does nothing if the folder
        ' already exists.
        IO.Directory.CreateDirectory(CStr(diretorio))
    End Sub
End Class
