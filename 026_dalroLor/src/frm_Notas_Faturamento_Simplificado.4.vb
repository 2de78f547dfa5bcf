' Drives the billing-note form's button and field states for the new, edit and saved modes, and
' prints the note's reports. Controla_Botoes reads the TbPermissoes flags, clears or loads the
' on-screen values, and re-runs the same Validating handlers the user triggers. In saved mode it
' also passes before-and-after screen snapshots to Grava_Vetor_Dados_Tela. The report routines
' save an unsaved note through Gravar first, and leave without printing if lbl_Cod still holds no
' numeric code. All SQL built here embeds numbers through LiteralNumerico so decimals do not
' depend on the user's culture.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms
Imports ADODB
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.Objetos.Controle
Imports Mivorio.Empresarial.Design.ViewModels.Logistica
Imports Mivorio.Empresarial.Design.ViewModels.Publicos
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI.Modulos.Faturamento
Imports Mivorio.Empresarial.UI.PopUps
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports dalroLor.frm_Notas_Faturamento_Simplificado

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 1 prepares a blank note, 3 unlocks the loaded note for editing, and 4 locks the form
    ''' after save or load; any other value changes only the shared settings after Prosseguir.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            ' Se o valor na tabela de permissões = FALSE então DESABILITADO TODOS OS CAMPOS
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
                GoTo Prosseguir
            End If

            Select Case Comando

                Case 1

                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Habilita_Campo(1, Me)
                        Me.btn_Salvar.Enabled = True
                    Else
                        Habilita_Campo(2, Me)
                        Me.btn_Salvar.Enabled = False
                    End If

                    ' The delete button follows the X_EXCLUIR right even on a blank note.
                    Me.btn_Excluir.Enabled = TbPermissoes.Fields("X_EXCLUIR").Value

                    Set_Registro_Bloqueado(True, 0, Me.TbNotaFaturamento, Me)
                    Configura_Campos(Me)

                    ' One CancelEventArgs is reused for every Validating handler this branch calls
                    ' directly; its Cancel flag is never read here.
                    Dim cancel As New CancelEventArgs

                    ' Both snapshots shrink to one element, so the first Comando 4 after a new
                    ' note skips the audit comparison, which needs more than one element.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    Me.btn_Novo.Enabled = False
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True

                    Cod_Serie_Enviar_Dados_NFSE = 0

                    X_Faturar_Automaticamente = False
                    Vl_Base_GNRE_ST = ""
                    VL_GNRE_ST = ""
                    Vl_Desconto_Itens = ""
                    Vl_Desconto_Servicos = ""

                    lbl_Orcamento.Text = ""

                    ' The tax and product totals of the previous note are reset to Nothing, and
                    ' the item count to 0, so none of them carry into the new note.
                    _valorBaseIcms = Nothing
                    _valorBaseIcmsSubst = Nothing
                    _valorIcms = Nothing
                    _valorIcmsSubst = Nothing
                    _valorIpi = Nothing
                    _valorProdutos = Nothing
                    _valorServicos = Nothing

                    ed_vlTotalNf.Text = 0

                    _numeroItens = 0

                    _valorTotalDescontos = Nothing
                    _valorFcpSt = Nothing

                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    ' Freight code 1 is preset, and its handler runs straight away to fill
                    ' lbl_Frete. ValidarFrete skips the lookup if 1 was already the last validated
                    ' code.
                    Me.txt_Frete.Text = 1
                    txt_Frete_Validating(Me, cancel)
                    txt_DescCampo = ""

                    ed_Documento.Text = ""
                    ed_NFE.Text = ""


                    ed_NrProtocoloNFE.Text = ""
                    AtualizarStatusNfe(Enums.Faturamento.EStatusNfe.NaoEnviada, String.Empty)

                    ' The emission date comes from the server clock, not from the workstation.
                    Me.txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                    X_Digitacao_Retroativa = False

                    Me.txt_Produto.Text = ""
                    Me.txt_NrQuantidade.Text = 0
                    Me.txt_VlUnitario.Text = 0
                    Me.txt_Lote.Text = ""
                    Me.txt_VlDesconto_Item.Text = 0
                    txt_PrDesconto.Text = 0
                    Me.ed_VlTotal_Item.Text = 0
                    Pr_Desconto = 0

                    frm_Principal.st_Status.Text = "Buscando dados da Filial."
                    Application.DoEvents()
                    ' The branch must be set and validated before the series lookup below, because
                    ' the fallback query filters on ed_Filial.Text.
                    Me.ed_Filial.Text = Codigo_Filial
                    ed_Filial_Validating(Me, cancel)
                    txt_DescCampo = ""

                    Me.ed_TotalVl_Produtos.Text = 0
                    Me.ed_vlTotalNf.Text = 0
                    Me.ed_TotalMoeda.Text = 0
                    Me.txtSaldoCota.Enabled = False
                    Me.txtVolumeSaldoCota.Enabled = False

                    Me.lbl_UsuarioAt.Text = ""
                    Me.lbl_UsuarioAutorizou_Credito.Text = ""
                    Me.lbl_UsuarioAutorizou_Desconto.Text = ""
                    Me.lbl_UsuarioAutorizou_DescontoItens.Text = ""
                    Cod_Usuario_Autorizou_Desconto = Nothing

                    frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
                    Application.DoEvents()

                    ' If no default series is numeric, the active series of this branch and
                    ' company is read and stored back into Nr_Serie_Padrao_NF, so later new notes
                    ' take the first branch with no query.
                    If IsNumeric(Nr_Serie_Padrao_NF) Then
                        frm_Principal.st_Status.Text = "Buscando dados da Série."
                        Application.DoEvents()
                        Me.txt_SerieNF.Text = Nr_Serie_Padrao_NF
                        txt_SerieNF_Validating(Me, cancel)
                        txt_DescCampo = ""
                    Else
                        If Not IsNumeric(Nr_Serie_Padrao_NF) Then
                            frm_Principal.st_Status.Text = "Buscando dados da Série."
                            Application.DoEvents()
                            Nr_Serie_Padrao_NF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_FILIAL = " & LiteralNumerico(ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1", "", "")
                            Me.txt_SerieNF.Text = Nr_Serie_Padrao_NF
                            txt_SerieNF_Validating(Me, cancel)
                            txt_DescCampo = ""
                        End If
                    End If

                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."

                    txt_DescCampo = ""
                    Atualizar_Menu_Status("Validando Status.")

                    ' Every new note starts as a pre-note with a normal NF-e type; the label shows
                    ' the description that Get_Tipo_NFe returns for that type.
                    AtualizarStatusLancamento(Enums.Faturamento.EStatusLancamento.PreNota)

                    Me.txt_Tipo_NFe.Text = Enums.Faturamento.ETipoNfe.Normal
                    Me.lbl_Tipo_NFe.Text = Get_Tipo_NFe(Me.txt_Tipo_NFe.Text)

                    ValidarRamoAtividade()
                    Carrega_Grid_Itens()

                    ' Quantity ends at 1 after the item grid has been loaded, replacing the 0 set
                    ' above.
                    Me.txt_NrQuantidade.Text = 1

                    frm_Principal.ErrorProvider.Clear()
                    Formata_Campos()
                    ValidarHabilitarLoteAlmoxarifado()
                    Me.txtTipoOperacao.Enabled = False
                    ValidarCamposDescontoUsuario()

                Case 3

                    ' Without the alter right this case leaves every field and button as it was,
                    ' and only the shared settings after Prosseguir apply.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                        ' If Set_Registro_Bloqueado returns True for mode 1, the routine leaves
                        ' before enabling anything, and the shared settings after Prosseguir are
                        ' skipped too.
                        If Set_Registro_Bloqueado(True, 1, Me.TbNotaFaturamento, Me) Then Exit Sub

                        Habilita_Campo(1, Me)
                        Me.btn_Salvar.Enabled = True
                        Me.btn_Editar.Enabled = False
                        Configura_Campos(Me)

                        ' A note that holds a quotation number keeps its total discount locked
                        ' unless X_Permitir_Alterar_Desconto_Orcamento allows the change.
                        If Not lbl_Orcamento.Text = "" AndAlso X_Permitir_Alterar_Desconto_Orcamento = False Then
                            txt_VlDesconto.Enabled = False
                        End If

                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            Me.btn_Excluir.Enabled = True
                        Else
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' Document and NF-e numbers can be typed only for retroactive entry.
                        If X_Digitacao_Retroativa = True Then
                            Me.ed_Documento.Enabled = True
                            Me.ed_NFE.Enabled = True
                        Else
                            Me.ed_Documento.Enabled = False
                            Me.ed_NFE.Enabled = False
                        End If

                        ValidarHabilitarLoteAlmoxarifado()

                        Me.dgv_Detalhamento.Enabled = True
                        Me.pnl_Principal.AutoScroll = True

                        ' The item entry fields are cleared so the next product typed starts from
                        ' quantity 1 with no price or discount.
                        Me.txt_Produto.Focus()

                        Me.txt_Produto.Text = ""
                        Me.txt_NrQuantidade.Text = "1"
                        Me.txt_Almoxarifado.Text = ""
                        Me.txt_Lote.Text = ""
                        Me.txt_VlUnitario.Text = ""
                        Me.txt_VlDesconto_Item.Text = ""
                        Me.txt_PrDesconto.Text = ""

                        Me.ed_VlTotal_Item.Text = ""
                        Me.txtSaldoCota.Enabled = False
                        Me.txtVolumeSaldoCota.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        ValidarCamposDescontoUsuario()

                        ' If item discounts are not allowed, the item discount and percentage show
                        ' zero in the comma-decimal format used by the fields.
                        If Not X_Permite_Desconto_Item Then
                            txt_PrDesconto.Text = "0,00"
                            txt_VlDesconto_Item.Text = "0,00"
                        End If

                        ' When VerificaConfiguracaoEntidadePublica returns True, the case ends
                        ' early and txtTipoOperacao keeps whatever state the field setup gave it.
                        If VerificaConfiguracaoEntidadePublica() Then Exit Select

                        Me.txtTipoOperacao.Enabled = False

                    End If

                Case 4

                    Habilita_Campo(2, Me)

                    ' Mode 2 is passed to Set_Registro_Bloqueado, and its result is ignored here.
                    Set_Registro_Bloqueado(True, 2, Me.TbNotaFaturamento, Me)

                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Me.btn_Novo.Enabled = True
                    Else
                        Me.btn_Novo.Enabled = False
                    End If

                    Me.btn_Salvar.Enabled = False

                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Me.btn_Editar.Enabled = True
                    Else
                        Me.btn_Editar.Enabled = False
                    End If

                    Me.btn_Excluir.Enabled = False
                    Me.dgv_Detalhamento.Enabled = False
                    Me.btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()

                    ' The current screen values are taken as a snapshot. The audit write runs only
                    ' when an earlier snapshot exists, so a note saved straight after Comando 1
                    ' skips it. Keeping the current snapshot as the previous one lets the next
                    ' save compare against it.
                    Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                    If Vetor_Dados_Anterior.Length > 1 Then
                        Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

Prosseguir:
            ' From here on, every path applies the user-level rights and locks the computed total
            ' and tax fields, which are never typed by hand.
            Me.txt_VlUnitario.Enabled = _usuario.AlteraValorFaturamento
            Me.txt_Vendedor.Enabled = _usuario.PermiteAlterarUsuario
            Me.btn_Vendedor.Enabled = _usuario.PermiteAlterarUsuario

            valorCampoCarteiraAnterior = ""
            _produtoAnterior = ""

            ' The last argument is True, and the lot controls are re-evaluated for whatever
            ' product is in txt_Produto, which is empty after Comando 1.
            _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, lkb_Lote, txt_Lote, lblLote, btn_Lote, True)

            Me.ed_Item.Enabled = False
            Me.ed_TotalVl_Produtos.Enabled = False
            Me.ed_DescTotal.Enabled = False
            Me.ed_TotalVolumes.Enabled = False
            Me.ed_Icms.Enabled = False
            Me.ed_icmsSt.Enabled = False
            Me.ed_fcpSt.Enabled = False
            Me.ed_ipi.Enabled = False
            Me.ed_ValorImpostoSeletivo.Enabled = False
            Me.ed_ValorIbsMunicipal.Enabled = False
            Me.ed_ValorIbsEstadual.Enabled = False
            Me.ed_ValorCbs.Enabled = False
            Me.ed_vlTotalNf.Enabled = False
            Me.ed_TotalMoeda.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."
            ' The NFS-e status is queried only when txt_Codigo holds a number; otherwise it is 0.
            ' For example, an NF-e in Transmitida status or an NFS-e in EmProcessamento status
            ' makes the send button visible.
            Dim statusNfse As Integer = If(IsNumeric(txt_Codigo.Text), Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_STATUS_NFSE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {LiteralNumerico(txt_Codigo.Text)}", 0, False), 0)
            btnEnviarEDoc.Visible = ((_statusNfe = Enums.Faturamento.EStatusNfe.Transmitida) Or (statusNfse = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.StatusNfse.EmProcessamento))
            txt_VlCotacao.Enabled = False
        Catch ex As Exception
            ' Each error is reported through Trata_Erros with the method name added, and the form
            ' stays in whatever state it had reached.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' ValidarFrete does all the work, so calling this handler directly, as Controla_Botoes does,
    ''' behaves the same as the control's own validation.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As Object, e As CancelEventArgs) Handles txt_Frete.Validating
        ValidarFrete()
    End Sub

    ''' <summary>
    ''' Non-numeric text becomes NULL, so an equality filter such as CD_FILIAL = NULL matches no
    ''' row. A number is parsed under the current culture and written with a point decimal; under
    ''' pt-BR, "12,5" becomes "12.5".
    ''' </summary>
    Private Function LiteralNumerico(valor As String) As String
        If Not IsNumeric(valor) Then Return "NULL"
        Return CDbl(valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Empty text shows the required-field error and returns without updating _codigoFreteAnterior.
    ''' Non-numeric text shows the same error and stores 0 as the previous code.
    ''' </summary>
    Private Sub ValidarFrete()
        Try
            If Me.txt_Frete.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Frete.Text = ""
                Exit Sub
            Else
                ' If the code equals the last validated one, the method returns at once: no query
                ' runs and Formata_Campos is not called again.
                If IsNumeric(Me.txt_Frete.Text) AndAlso CDbl(Me.txt_Frete.Text) = _codigoFreteAnterior Then
                    Exit Sub
                End If
                If IsNumeric(Me.txt_Frete.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                    Application.DoEvents()

                    Dim TbFrete As New Recordset
                    Dim Sql As String
                    With TbFrete
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor gives a real RecordCount, and the not-found test
                        ' below depends on it.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Sql = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & LiteralNumerico(Me.txt_Frete.Text)

                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFrete, Sql)

                        Sql = String.Empty

                        ' With no row, the label is cleared and the error is shown. With a row,
                        ' the description fills the label and an empty message clears the error
                        ' icon.
                        If .RecordCount = 0 Then
                            Me.lbl_Frete.Text = ""
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        Else
                            Me.lbl_Frete.Text = .Fields("DS_FRETE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()

                        TbFrete = Nothing
                    End With
                Else
                    Me.lbl_Frete.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
                ' The code is stored only after a lookup or an error, so retyping the same freight
                ' code later skips the database.
                _codigoFreteAnterior = If(IsNumeric(Me.txt_Frete.Text), Me.txt_Frete.Text, 0)
                Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The query reads the company type number and the operation-destination flag. It joins the
    ''' company to its billing configuration for the current Codigo_Empresa and Codigo_Filial, and
    ''' the result goes into retorno.
    ''' </summary>
    Private Sub ValidarRamoAtividade()

        Dim _sqlTipoEmpresa As New System.Text.StringBuilder()
        _sqlTipoEmpresa.AppendLine("SELECT NR_TIPO_EMPRESA as NumeroTipoEmpresa, X_UTILIZA_DESTINO_OPERACAO as UtilizaDestinoOperacao")
        _sqlTipoEmpresa.AppendLine("FROM TBL_EMPRESAS  ")
        _sqlTipoEmpresa.AppendLine("INNER JOIN  TBL_NOTAS_FATURAMENTO_CONFIGURACOES ON TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_EMPRESA = TBL_EMPRESAS.CD_EMPRESA ")
        _sqlTipoEmpresa.AppendLine(String.Format("WHERE TBL_EMPRESAS.CD_EMPRESA = {0} AND  TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial))

        Dim retorno = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(_sqlTipoEmpresa.ToString())
    End Sub

    ''' <summary>
    ''' Prints the conference copy, a mirror of the note with no fiscal value, for the saved launch
    ''' code.
    ''' </summary>
    Private Sub Relatorio_Conferencia()
        Try
            ' An unsaved note is saved first, and printing stops if lbl_Cod still has no number
            ' afterwards.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Gravar(0, False)
                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            Else
                ' Editar is disabled while the note is new or being edited, so with the alter
                ' right the user is asked to save pending changes before the report reads the
                ' database.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0, False)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print settings window takes its context from frm_Chamou, so the name must be set
            ' before the window opens.
            frm_Chamou = Me.Name & "_Conferencia"
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & Me.lbl_Cod.Text
            Centra_Relatorio("rel_Notas_Faturamento_Conferencia.lay", "NOTA DE VENDA.", "Espelho da Nota Fiscal de Venda - SEM VALOR FISCAL", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same save-then-print steps as the conference report, but with the invoice layout
    ''' and its own frm_Chamou suffix.
    ''' </summary>
    Private Sub Relatorio_Fatura()
        Try
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Gravar(0, False)
                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0, False)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            frm_Chamou = Me.Name & "_Fatura"
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & Me.lbl_Cod.Text
            Centra_Relatorio("rel_Notas_Faturamento_Fatura.lay", "FATURA.", "IMPRESSÃO DE FATURA - SEM VALOR FISCAL", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 prints the configured fiscal note layout, 1 the packing list and 2 the
    ''' serial-number list; any other value opens only the print settings.
    ''' </summary>
    Private Sub Relatorio(Comando As Long)
        Try

            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Gravar(0, False)
                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0, False)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' A billed note prints under the _RPS context when X_Serie_NFSE is set, or under the
            ' plain form name otherwise; any other status uses the _Pre_Nota context.
            If _statusLancamento = Enums.Faturamento.EStatusLancamento.Faturada Then
                If X_Serie_NFSE Then
                    frm_Chamou = Me.Name & "_RPS"
                Else
                    frm_Chamou = Me.Name
                End If
            Else
                frm_Chamou = Me.Name & "_Pre_Nota"
            End If

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Select Case Comando
                Case 0 'Nota de Venda e Série
                    ' Only this case filters on the SRE_NOTAS_FATURAMENTO record, while the other
                    ' reports filter on SEL_NOTAS_FATURAMENTO.
                    Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & Me.lbl_Cod.Text
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Relatório Venda Série."
                    Application.DoEvents()

                    ' The layout name comes from the series first and then from the branch. If
                    ' both are blank, the user is warned and nothing is printed.
                    Dim _NotaVenda As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_NOME_NOTA_VENDAS", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_SERIE = " & LiteralNumerico(Me.txt_SerieNF.Text), "", "")

                    If Trim(_NotaVenda) = "" Then
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Relatório Venda Filial."
                        Application.DoEvents()
                        _NotaVenda = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_NOME_NOTA_VENDAS", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & LiteralNumerico(Me.ed_Filial.Text), "", "")
                    End If

                    If Trim(_NotaVenda) = "" Then
                        MsgBox("Relatório de Nota Fiscal não Configurado!" & vbNewLine & "Verifique o Nome do Relatório Configurado no [Cadastro de Filiais e/ou Cadastro de Séries].", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Sub
                    End If

                    Centra_Relatorio(_NotaVenda, "DADOS DA NOTA FISCAL DE VENDA.", "Relatório de Nota Fiscal de Venda", Nothing, "", 0)

                Case 1 'Romaneio
                    ' This frm_Chamou is set after the print settings window has already opened
                    ' with the status-based name, so only Centra_Relatorio sees the _Romaneio
                    ' suffix.
                    frm_Chamou = Me.Name & "_Romaneio"
                    Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & Me.lbl_Cod.Text
                    Centra_Relatorio("rel_Notas_Faturamento_Romaneio.lay", "ROMANEIO - NOTAS DE FATURAMENTO.", "Relatório Romaneio de Notas de Faturamento", Nothing, "", 0)

                Case 2 'Números de Série
                    ' As with the packing list, the _Serie suffix is set only after the settings
                    ' window opened.
                    frm_Chamou = Me.Name & "_Serie"
                    Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & Me.lbl_Cod.Text
                    Centra_Relatorio("rel_Notas_Faturamento_Numero_Serie.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas", Nothing, "", 0)

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
