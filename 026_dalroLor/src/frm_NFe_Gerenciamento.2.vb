' Generates and distributes the XML and PDF files for the NF-e records listed in the grid,
' grouping them by client. Gerar_Arquivos first saves the ticked X_GERAR flags and reloads the
' grid. It then resets the working folders and, for each row, calls GerarXmlPdf followed by
' SalvarArquivos. SalvarArquivos takes whatever XML sits in NFe\Distribuicao and whatever PDF sits
' in Arquivos, copies them to a per-client folder, the download folder and optionally the e-mail
' folder, then empties the working folders for the next row. When e-mail is chosen, frm_Email is
' opened once per distinct code after the shared fields clienteIdEmail and nomePastaCliente are
' set. The toolbar buttons reach the keyboard shortcuts in KeyDown by sending key strokes.
Imports System.IO
Imports System.Linq.Expressions
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports dalroLor.tpAmb
Imports jalneMex.DanfeReport
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

Partial Public Class frm_NFe_Gerenciamento
    Inherits Form

    ' Tool bar images (indexes of frm_Principal.img_Menus, as the other screens use them).
    Private Sub Carrega_Imagens()
        Try
            Me.nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            Me.btn_Todos.Image = frm_Principal.img_Menus.Images(58)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Gerar Arquivos"

    ''' <summary>
    ''' Entry point for file generation. Every early exit after Loading_Inicia first calls
    ''' Loading_Fim, so the loading indicator is not left running when the user cancels or the grid
    ''' is empty.
    ''' </summary>
    Private Sub Gerar_Arquivos()
        Try

            If dgv_Pesquisa.RowCount = 0 Then Exit Sub

            Call Procedures.Loading_Inicia(False)

            Dim gerarPdf As Boolean

            ' The ticks are written back only when there is a pending edit or a dataset change.
            ' EndEdit commits the cell being edited so its checkbox value is counted below.
            If dgv_Pesquisa.IsCurrentCellDirty OrElse Ds_Pesquisa.HasChanges Then

                Dim documentosLancamentos = New List(Of String)

                Call dgv_Pesquisa.EndEdit()

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Geração dos Arquivos."
                Application.DoEvents()

                For Each row As DataGridViewRow In dgv_Pesquisa.Rows
                    If row.IsNewRow Then Continue For
                    If Convert.ToBoolean(row.Cells("X_GERAR").Value) Then
                        documentosLancamentos.Add(row.Cells("CD_ID").Value.ToString)
                    End If
                Next

                ' Example: rows with CD_ID 5 and 9 ticked give "WHERE CD_ID IN (5,9) AND
                ' CD_USUARIO = n". Rows that are not ticked are not reset to 0 here, and an empty
                ' list skips the UPDATE, which would otherwise produce an invalid "IN ()".
                If documentosLancamentos.Count > 0 Then

                    Dim sql As String

                    sql = "UPDATE DBO.TMP_NFE_DISTRIBUICAO SET X_GERAR = 1 " + _
                          $"WHERE CD_ID IN ({String.Join(",", documentosLancamentos)}) " + _
                          $"AND CD_USUARIO = {Codigo_Usuario}"

                    _contexto.ExecutarComando(sql)

                End If

            End If

            ' The grid is reloaded after the UPDATE, so the rows processed below are the ones
            ' Carrega_Grid returns, not the ones shown before the click.
            Carrega_Grid(True)

            If dgv_Pesquisa.RowCount <= 0 Then Call Procedures.Loading_Fim(False) : Exit Sub

            If MsgBox("Confirma operação?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Call Procedures.Loading_Fim(False) : Exit Sub


            ' This per-branch company flag is read once and passed to GerarXmlPdf for every row.
            gerarPdf = CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_DANFE_PAI_RET", "TBL_EMPRESAS_FILIAIS",
                                         $"CD_FILIAL = {Codigo_Filial} AND CD_EMPRESA = {Codigo_Empresa}", "", ""))

            ' The order matters. Arquivos and the download folder are created if missing, while
            ' NFe\Distribuicao and NFeDistribuicaoEmail are deleted with all subfolders and
            ' recreated empty. Client folders from earlier runs under NFe\Distribuicao are
            ' therefore lost at this point.
            GerenciarDiretoriosArquivos()
            GerenciarArquivosDistribuicao()
            GerenciarDiretorioEmail()

            ' Only index 1 asks for confirmation, but the e-mail copy and the sending loop below
            ' run for any index other than 0. Cancelling here still leaves the folders already
            ' reset.
            If cmb_Enviar_Email.SelectedIndex = 1 Then

                If MsgBox("Confirma envio de e-mail dos arquivos gerados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then

                    Call Procedures.Loading_Fim(False)
                    Exit Sub

                End If

            End If

            ' Distinct positive CD_LANCAMENTO values. They are used both as the Entidade codes to
            ' look up and as the list of recipients in the e-mail loop.
            Dim Codigo_Grid = (From g As DataGridViewRow In dgv_Pesquisa.Rows
                               Let codigoLancamento = Convert.ToInt32(g.Cells("CD_LANCAMENTO").Value)
                               Where codigoLancamento > 0
                               Select codigoLancamento).Distinct().ToList()

            ' One query loads every matching Entidade and maps Codigo to Nome. A code with no
            ' Entidade is simply absent from the dictionary.
            Dim codigosCliente = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) Codigo_Grid.Contains(x.Codigo)).ToList() _
                .ToDictionary(Function(x) x.Codigo, Function(x) x.Nome)

            ' One entry per grid row, so rows sharing a CD_LANCAMENTO are processed separately.
            ' Example: code 42 with no Entidade yields the default pair, giving CodigoCliente 0
            ' and NomeCliente Nothing, and SalvarArquivos then uses the folder "0 - ".
            Dim lista = (From g As DataGridViewRow In dgv_Pesquisa.Rows
                         Let cd_Lancamento = Convert.ToInt32(g.Cells("CD_LANCAMENTO").Value)
                         Where cd_Lancamento > 0
                         Let codigocliente = (From t In codigosCliente Where t.Key = cd_Lancamento).FirstOrDefault
                         Select New With {.Row = g, .NomeCliente = codigocliente.Value, .CodigoCliente = codigocliente.Key}).ToList()

            frm_Principal.st_Status.Text = $"Aguarde... Processando {lista.Count} registros..."
            Application.DoEvents()


            For Each item In lista

                ' Moving the current cell to the row being processed keeps the grid selection in
                ' step with the progress.
                dgv_Pesquisa.CurrentCell = item.Row.Cells(0)

                ' GerarXmlPdf must run before SalvarArquivos, because SalvarArquivos copies
                ' whatever is in the working folders and then clears them.
                Call GerarXmlPdf(item.Row, gerarPdf, item.CodigoCliente)
                Call SalvarArquivos(item.CodigoCliente, cmb_Enviar_Email.SelectedIndex <> 0, item.NomeCliente)

            Next

            If cmb_Enviar_Email.SelectedIndex <> 0 Then

                For Each item In Codigo_Grid

                    ' frm_Chamou, clienteIdEmail and nomePastaCliente are set before each
                    ' frm_Email display. nomePastaCliente uses the same "code - name" format as
                    ' the per-client folder built in SalvarArquivos.
                    Variaveis.frm_Chamou = Me.Name

                    Dim registros = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) x.Codigo = item)

                    clienteIdEmail = If(registros.Any(), registros.First().Email, "")

                    nomePastaCliente = $"{item} - {If(registros.Any(), registros.First().Nome, "")}"

                    frm_Principal.st_Status.Text = $"Aguarde... Enviando para {clienteIdEmail}."
                    Application.DoEvents()

                    Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Email)

                Next

            End If

            ' listaLancamentos is emptied only on success. The Catch below does not clear it and
            ' does not call Loading_Fim.
            listaLancamentos.Clear()

            Call Procedures.Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

            Call MsgBox("Arquivos gerados com sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current working files for one client. A file is copied to the download folder
    ''' only in the same branch where it was newly copied to the client folder or the e-mail folder,
    ''' and never over an existing file.
    ''' </summary>
    Private Sub SalvarArquivos(codigoCliente As Integer, copiarParaEmail As Boolean, nomeCliente As String)

        Try

            Dim diretorioArquivoNfeDistribuicao As String =
                Path.Combine(My.Application.Info.DirectoryPath, "NFe\Distribuicao")

            Dim diretorioArquivosDanfe As String =
                Path.Combine(My.Application.Info.DirectoryPath, "Arquivos")

            Dim diretorioArquivosEmail As String =
                Path.Combine(My.Application.Info.DirectoryPath, "NFeDistribuicaoEmail")

            ' The client folder is created under NFe\Distribuicao, but the scans below are
            ' TopDirectoryOnly, so files already in client folders are never picked up again.
            Dim diretorioClienteArquivosDistribuicao As String = Path.Combine(diretorioArquivoNfeDistribuicao, $"{codigoCliente} - {nomeCliente}")

            If Not Directory.Exists(diretorioClienteArquivosDistribuicao) Then

                Call Directory.CreateDirectory(diretorioClienteArquivosDistribuicao)

            End If

            Dim itensXmlDistribuicao As String() =
                Directory.GetFiles(diretorioArquivoNfeDistribuicao, "*.xml", SearchOption.TopDirectoryOnly)

            For Each item As String In itensXmlDistribuicao

                Dim nomeArquivo As String = Path.GetFileName(item)

                Dim arquivoNfeDistribuicao As String = Path.Combine(diretorioClienteArquivosDistribuicao, nomeArquivo)
                ' With the default txt_Diretorio, which Load sets to NFe\Distribuicao, this path
                ' is the source file itself, so File.Exists is true and no download copy is made.
                Dim arquivoNfeDistribuicaoDownload As String = Path.Combine(txt_Diretorio.Text, nomeArquivo)

                If Not File.Exists(arquivoNfeDistribuicao) Then

                    Call File.Copy(item, arquivoNfeDistribuicao)

                    If Not File.Exists(arquivoNfeDistribuicaoDownload) Then

                        Call File.Copy(item, arquivoNfeDistribuicaoDownload)

                    End If

                End If

                ' NFeDistribuicaoEmail is cleared only once per run, not per row. It therefore
                ' gathers the files of every processed row, and when two files share a name, the
                ' first one copied is kept.
                If copiarParaEmail Then

                    Dim arquivoNfeDistribuicaoEmail As String = Path.Combine(diretorioArquivosEmail, nomeArquivo)

                    If Not File.Exists(arquivoNfeDistribuicaoEmail) Then

                        Call File.Copy(item, arquivoNfeDistribuicaoEmail)

                        If Not File.Exists(arquivoNfeDistribuicaoDownload) Then

                            Call File.Copy(item, arquivoNfeDistribuicaoDownload)

                        End If

                    End If

                End If

            Next

            ' DANFE PDFs are read from Arquivos and follow the same copy rules as the XMLs above.
            Dim itensPdfDistribuicao As String() =
                Directory.GetFiles(diretorioArquivosDanfe, "*.pdf", SearchOption.TopDirectoryOnly)

            For Each item As String In itensPdfDistribuicao

                Dim nomeArquivo As String = Path.GetFileName(item)

                Dim arquivoPdfDistribuicao As String = Path.Combine(diretorioClienteArquivosDistribuicao, nomeArquivo)
                Dim arquivoPdfDistribuicaoDownload As String = Path.Combine(txt_Diretorio.Text, nomeArquivo)

                If Not File.Exists(arquivoPdfDistribuicao) Then

                    Call File.Copy(item, arquivoPdfDistribuicao)

                    If Not File.Exists(arquivoPdfDistribuicaoDownload) Then

                        Call File.Copy(item, arquivoPdfDistribuicaoDownload)

                    End If

                End If

                If copiarParaEmail Then

                    Dim arquivoPdfDistribuicaoEmail As String = Path.Combine(diretorioArquivosEmail, nomeArquivo)

                    If Not File.Exists(arquivoPdfDistribuicaoEmail) Then

                        Call File.Copy(item, arquivoPdfDistribuicaoEmail)

                        If Not File.Exists(arquivoPdfDistribuicaoDownload) Then

                            Call File.Copy(item, arquivoPdfDistribuicaoDownload)

                        End If

                    End If

                End If

            Next

            ' The working folders are cleared here when every copy succeeded, and by the Catch on
            ' an exception, so the next row starts with empty working folders.
            Call LimparArquivosTrabalho()

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

            ' Files already copied before the exception stay in their targets, while the working
            ' folders are emptied anyway. An exception thrown by LimparArquivosTrabalho here is
            ' not caught by this method and reaches Gerar_Arquivos' handler.
            Call LimparArquivosTrabalho()

        End Try

    End Sub

    ''' <summary>
    ''' Deletes only the top-level files of the two working folders. Subfolders such as the
    ''' per-client folders are kept.
    ''' </summary>
    Private Sub LimparArquivosTrabalho()

        For Each item In Directory.GetFiles(Path.Combine(My.Application.Info.DirectoryPath, "NFe\Distribuicao"), "*")
            Call File.Delete(item)
        Next

        For Each item In Directory.GetFiles(Path.Combine(My.Application.Info.DirectoryPath, "Arquivos"), "*")
            Call File.Delete(item)
        Next

    End Sub

    ''' <summary>
    ''' Copies every top-level XML from the e-mail folder back into NFe\Distribuicao under the same
    ''' file name. CopyFile without overwrite throws if that name already exists there.
    ''' </summary>
    Private Sub CopiarXmls()

        For Each arquivo As String In My.Computer.FileSystem.GetFiles(My.Application.Info.DirectoryPath + "\NfeDistribuicaoEmail\", FileIO.SearchOption.SearchTopLevelOnly, "*.xml")

            My.Computer.FileSystem.CopyFile(arquivo, My.Application.Info.DirectoryPath + "\NFe\Distribuicao\" + arquivo.Split("\"c).Last)

        Next

    End Sub

    ''' <summary>
    ''' Always leaves an empty NFeDistribuicaoEmail folder, removing anything from the previous run.
    ''' </summary>
    Private Sub GerenciarDiretorioEmail()
        Dim diretorio As String = Path.Combine(My.Application.Info.DirectoryPath, "NFeDistribuicaoEmail")

        If Directory.Exists(diretorio) Then
            Directory.Delete(diretorio, True)
        End If

        Directory.CreateDirectory(diretorio)
    End Sub

    ''' <summary>
    ''' Only creates missing folders and never clears them, so the download folder keeps files from
    ''' earlier runs, and the existence checks in SalvarArquivos skip those names.
    ''' </summary>
    Private Sub GerenciarDiretoriosArquivos()
        Dim diretorio As String = Path.Combine(My.Application.Info.DirectoryPath, "Arquivos")

        If Not Directory.Exists(diretorio) Then
            Directory.CreateDirectory(diretorio)
        End If

        If Not Directory.Exists(txt_Diretorio.Text) Then
            Directory.CreateDirectory(txt_Diretorio.Text)
        End If
    End Sub

    ''' <summary>
    ''' Always leaves NFe\Distribuicao empty, including removal of its per-client subfolders.
    ''' </summary>
    Private Sub GerenciarArquivosDistribuicao()
        Dim diretorio As String = Path.Combine(My.Application.Info.DirectoryPath, "NFe\Distribuicao")

        If Directory.Exists(diretorio) Then
            Directory.Delete(diretorio, True)
        End If

        Directory.CreateDirectory(diretorio)
    End Sub

    ''' <summary>
    ''' Runs a grouped CD_LANCAMENTO query for the current user and the given client and appends the
    ''' result to the form-level listaLancamentos, which Gerar_Arquivos clears at the end of a
    ''' successful run.
    ''' </summary>
    Private Sub AlimentarListaLancamentos(codigocliente As Integer)
        listaLancamentos.Add(_repositorio.BuscarPorQuery(Of Integer)($"SELECT CD_LANCAMENTO FROM TMP_NFE_DANFE WHERE CD_USUARIO = {Variaveis.Codigo_Usuario} AND CD_CLIENTE = {codigocliente} GROUP BY CD_LANCAMENTO"))
    End Sub

#End Region

#Region "Demais Controles"


    ''' <summary>
    ''' The columns are addressed by name, so a renamed or missing column stops the remaining
    ''' alignments, and the error is reported through Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Pesquisa.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("CD_STATUS_NFE_RETORNO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_STATUS_NFE_RETORNO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("NR_CHAVE_NFE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NFe_Gerenciamento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            Call Procedures.Libera_Form(Me)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' e.Handled stays False, so the key continues through normal processing. The InfoTab branch
    ''' exits early and never reaches the exit check.
    ''' </summary>
    Private Sub frm_NFe_Gerenciamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Call Localizar()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then

                e.Handled = False

                Call Procedures.Informacao_Tabelas(Me, "TMP_NFE_DISTRIBUICAO", "")

                Exit Sub

            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_NFe_Gerenciamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Procedures.Enter_Tab(Me, e)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The buttons do not call the actions directly. They send the configured key, so the click
    ''' follows the same path as the keyboard shortcut.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' _contexto and _repositorio are resolved here. Gerar_Arquivos and AlimentarListaLancamentos
    ''' depend on them being set before they run.
    ''' </summary>
    Private Sub frm_NFe_Gerenciamento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)

            Call Procedures.Dicas_BarraMenu(Me, nav_Bar)

            Call Carrega_Imagens()

            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            ' PERMITE USAR A TECLA TAB PARA PULAR PARA O PROXIMO CAMPO
            Call Procedures.Cria_TxtFoco(Me)

            _contexto = Ninject.ResolutionExtensions.Get(Of BancoContexto)(IoC.Kernel)

            _repositorio = RepositorioBaseEmpresarial.ObterInstancia

            ' Default download folder. Because it equals the XML working folder, SalvarArquivos
            ' adds no extra XML copy until the user changes this path.
            txt_Diretorio.Text = My.Application.Info.DirectoryPath + "\NFe\Distribuicao"

            Alinha_Header()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call Procedures.ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call Procedures.SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is replaced by the character whose code Funcoes.Numeros returns for
        ' the original key code.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

End Class
