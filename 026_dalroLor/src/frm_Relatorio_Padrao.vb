Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

''' <summary>
''' The report preview: Centra_Relatorio (and the few screens that build their own report) puts the
''' ReportDocument in Viewer, sets the caption, the buttons it allows and shows it. The toolbar prints,
''' exports, pages through the preview, shows the group tree and opens or copies the layout file.
''' </summary>
Public Class frm_Relatorio_Padrao

    ''' <summary>The screen whose e-mail goes with this report (a boleto origin), if any.</summary>
    Public frm_Chamou_Email As String = ""

    ''' <summary>Run once when the preview closes (Opcoes_Relatorio.AcaoFecharRelatorio).</summary>
    Public AcaoFecharRelatorio As Action

    ''' <summary>
    ''' X_Exibir_Botoes_Layout False hides the buttons that open or copy the layout file, for reports
    ''' built in code rather than loaded from a layout of the program's folder.
    ''' </summary>
    Public Sub New(Optional ByVal X_Exibir_Botoes_Layout As Boolean = True)
        InitializeComponent()
        btn_Abrir_Relatorio_Crystal.Visible = X_Exibir_Botoes_Layout
        btn_Duplicar_Relatorio_Crystal.Visible = X_Exibir_Botoes_Layout
    End Sub

    Private ReadOnly Property Documento As ReportDocument
        Get
            Return TryCast(Viewer.ReportSource, ReportDocument)
        End Get
    End Property

    Private Sub frm_Relatorio_Padrao_Load(sender As Object, e As EventArgs) Handles Me.Load
        Viewer.DisplayGroupTree = btn_Grupo.Checked
        btn_Grupo.Visible = Viewer.ShowGroupTreeButton OrElse btn_Grupo.Checked
    End Sub

    Private Sub frm_Relatorio_Padrao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub frm_Relatorio_Padrao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If AcaoFecharRelatorio IsNot Nothing Then AcaoFecharRelatorio.Invoke()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            Viewer.PrintReport()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Exportar_Click(sender As Object, e As EventArgs) Handles btn_Exportar.Click
        Exportar(ExportFormatType.PortableDocFormat, "PDF (*.pdf)|*.pdf")
    End Sub

    Private Sub btn_Exportar_txt_Click(sender As Object, e As EventArgs) Handles btn_Exportar_txt.Click
        Exportar(ExportFormatType.RichText, "Texto (*.rtf)|*.rtf")
    End Sub

    Private Sub Exportar(ByVal Formato As ExportFormatType, ByVal Filtro As String)
        Try
            If Documento Is Nothing Then Exit Sub
            Using Dialogo As New SaveFileDialog With {.Filter = Filtro, .FileName = IO.Path.GetFileNameWithoutExtension(CStr(Me.Tag))}
                If Dialogo.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Documento.ExportToDisk(Formato, Dialogo.FileName)
            End Using
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_CheckedChanged(sender As Object, e As EventArgs) Handles btn_Grupo.CheckedChanged
        Viewer.DisplayGroupTree = btn_Grupo.Checked
    End Sub

    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        Viewer.RefreshReport()
    End Sub

    Private Sub btn_Primeiro_Click(sender As Object, e As EventArgs) Handles btn_Primeiro.Click
        Viewer.ShowFirstPage()
    End Sub

    Private Sub btn_Anterior_Click(sender As Object, e As EventArgs) Handles btn_Anterior.Click
        Viewer.ShowPreviousPage()
    End Sub

    Private Sub btn_Proximo_Click(sender As Object, e As EventArgs) Handles btn_Proximo.Click
        Viewer.ShowNextPage()
    End Sub

    Private Sub btn_Ultimo_Click(sender As Object, e As EventArgs) Handles btn_Ultimo.Click
        Viewer.ShowLastPage()
    End Sub

    Private Sub btn_Navegar_Pagina_Click(sender As Object, e As EventArgs) Handles btn_Navegar_Pagina.Click
        Dim Pagina As String = InputBox("Página:", My.Application.Info.Title)
        If IsNumeric(Pagina) Then Viewer.ShowNthPage(CInt(Pagina))
    End Sub

    ''' <summary>Opens the layout file with the program the system associates to it.</summary>
    Private Sub btn_Abrir_Relatorio_Crystal_Click(sender As Object, e As EventArgs) Handles btn_Abrir_Relatorio_Crystal.Click
        Try
            If Documento Is Nothing OrElse Not IO.File.Exists(Documento.FileName) Then Exit Sub
            Process.Start(Documento.FileName)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Copies the layout file to a name the user picks, to be changed without touching the original.</summary>
    Private Sub btn_Duplicar_Relatorio_Crystal_Click(sender As Object, e As EventArgs) Handles btn_Duplicar_Relatorio_Crystal.Click
        Try
            If Documento Is Nothing OrElse Not IO.File.Exists(Documento.FileName) Then Exit Sub
            Using Dialogo As New SaveFileDialog With {.InitialDirectory = IO.Path.GetDirectoryName(Documento.FileName), .FileName = IO.Path.GetFileName(Documento.FileName)}
                If Dialogo.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                IO.File.Copy(Documento.FileName, Dialogo.FileName, True)
            End Using
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
