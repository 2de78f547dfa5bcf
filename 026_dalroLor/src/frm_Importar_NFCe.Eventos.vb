' Drives an NFC-e import screen: the user picks an XML file or folder, or fetches XML through
' _integracaoZen, and Ler_Notas parses each note into NotaNFCe and into this user's
' TMP_NFCE_IMPORTAR tables before CarregarGrid lists them. btn_Importar then passes the key of
' each ticked row to ImportarNotaCompra and lists the notes again. Load must run first, because it
' creates the shared _contexto and the services and reads the branch document and default settings
' that later steps use. Lookup buttons open shared search forms, tagged through frm_Nome, and the
' Validating handlers check typed codes through Valida_Codigo. Every handler passes its exception
' message and its own name, taken by reflection, to Trata_Erros.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.Negocios
Imports Ninject

Partial Public Class frm_Importar_NFCe
    Inherits System.Windows.Forms.Form

#Region "Formulário"

    ''' <summary>
    ''' The steps run in order, so an exception at any step skips the rest, including Cria_TxtFoco.
    ''' </summary>
    Private Sub frm_Importar_NFCe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            ' The screen's queries and the import run on the program's data context.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            ' The three services are built on the same _contexto object, so their queries share
            ' one context.
            _servicoEntidade = New BuscaEntidadeServico(_contexto)
            _integracaoZen = New IntegracaoZenServico(_contexto, CInt(Codigo_Filial), CInt(Codigo_Empresa), CInt(Codigo_Usuario))
            ' Only the configuration returned by BuscarConfiguracaoCompras is kept; the service
            ' object is not stored.
            _configurcaoCompras = New CompraConfiguracaoServico(_contexto, CInt(Codigo_Usuario), CInt(Codigo_Filial), CInt(Codigo_Empresa)).BuscarConfiguracaoCompras()

            ' The branch's CPF/CNPJ is read with a filter built by concatenating the company and
            ' branch codes into the condition text.
            NumeroCNPJFilial = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS_PESQUISA", "CD_EMPRESA = " & Codigo_Empresa & " AND " & "CD_FILIAL = " & Codigo_Filial, "", "")

            Dim Configuracao_Padrao_Sistema As DataSet = Get_Configuracoes_Padrao_Sistema()
            ' With no table or no row, DescricaoCaminhoNFE and xUtilizarCodigoInternoImportacaoXML
            ' keep their earlier values.
            If Configuracao_Padrao_Sistema.Tables.Count > 0 AndAlso Configuracao_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                DescricaoCaminhoNFE = Configuracao_Padrao_Sistema.Tables(0).Rows(0).Item("DS_CAMINHO_IMPORTAR_NFE").ToString
                ' A DBNull in this column makes CBool throw, which jumps to the handler and skips
                ' Cria_TxtFoco.
                xUtilizarCodigoInternoImportacaoXML = CBool(Configuracao_Padrao_Sistema.Tables(0).Rows(0).Item("X_UTILIZAR_CODIGO_INTERNO_IMPORTACAO_XML"))
            End If

            Cria_TxtFoco(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_NFCe_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The timer is stopped before Libera_Form, so no later Tick reaches
            ' AtualizarCronometro while the form is being released.
            timerPesquisaZen.Stop()
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_NFCe_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Any key combined with Shift is ignored here, so Shift plus the info or exit key does
            ' nothing.
            If e.Shift Then Exit Sub
            If e.KeyCode = Cd_InfoTab Then
                e.Handled = False
                ' e.Handled stays False, so the key still goes on to other handlers after the
                ' table information is shown.
                Informacao_Tabelas(Me, "TMP_NFCE_IMPORTAR, TMP_NFCE_IMPORTAR_ITENS", "")
            ElseIf e.KeyCode = Cd_Sair Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_NFCe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press of the form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Barra de Menu"

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' The menu buttons replay the matching shortcut key through SendKeys, with the key
            ' name in braces as SendKeys expects, so a click and the key take the same KeyDown
            ' path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Imports every ticked NFC-e as a purchase entry (ImportarNotaCompra) and lists the notes again.</summary>
    Private Sub btn_Importar_Click(sender As Object, e As EventArgs) Handles btn_Importar.Click
        Try
            ' EndEdit commits a checkbox that is still being edited, so the query below reads its
            ' new value.
            dgvNfce.EndEdit()
            ' A row counts as ticked when its X_IMPORTAR text is "1" or "True" in any case: a
            ' Boolean True gives "True" and is taken, while False or Nothing gives "False" or ""
            ' and is left out.
            Dim Chaves As List(Of String) = dgvNfce.Rows.Cast(Of DataGridViewRow)().
                Where(Function(r) Convert.ToString(r.Cells("X_IMPORTAR").Value) = "1" OrElse String.Equals(Convert.ToString(r.Cells("X_IMPORTAR").Value), "True", StringComparison.OrdinalIgnoreCase)).
                Select(Function(r) Convert.ToString(r.Cells("NR_CHAVE_NFCE").Value)).ToList()

            If Chaves.Count = 0 Then
                MsgBox("Nenhuma NFC-e selecionada para importação!", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If
            ' The third argument makes No the default button, so pressing Enter cancels.
            If MsgBox("Confirma Importar as NFC-e Selecionadas?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            ' The counter is reset before the loop so it covers only this run; ImportarNotaCompra
            ' gets each key together with its position in the list.
            _importacaoSucesso = 0
            ' Keys are imported in grid order, and an exception from one import ends the loop and
            ' skips CarregarGrid.
            For Contador As Integer = 0 To Chaves.Count - 1
                ImportarNotaCompra(Chaves(Contador), Contador)
            Next

            CarregarGrid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Ticks every note not yet imported.</summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            For Each Linha As DataGridViewRow In dgvNfce.Rows
                ' Read-only checkbox cells are skipped, so rows locked by the grid stay unticked.
                If Not Linha.Cells("X_IMPORTAR").ReadOnly Then Linha.Cells("X_IMPORTAR").Value = True
            Next
            xTodosSelecionados = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            For Each Linha As DataGridViewRow In dgvNfce.Rows
                ' Unlike btn_Todos, this clears every row, read-only cells included.
                Linha.Cells("X_IMPORTAR").Value = False
            Next
            xTodosSelecionados = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Arquivos / Zen"

    ''' <summary>
    ''' Reads the NFC-e XML file, or every XML file of the folder, in txtCaminhoArquivoDiretorio: each note
    ''' goes to the notes list (NotaNFCe) and, with its items, to this user's TMP_NFCE_IMPORTAR tables,
    ''' with the supplier registered under the emitter's CNPJ/CPF; then the notes are listed.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        ' The path is trimmed and first tested as a folder, so a folder reads its top-level *.xml
        ' files, a file reads just that one, and anything else shows the message.
        Dim Caminho As String = Trim(txtCaminhoArquivoDiretorio.Text)
        If Directory.Exists(Caminho) Then
            Ler_Notas(Directory.GetFiles(Caminho, "*.xml"))
        ElseIf File.Exists(Caminho) Then
            Ler_Notas({Caminho})
        Else
            MsgBox("Arquivo XML não Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        End If
    End Sub

    ''' <summary>Reads the NFC-e XML files into NotaNFCe and the temporary tables, and lists the notes.</summary>
    Private Sub Ler_Notas(ByVal Arquivos As String())
        Try
            ' The loading state set here is always ended in the Finally block, even after an
            ' error.
            Loading_Inicia(False)
            ' Only this user's rows are deleted, so the grid shows just this batch and other
            ' users' rows are left alone.
            For Each Tabela In {"TMP_NFCE_IMPORTAR", "TMP_NFCE_IMPORTAR_ITENS"}
                Executar_Consulta("DELETE FROM DBO." & Tabela & " WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))
            Next

            ' The list is replaced even when there are no files, which leaves NotaNFCe empty.
            NotaNFCe = New List(Of nNFCe)
            For Each Arquivo In Arquivos
                frm_Principal.st_Status.Text = "Aguarde... Lendo " & Path.GetFileName(Arquivo) & "."
                ' DoEvents paints the status text and lets other queued UI events run between
                ' files.
                Application.DoEvents()

                ' A new reader is made for each file, so no note data carries over between files.
                Dim Leitor As New _Importar_NFe.Importar_NFe
                Leitor.Carregar_XML(Arquivo)
                Dim Nota = Leitor.NFe
                ' The file is parsed twice: once by the reader, and once as an XElement that is
                ' kept in xmlNfce.
                NotaNFCe.Add(New nNFCe With {.nChave = Nota.nChave, .Emitente = Nota.Emitente, .Destinatario = Nota.Destinatario, .xmlNfce = System.Xml.Linq.XElement.Load(Arquivo)})

                ' The CNPJ is used first; an emitter whose CNPJ is blank falls back to its CPF.
                Dim Documento As String = If(String.IsNullOrWhiteSpace(Nota.Emitente.CNPJ), Nota.Emitente.CPF, Nota.Emitente.CNPJ)
                ' The supplier is looked up by the formatted document, but NR_CPFCNPJ below stores
                ' the raw document.
                Dim Fornecedor As Object = ObterFornecedorPorCnpj(ObterCpfCnpjFormatado(Documento))
                ' A non-numeric supplier result stores DBNull in CD_FORNECEDOR, text fields become
                ' "" when Nothing, the date goes through Data_Xml, and Val turns an empty or
                ' non-numeric modFrete into 0.
                Executar_Consulta("INSERT INTO DBO.TMP_NFCE_IMPORTAR (CD_USUARIO, NR_CHAVE_NFCE, NR_DOCUMENTO, DS_SERIE, DT_EMISSAO, CD_FORNECEDOR, DS_FORNECEDOR, NR_CPFCNPJ, DS_OBS, CD_FRETE) " &
                                  "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                                  CLng(Codigo_Usuario), If(Nota.nChave, ""), If(Nota.nNF, ""), If(Nota.serie, ""), Data_Xml(Nota.dEmi),
                                  If(IsNumeric(Fornecedor), CObj(CLng(Fornecedor)), DBNull.Value), If(Nota.Emitente.xNome, ""), If(Documento, ""),
                                  If(Nota.infAdic, ""), CLng(Val(Nota.modFrete)))

                For Each Produto In Leitor.Produtos_Lista
                    ' DS_MATERIAL is cut to its first 200 characters with Mid, Val turns a bad
                    ' nItem into 0, and the four amounts go through Numero_Xml.
                    Executar_Consulta("INSERT INTO DBO.TMP_NFCE_IMPORTAR_ITENS (CD_USUARIO, NR_CHAVE_NFCE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_OBS_PRODUTO, DS_UNIDADE, DS_CFOP, " &
                                      "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                                      CLng(Codigo_Usuario), If(Nota.nChave, ""), CLng(Val(Produto.nItem)), If(Produto.cProd, ""), Mid(If(Produto.xProd, ""), 1, 200),
                                      If(Produto.infAdProd, ""), If(Produto.uCom, ""), If(Produto.CFOP, ""),
                                      Numero_Xml(Produto.qCom), Numero_Xml(Produto.vUnCom), Numero_Xml(Produto.vProd), Numero_Xml(Produto.vDesc))
                Next
            Next

            ' The grid is loaded once, after all files. An error in one file stops the remaining
            ' files, keeps the rows already inserted and skips this reload.
            CarregarGrid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Loading_Fim(False)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the Zen integration for the branch's NF-e/NFC-e XML of the period and reads them as Executar
    ''' does; the query is then locked for the Zen waiting time (countdown in LblTimerZen).
    ''' </summary>
    Private Sub btnConsultaNfceZen_Click(sender As Object, e As EventArgs) Handles btnConsultaNfceZen.Click
        Try
            ' Both dates must be valid dates; the Validating handlers allow empty text, and empty
            ' text is caught here.
            If Not IsDate(txt_dataInicialZen.Text) OrElse Not IsDate(txt_dataFinalZen.Text) Then
                MsgBox("As datas inicial e final devem ser preenchidas e válidas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Deseja Realizar uma Pesquisa?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.Yes Then Exit Sub

            ' The countdown starts before the request. It is stopped only when no list returns or
            ' on an exception, so after a successful fetch it keeps running until the timer frees
            ' the query.
            IniciarCronometro()
            Dim Xmls As List(Of String) = _integracaoZen.RetornarListaRegistrosZen(CDate(txt_dataInicialZen.Text), CDate(txt_dataFinalZen.Text), VelmeZa.Utils.Enums.DocFiscais.Nfe)
            ' Only Nothing is treated as "no notes". An empty list goes on, creates an empty
            ' folder, and Ler_Notas then clears the tables and shows an empty grid.
            If Xmls Is Nothing Then
                MsgBox("Não Foram Identificadas NFC-e no Período!", MsgBoxStyle.Information, My.Application.Info.Title)
                PararCronometro()
                Exit Sub
            End If

            ' Each user has their own temp folder, deleted and recreated on each query so files
            ' from an earlier query never mix in.
            Dim Pasta As String = Path.Combine(Path.GetTempPath(), "NFCe_Zen_" & Codigo_Usuario)
            If Directory.Exists(Pasta) Then Directory.Delete(Pasta, True)
            Directory.CreateDirectory(Pasta)
            For i As Integer = 0 To Xmls.Count - 1
                ' Files are named by index (0.xml, 1.xml, ...), so reading the folder picks up
                ' exactly the returned documents.
                File.WriteAllText(Path.Combine(Pasta, i & ".xml"), Xmls(i))
            Next
            Ler_Notas(Directory.GetFiles(Pasta, "*.xml"))
        Catch ex As Exception
            PararCronometro()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>An XML date or date-time (with or without offset) as a date; today when empty.</summary>
    Private Shared Function Data_Xml(ByVal Texto As String) As Date
        Dim Data As DateTimeOffset
        ' Invariant culture with an optional offset: a value ending in -03:00 keeps the clock time
        ' as written, because .DateTime drops the offset with no conversion to local time.
        If DateTimeOffset.TryParse(If(Texto, ""), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Data) Then Return Data.DateTime
        ' Nothing or unparseable text gives today at midnight rather than an error, so a note is
        ' still inserted.
        Return Date.Today
    End Function

    ''' <summary>An XML decimal (point separator) as a number; 0 when empty.</summary>
    Private Shared Function Numero_Xml(ByVal Texto As String) As Decimal
        Dim Valor As Decimal
        ' NumberStyles.Any with the invariant culture reads "12.50" as 12.5; a comma is taken as a
        ' group separator, so "1,5" reads as 15.
        If Decimal.TryParse(If(Texto, ""), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, Valor) Then Return Valor
        Return 0D
    End Function

    Private Sub btnArquivo_Click(sender As Object, e As EventArgs) Handles btnArquivo.Click
        Try
            Dim Dialog As New OpenFileDialog With {.Title = "Selecione o Arquivo NFC-e", .Filter = "Documento (*.xml) |*.xml"}
            ' The dialog opens in the configured NF-e folder when it is set and exists, otherwise
            ' in the application folder.
            Dialog.InitialDirectory = If(Trim(DescricaoCaminhoNFE) <> "" AndAlso Directory.Exists(DescricaoCaminhoNFE), DescricaoCaminhoNFE, My.Application.Info.DirectoryPath)
            If Dialog.ShowDialog() = DialogResult.OK Then txtCaminhoArquivoDiretorio.Text = Dialog.FileName
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnDiretorio_Click(sender As Object, e As EventArgs) Handles btnDiretorio.Click
        Try
            Dim Dialog As New FolderBrowserDialog
            ' When the text box does not hold an existing folder, browsing starts at the current
            ' directory.
            Dialog.SelectedPath = If(Directory.Exists(txtCaminhoArquivoDiretorio.Text), txtCaminhoArquivoDiretorio.Text, Environment.CurrentDirectory)
            If Dialog.ShowDialog() = DialogResult.OK Then txtCaminhoArquivoDiretorio.Text = Dialog.SelectedPath
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Each tick of the Zen wait refreshes the countdown and frees the query when it ends.</summary>
    Private Sub timerPesquisaZen_Tick(sender As Object, e As EventArgs) Handles timerPesquisaZen.Tick
        AtualizarCronometro()
    End Sub

    Private Sub txt_dataInicialZen_Validating(sender As Object, e As CancelEventArgs) Handles txt_dataInicialZen.Validating
        ' Empty text is allowed to leave the field; non-empty text that Format_Data rejects
        ' cancels the move and keeps the focus.
        If Trim(txt_dataInicialZen.Text) <> "" AndAlso Not Format_Data(txt_dataInicialZen, txt_dataInicialZen.Text) Then e.Cancel = True
    End Sub

    Private Sub txt_dataFinalZen_Validating(sender As Object, e As CancelEventArgs) Handles txt_dataFinalZen.Validating
        If Trim(txt_dataFinalZen.Text) <> "" AndAlso Not Format_Data(txt_dataFinalZen, txt_dataFinalZen.Text) Then e.Cancel = True
    End Sub

#End Region

#Region "Grade"

    Private Sub dgvNfce_SelectionChanged(sender As Object, e As EventArgs) Handles dgvNfce.SelectionChanged
        ' The item grid is reloaded on every selection change, including changes caused by
        ' reloading the notes grid.
        CarregarGridItens()
    End Sub

    ''' <summary>A double click on a note opens its supplier (registered or to register) in the simplified supplier screen.</summary>
    Private Sub dgvNfce_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvNfce.CellDoubleClick
        ' A double click on the header row (index -1) is ignored.
        If e.RowIndex < 0 Then Exit Sub
        CadastrarFornecedor(dgvNfce.Rows(e.RowIndex))
    End Sub

#End Region

#Region "Pesquisas"

    ''' <summary>
    ''' Shared body of the code fields' Validating: the query's first column goes to the label; an
    ''' unknown code keeps the focus with an error. Empty or other text clears the label and shows the
    ''' message of a required field.
    ''' </summary>
    Private Sub Valida_Codigo(ByVal Campo As TextBox, ByVal Rotulo As Label, ByVal Obrigatorio As String, ByVal e As CancelEventArgs, ByVal Sql As String, ByVal ParamArray Valores() As Object)
        Try
            ' When the text equals txt_DescCampo and is not empty, the field and its label are
            ' left as they are.
            If Campo.Text = txt_DescCampo AndAlso Campo.Text <> "" Then Exit Sub
            ' Only numeric text is queried. A code with no match cancels validation to keep the
            ' focus, and a found code writes the first column to the label and clears the error.
            If IsNumeric(Campo.Text) Then
                Dim Rst As ADODB.Recordset = Executar_Consulta(Sql, Valores)
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, Campo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Rotulo.Text = Convert.ToString(Rst.Fields(0).Value)
                    Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed on both branches; an exception before this line leaves
                ' it to the handler.
                Rst.Close()
            Else
                ' Non-numeric text clears the label and shows Obrigatorio without cancelling, so
                ' the focus can leave. An empty Obrigatorio, as for txt_CME_FUF, clears the error
                ' and makes the field optional.
                Rotulo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Campo, Obrigatorio, ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function Codigo_Campo(ByVal Campo As TextBox) As Long
        ' Non-numeric text gives 0; numeric text is rounded by CLng, so "1.5" gives 2 and "2.5"
        ' gives 2.
        Return If(IsNumeric(Campo.Text), CLng(Campo.Text), 0L)
    End Function

    Private Sub btn_CME_Click(sender As Object, e As EventArgs) Handles btn_CME.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome tells the shared search form which field called it; the _CME_DUF and
            ' _CME_FUF suffixes below separate three fields that share frm_PesqCME.
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME.Validating
        ' The main nature code must belong to this company and have CD_TRANSACAO = 1. The FUF
        ' field below drops the transaction filter and has no required message.
        Valida_Codigo(txt_CME, lbl_CME, "Código da Natureza é Obrigatório.", e, "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = ? AND CD_TRANSACAO = 1 AND CD_EMPRESA = ?", Codigo_Campo(txt_CME), CLng(Codigo_Empresa))
    End Sub

    Private Sub btn_CME_DUF_Click(sender As Object, e As EventArgs) Handles btn_CME_DUF.Click
        Try
            frm_Nome = Me.Name & "_CME_DUF"
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_FUF_Click(sender As Object, e As EventArgs) Handles btn_CME_FUF.Click
        Try
            frm_Nome = Me.Name & "_CME_FUF"
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_FUF_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME_FUF.Validating
        Valida_Codigo(txt_CME_FUF, lbl_CME_FUF, "", e, "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = ? AND CD_EMPRESA = ?", Codigo_Campo(txt_CME_FUF), CLng(Codigo_Empresa))
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        ' Only active wallets (X_ATIVO = 1) are accepted; the payment-method check below works the
        ' same way.
        Valida_Codigo(txt_Carteira, lbl_Carteira, "Código da Carteira é Obrigatório.", e, "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = ? AND X_ATIVO = 1", Codigo_Campo(txt_Carteira))
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Valida_Codigo(txt_FrPagto, lbl_FrPagto, "Código da Forma de Pagamento é Obrigatório.", e, "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ? AND X_ATIVO = 1", Codigo_Campo(txt_FrPagto))
    End Sub

    Private Sub btn_Grade_Tributaria_Click(sender As Object, e As EventArgs) Handles btn_Grade_Tributaria.Click
        Try
            frm_Nome = Me.Name & "_Grade_Tributaria"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Grade_Tributaria", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_OBSSped_Click(sender As Object, e As EventArgs) Handles btn_OBSSped.Click
        Try
            frm_Nome = Me.Name & "_Mensagem"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubGrupo.Validating
        Valida_Codigo(txt_SubGrupo, lbl_SubGrupo, "Código do SubGrupo é Obrigatório.", e, "SELECT DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = ?", Codigo_Campo(txt_SubGrupo))
    End Sub

    Private Sub btn_Tipo_Item_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Item.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Item_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_Item.Validating
        Valida_Codigo(txt_Tipo_Item, lbl_Tipo_Item, "Código do Tipo de Item é Obrigatório.", e, "SELECT DS_TIPOITEM FROM DBO.TBL_MATERIAIS_TIPO_ITEM WHERE CD_TIPOITEM = ?", Codigo_Campo(txt_Tipo_Item))
    End Sub

    Private Sub btn_TipoDoc_Click(sender As Object, e As EventArgs) Handles btn_TipoDoc.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The document type's name; only an entry type (CD_OPERACAO = 1) lets the purchase status be chosen.</summary>
    Private Sub txt_TipoDoc_TextChanged(sender As Object, e As EventArgs) Handles txt_TipoDoc.TextChanged
        Try
            ' The status combo is disabled first, so every path except a found entry type leaves
            ' it disabled.
            cmbStatusNotaCompra.Enabled = False
            ' Non-numeric text clears the label without showing an error. Because this is
            ' TextChanged, a query runs on each keystroke of a numeric code.
            If Not IsNumeric(txt_TipoDoc.Text) Then
                lbl_TipoDoc.Text = ""
                Exit Sub
            End If
            Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_TIPODOCUMENTO, CD_OPERACAO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = ?", CLng(txt_TipoDoc.Text))
            If Rst.EOF Then
                lbl_TipoDoc.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Tipo de Documento com este Código", ErrorIconAlignment.MiddleLeft)
            Else
                lbl_TipoDoc.Text = Convert.ToString(Rst.Fields("DS_TIPODOCUMENTO").Value)
                ' CD_OPERACAO is compared as text, so only a value whose text is exactly "1"
                ' enables the combo.
                cmbStatusNotaCompra.Enabled = Convert.ToString(Rst.Fields("CD_OPERACAO").Value) = "1"
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
            End If
            Rst.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnVendedor_Click(sender As Object, e As EventArgs) Handles btnVendedor.Click
        Try
            frm_Nome = Me.Name
            ' The search form's title is set before it is shown, since the same entity search
            ' serves other callers.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click
        Try
            frm_Nome = Me.Name
            ' The shared result is reset so that closing the search without a choice leaves 0 and
            ' changes nothing.
            Codigo_Pesquisado = 0

            Dim parametros As New ParametrosPesquisa
            parametros.tituloFormulario = "Pesquisa Tabela Contábil"
            parametros.AdicionarColunaGrid("Código Tabela Contábil", "CD_TABELA_CONTABIL", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Descrição Tabela Contábil", "DS_TABELA_CONTABIL", False, 1300, True, True, DataGridViewContentAlignment.NotSet)
            parametros.tabelaPesquisa = "TBL_CONTABIL_TABELA_CONTABIL"
            ' The company code is formatted into the SQL, which lists this company's tables and
            ' those with no company.
            parametros.sqlPesquisa = String.Format("SELECT CD_TABELA_CONTABIL,DS_TABELA_CONTABIL FROM TBL_CONTABIL_TABELA_CONTABIL WHERE CD_EMPRESA = {0} OR CD_EMPRESA IS  NULL", Variaveis.Codigo_Empresa)

            Dim pesquisa = New frmPesquisaPadraoPraticagem(parametros, 0)
            pesquisa.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                txtTabelaContabil.Text = CStr(Codigo_Pesquisado)
                ' Validating is called directly with a new CancelEventArgs, so a Cancel it sets
                ' does not hold the focus.
                txtTabelaContabil_Validating(txtTabelaContabil, New CancelEventArgs())
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
