' Partial class holding the search side of an NFCom purchase-entry import screen. The user picks
' one XML file or a folder, and ExecutarPesquisaPrincipal parses each file into an
' NFComImportarModel. For each note it matches the emitter's CNPJ to a supplier, finds an existing
' purchase entry by access key, and maps item codes to system materials through the supplier link
' table. The models go to _listaNFComImportar, which feeds the notes grid, and the selected row
' drives the items grid. CarregarDados must run first, because it builds _contexto and fills
' _configuracoesPadraoSistema and the permission flags that the order and managerial-account
' validations read.
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Importacoes.NFCom
Imports Mivorio.Empresarial.Negocios.Importacoes.NFe
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio

Partial Public Class frm_Importar_NFCom_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shortcut keys of the screen: information on its tables, search (read the XML files) and
    ''' leave. Keys pressed with Shift are ignored.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        ' Returning before the Select means a key pressed together with Shift never triggers any
        ' action.
        If Shift Then Exit Sub

        Select Case KeyCode
            Case Variaveis.Cd_InfoTab
                ' These are the same temporary tables that LimparTabelasTemporarias empties for
                ' the current user.
                Procedures.Informacao_Tabelas(Me, "TMP_NFE_IMPORTAR, TMP_NFE_IMPORTAR_ITENS", "")
            Case Variaveis.Cd_Pesquisar
                ExecutarPesquisaPrincipal()
            Case Variaveis.Cd_Sair
                Me.Close()
        End Select
    End Sub

    ''' <summary>Both grids show only their designed columns, bound to the import models.</summary>
    Private Sub ConfigurarGrids()
        ' Without this, binding a model list would add a column for every public property of
        ' NFComImportarModel on top of the designed ones.
        dgv_Pesquisa.AutoGenerateColumns = False
        dgv_Itens.AutoGenerateColumns = False
    End Sub

    ''' <summary>Empties the chosen file, the notes read and both grids, and resets the options.</summary>
    Private Sub LimparTela()
        _caminhoArquivoXML = ""
        ed_ArquivoXML.Text = ""
        ' ExecutarPesquisaPrincipal fills these two lists in step (one XML per model), so both are
        ' emptied together to keep them paired by position.
        _listaNFComXml.Clear()
        _listaNFComImportar.Clear()
        ' Emptying the order codes does not clear txt_Ordem_Compra, so the box can still show
        ' codes that are no longer validated.
        _listaCodigosOrdensCompra.Clear()

        dgv_Pesquisa.DataSource = Nothing
        dgv_Itens.DataSource = Nothing

        ' The Count guard matters because setting SelectedIndex to 0 on an empty ComboBox throws.
        If cmb_Importar_Parcial.Items.Count > 0 Then cmb_Importar_Parcial.SelectedIndex = 0
        If cmb_DataEntrada.Items.Count > 0 Then cmb_DataEntrada.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The temporary import tables (shared with the NF-e import) keep rows of many users, so only
    ''' the current user's rows are removed.
    ''' </summary>
    Private Sub LimparTabelasTemporarias()
        ' Item rows are removed before header rows, and each delete is filtered by
        ' Variaveis.Codigo_Usuario.
        Executar_Consulta("DELETE FROM DBO.TMP_NFE_IMPORTAR_ITENS WHERE CD_USUARIO = ?", Variaveis.Codigo_Usuario)
        Executar_Consulta("DELETE FROM DBO.TMP_NFE_IMPORTAR WHERE CD_USUARIO = ?", Variaveis.Codigo_Usuario)
    End Sub

    ''' <summary>One XML file of NFCom chosen by the user; the search reads it.</summary>
    Private Sub AbrirArquivoXml()
        Using Dialogo As New OpenFileDialog With {
            .Title = "Selecione o Arquivo NFCom",
            .Filter = "Documento (*.xml) |*.xml",
            .InitialDirectory = If(IO.Directory.Exists(_caminhoArquivoXML), _caminhoArquivoXML, My.Application.Info.DirectoryPath)
        }
            If Dialogo.ShowDialog() = DialogResult.OK Then
                ' The search reads the text box, not this field, and overwrites the field with
                ' whatever the box holds.
                _caminhoArquivoXML = Dialogo.FileName
                ed_ArquivoXML.Text = Dialogo.FileName
            End If
        End Using
    End Sub

    ''' <summary>A folder of NFCom XML files chosen by the user; the search reads all of them.</summary>
    Private Sub AbrirDiretorioXml()
        Using Dialogo As New FolderBrowserDialog With {
            .Description = "Selecione a Pasta que Contém os Arquivos NFCom",
            .ShowNewFolderButton = False
        }
            If Dialogo.ShowDialog() = DialogResult.OK Then
                ' The same field and box hold either a folder or a file. ExecutarPesquisaPrincipal
                ' tells them apart with File.Exists and Directory.Exists.
                _caminhoArquivoXML = Dialogo.SelectedPath
                ed_ArquivoXML.Text = Dialogo.SelectedPath
            End If
        End Using
    End Sub

    ''' <summary>Shows the notes read (with their import marks) in the notes grid.</summary>
    Private Sub AtualizarGridNFCom()
        ' The old binding is dropped before a new BindingSource wraps the same list instance, so
        ' rows added or removed since the last binding are shown.
        dgv_Pesquisa.DataSource = Nothing
        dgv_Pesquisa.DataSource = New BindingSource With {.DataSource = _listaNFComImportar}
        dgv_Pesquisa.Refresh()
        ' Rebinding can move the current row, so the items grid is rebuilt to follow it.
        AtualizarGridItens()
    End Sub

    ''' <summary>The items of the note selected in the notes grid; empty without a selection.</summary>
    Private Sub AtualizarGridItens()
        Dim nota As NFComImportarModel = Nothing
        ' TryCast yields Nothing when the row is not bound to an NFComImportarModel. That case
        ' ends in the same empty items grid as having no current row.
        If dgv_Pesquisa.CurrentRow IsNot Nothing Then nota = TryCast(dgv_Pesquisa.CurrentRow.DataBoundItem, NFComImportarModel)

        If nota Is Nothing OrElse nota.Itens Is Nothing Then
            dgv_Itens.DataSource = Nothing
        Else
            dgv_Itens.DataSource = New BindingSource With {.DataSource = nota.Itens}
        End If
        dgv_Itens.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the services and repositories the import uses and reads the settings: the system
    ''' defaults, the purchase configuration, the branch's own entity (notes it issued to itself)
    ''' and the user's permissions to import several purchase orders and to enter a note without
    ''' one.
    ''' </summary>
    Private Sub CarregarDados()
        Try
            AtualizarStatusProcessamento("Aguarde... Carregando Configurações.")

            ' _contexto must be set before CompraServico and the two configuration services below,
            ' which all receive it.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _repositorioBase = New RepositorioBase()
            _financeiroRepositorio = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _usuarioRepositorio = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _filialRepositorio = New FilialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _compraServico = New CompraServico(_contexto, CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial))
            _importarNFComServico = New ImportarNFComServico()
            _importacaoNFeItemServico = New ImportacaoNFeItemServico()

            ' If this step throws, _configuracoesPadraoSistema stays unset.
            ' ValidarCampoContaGerencial then treats the account as optional because of its
            ' null-conditional check.
            _configuracoesPadraoSistema = New Mivorio.Empresarial.Repositorio.Padroes.BuscarConfiguracaoPadraoSistemaServico(_contexto).BuscarConfiguracaoPadraoSistema()
            _configuracoesCompras = New CompraConfiguracaoServico(_contexto, CInt(Variaveis.Codigo_Usuario), CInt(Variaveis.Codigo_Filial), CInt(Variaveis.Codigo_Empresa)).BuscarConfiguracaoCompras()

            Dim filial As ADODB.Recordset = Executar_Consulta("SELECT CD_ENTIDADE FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = ? AND CD_FILIAL = ?", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
            ' A branch without a registry row gets "0" as its entity code instead of an empty
            ' value.
            _codigoEntidadeFilial = If(filial.EOF, "0", Convert.ToString(filial.Fields("CD_ENTIDADE").Value))
            filial.Close()

            Dim configuracoesUsuario As DataSet = Funcoes.Get_Configuracoes_Usuario()
            ' With no settings row, both permission flags are left at whatever value they already
            ' hold.
            If configuracoesUsuario.Tables.Count > 0 AndAlso configuracoesUsuario.Tables(0).Rows.Count > 0 Then
                Dim usuario As DataRow = configuracoesUsuario.Tables(0).Rows(0)
                ' IsDBNull is tested first, and AndAlso stops there, because CBool on DBNull
                ' throws. A null column therefore counts as False.
                _usuarioPodeImportarMultiplasOrdens = Not IsDBNull(usuario("X_PERMITE_IMPORTAR_MULTIPLAS_ORDENS")) AndAlso CBool(usuario("X_PERMITE_IMPORTAR_MULTIPLAS_ORDENS"))
                _permiteNotaFiscalSemOrdemCompra = Not IsDBNull(usuario("X_PERMITE_NF_COMPRA_SEM_ORDEM_COMPRA")) AndAlso CBool(usuario("X_PERMITE_NF_COMPRA_SEM_ORDEM_COMPRA"))
            End If

            AtualizarStatusProcessamento("Pronto.")
        Catch ex As Exception
            ' A failure ends loading at the failing step, so later services and settings stay
            ' unset. The message carries the method name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the purchase order(s) typed (several separated by ";" when the user may import
    ''' several): each must be an order of the company. The codes go to _listaCodigosOrdensCompra and
    ''' the supplier and date of the first one are shown.
    ''' </summary>
    Private Sub ValidarCampoOrdemCompra()
        Try
            ' When the box holds the Variaveis.txt_DescCampo text, the method leaves everything as
            ' it was, including the previous order list and label.
            If txt_Ordem_Compra.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' The list and label are cleared before any check, so every failed validation below
            ' leaves no order codes.
            _listaCodigosOrdensCompra.Clear()
            lbl_Ordem_Compra.Text = ""
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Compra, "", ErrorIconAlignment.MiddleLeft)
            If String.IsNullOrWhiteSpace(txt_Ordem_Compra.Text) Then Exit Sub

            ' Example: "12; 15;;" gives ["12", "15"]. Parts that are empty after trimming are
            ' dropped.
            Dim codigos = txt_Ordem_Compra.Text.Split(";"c).Select(Function(x) x.Trim()).Where(Function(x) x <> "").ToList()
            ' Example: "12a" fails IsNumeric. "12;15" fails when
            ' _usuarioPodeImportarMultiplasOrdens is False. Both show the same error and leave the
            ' list empty.
            If codigos.Any(Function(x) Not IsNumeric(x)) OrElse (codigos.Count > 1 AndAlso Not _usuarioPodeImportarMultiplasOrdens) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Compra, "Código da Ordem de Compra Inválido.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            AtualizarStatusProcessamento("Aguarde... Pesquisando Ordem de Compra.")

            For Each codigo As String In codigos
                Dim ordem As ADODB.Recordset = Executar_Consulta("SELECT CD_ORDEM_COMPRA, DS_ENTIDADE, DT_EMISSAO FROM DBO.SEL_COMPRAS_ORDEM_COMPRA WHERE CD_ORDEM_COMPRA = ? AND CD_EMPRESA = ?",
                                                                 CLng(codigo), Variaveis.Codigo_Empresa)
                If ordem.EOF Then
                    ordem.Close()
                    ' A single missing order discards the orders already accepted, so the list is
                    ' all or nothing.
                    _listaCodigosOrdensCompra.Clear()
                    lbl_Ordem_Compra.Text = ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Compra, "Nenhuma Ordem de Compra com o Código " & codigo & ".", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If

                ' Only the first order found sets the label with its supplier and emission date.
                ' Later orders are just added to the list.
                If _listaCodigosOrdensCompra.Count = 0 Then
                    lbl_Ordem_Compra.Text = Convert.ToString(ordem.Fields("DS_ENTIDADE").Value) & "  " & Format(CDate(ordem.Fields("DT_EMISSAO").Value), "dd/MM/yyyy")
                End If
                _listaCodigosOrdensCompra.Add(CInt(codigo))
                ordem.Close()
            Next

            AtualizarStatusProcessamento("Pronto.")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the managerial account of the company and brings its cost centre; a blank account
    ''' is refused only when the system requires one.
    ''' </summary>
    Private Sub ValidarCampoContaGerencial()
        Try
            ' Any non-numeric text, including blank, is treated as no account and goes to the
            ' mandatory check below.
            If IsNumeric(txtContaGerencial.Text) Then
                AtualizarStatusProcessamento("Aguarde... Pesquisando Conta Gerencial.")

                Dim conta As ADODB.Recordset = Executar_Consulta("SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL " &
                                                                 "WHERE CD_CONTA_GERENCIAL = ? AND CD_EMPRESA = ? AND X_ATIVO = 1", CLng(txtContaGerencial.Text), Variaveis.Codigo_Empresa)
                If conta.EOF Then
                    lblContaGerencial.Text = ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "Nenhum(a) Conta Gerencial encontrado(a) com este código.", ErrorIconAlignment.MiddleLeft)
                Else
                    lblContaGerencial.Text = Convert.ToString(conta.Fields("DS_CONTA_GERENCIAL").Value)
                    ' The cost centre fields are written only when the account returns them.
                    ' Otherwise they keep their previous values.
                    If IsNumeric(conta.Fields("CD_CENTRO_CUSTO").Value) Then txtCentroCusto.Text = conta.Fields("CD_CENTRO_CUSTO").Value
                    If Not IsDBNull(conta.Fields("DS_CENTRO_CUSTO").Value) Then lblCentroCusto.Text = conta.Fields("DS_CENTRO_CUSTO").Value
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "", ErrorIconAlignment.MiddleLeft)
                End If
                conta.Close()
            Else
                lblContaGerencial.Text = ""
                ' When the settings object is Nothing, the comparison yields Nothing, which If
                ' treats as False, so a blank account is accepted.
                If _configuracoesPadraoSistema?.ContaGerencialObrigatoria = True Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "Código da Conta Gerencial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the NFCom XML file, or every XML file of the folder, chosen in ed_ArquivoXML: each note
    ''' gets its supplier (by the emitter's CNPJ), its purchase entry when it was already imported,
    ''' and, per item, the product linked to the supplier's code. Files that are not NFCom are left
    ''' out.
    ''' </summary>
    Private Sub ExecutarPesquisaPrincipal()
        Try
            Dim caminho As String = Trim(ed_ArquivoXML.Text)
            ' The text must name an existing file or an existing folder; anything else stops the
            ' search before the lists are cleared.
            If caminho = "" OrElse Not (IO.File.Exists(caminho) OrElse IO.Directory.Exists(caminho)) Then
                MsgBox("Informe o Arquivo ou a Pasta dos XML NFCom.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The loading indicator is closed both after the loop and in the Catch.
            Procedures.Loading_Inicia(False)
            AtualizarStatusProcessamento("Aguarde... Lendo Arquivos XML NFCom.")

            _caminhoArquivoXML = caminho
            _listaNFComXml.Clear()
            _listaNFComImportar.Clear()

            ' A file path becomes a one-element array. For a folder, GetFiles without a
            ' SearchOption reads only its top level.
            Dim arquivos As String() = If(IO.File.Exists(caminho), {caminho}, IO.Directory.GetFiles(caminho, "*.xml"))
            For Each arquivo As String In arquivos
                Dim modelo As NFComImportarModel = Nothing
                Try
                    ' A file that fails to parse, or for which Ler_NFCom returns Nothing, is
                    ' skipped without any message.
                    modelo = Ler_NFCom(XDocument.Load(arquivo))
                Catch ex As Exception
                    modelo = Nothing
                End Try
                If modelo Is Nothing Then Continue For

                ' Contador counts only accepted notes. Example: files a (valid), b (invalid), c
                ' (valid) get 1 and 2, with no gap for b.
                modelo.Contador = _listaNFComImportar.Count + 1
                modelo.Destino = "Compras"

                ' Only entities flagged X_FORNECEDOR = 1 match. The stored CPF/CNPJ goes through
                ' DBO.NUMEROS_STRING before it is compared with the emitter's CNPJ.
                Dim fornecedor As ADODB.Recordset = Executar_Consulta("SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE DBO.NUMEROS_STRING(NR_CPFCNPJ) = ? AND X_FORNECEDOR = 1",
                                                                      modelo.Xml.Emitente.CNPJ)
                If fornecedor.EOF Then
                    ' With no match, CodigoFornecedor keeps its unset value and the emitter's name
                    ' from the XML is shown.
                    modelo.NomeFornecedor = modelo.Xml.Emitente.Nome
                Else
                    modelo.CodigoFornecedor = CInt(fornecedor.Fields("CD_ENTIDADE").Value)
                    modelo.NomeFornecedor = Convert.ToString(fornecedor.Fields("DS_ENTIDADE").Value)
                End If
                fornecedor.Close()

                Dim entrada As ADODB.Recordset = Executar_Consulta("SELECT CD_ENTRADA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE NR_CHAVE_NFE = ?", modelo.ChaveAcesso)
                ' CodigoLancamento is filled only when an entry with this access key already
                ' exists. That is how an already-imported note shows.
                If Not entrada.EOF Then modelo.CodigoLancamento = CInt(entrada.Fields("CD_ENTRADA").Value)
                entrada.Close()

                ' Item links are looked up only for a matched supplier, because the link table is
                ' keyed by supplier code.
                If modelo.CodigoFornecedor > 0 Then
                    For Each item As NFComItensImportarModel In modelo.Itens
                        ' TOP 1 takes a single material when the supplier's code is linked to
                        ' several.
                        Dim vinculo As ADODB.Recordset = Executar_Consulta("SELECT TOP 1 V.CD_MATERIAL, M.DS_MATERIAL FROM DBO.TBL_MATERIAIS_FORNECEDOR V " &
                                                                           "JOIN DBO.TBL_MATERIAIS M ON M.CD_MATERIAL = V.CD_MATERIAL " &
                                                                           "WHERE V.CD_FORNECEDOR = ? AND V.CD_MATERIAL_FORNECEDOR = ?", CLng(modelo.CodigoFornecedor), item.CodigoItem)
                        If Not vinculo.EOF Then
                            item.CodigoItemSistema = Convert.ToString(vinculo.Fields("CD_MATERIAL").Value)
                            item.DescricaoItemSistema = Convert.ToString(vinculo.Fields("DS_MATERIAL").Value)
                        End If
                        vinculo.Close()
                    Next
                End If

                _listaNFComXml.Add(modelo.Xml)
                _listaNFComImportar.Add(modelo)
            Next

            AtualizarGridNFCom()
            Procedures.Loading_Fim(False)
            AtualizarStatusProcessamento("Pronto.")

            ' The grid is refreshed before this message, so an empty result also clears the
            ' previous notes from view.
            If _listaNFComImportar.Count = 0 Then
                MsgBox("Nenhum XML NFCom Localizado.", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        Catch ex As Exception
            ' The Catch closes the loading indicator but leaves the status text at "Aguarde...".
            Procedures.Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
