' Manages a service-invoice (NFSe) form: its input handlers, toolbar images and the mode-dependent
' setup of fields and buttons. Controla_Botoes is the central step. It reads the permission record
' TbPermissoes, enables fields and buttons for insert (1), edit (3) or view (4), and then always
' reads the stored NFSe status and reloads the purpose-type combo through
' CarregarTipoFinalidadeNFSe. Several pieces of form-level state cross these methods:
' _codigoTipoFinalidadeNFSe, the Vetor_Dados_Atual/Vetor_Dados_Anterior snapshots and the cached
' Nr_Serie_Padrao_NFS. In insert mode the branch must be filled and validated before the default
' series is looked up, because the series query filters on the branch box.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports nMivorio.Tools
Imports nMivorio.Utils.Extensions

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists every ENFSeFinalidade value from ObterTodos in one information box, one value per
    ''' line, each written as "Codigo - Descricao".
    ''' </summary>
    Private Sub btn_FinalidadeNFSe_Click(sender As Object, e As EventArgs) Handles btn_FinalidadeNFSe.Click
        Dim quebraDeLinha As String = Environment.NewLine
        Dim Lista = Mivorio.Empresarial.Utilitarios.UtilitarioEnumerador.ObterTodos(Of Mivorio.Empresarial.Utilitarios.Enums.Faturamento.ENFSeFinalidade)()

        Funcoes.MsgBoxInformation(String.Join(quebraDeLinha, Lista.ConvertAll(Of String)(Function(x) ($"{x.Codigo} - {x.Descricao}"))))
    End Sub

    Private Sub txt_FinalidadeNFSe_Validating(sender As Object, e As CancelEventArgs) Handles txt_FinalidadeNFSe.Validating
        ' Only a changed purpose code clears the stored purpose type and reloads the combo, so
        ' tabbing through the box keeps the type the user chose in the combo.
        If Not txt_FinalidadeNFSe.Modified Then Exit Sub
        ' Clearing Modified makes a later Validating with no new typing exit early. The stored
        ' type is zeroed before the reload so that a type chosen under the old purpose code is not
        ' passed back in as the selection.
        txt_FinalidadeNFSe.Modified = False
        _codigoTipoFinalidadeNFSe = 0
        CarregarTipoFinalidadeNFSe()
    End Sub

    ''' <summary>
    ''' This one handler serves every listed box, including both date boxes. The key code goes
    ''' through Funcoes.Numeros and its result replaces the typed character, so the filtering rule
    ''' lives entirely in that function.
    ''' </summary>
    Private Sub SomenteNumeros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress,
                                                                                                                           txt_FinalidadeNFSe.KeyPress,
                                                                                                                           txt_Moeda.KeyPress,
                                                                                                                           txt_Tabela_Preco.KeyPress,
                                                                                                                           ed_Status.KeyPress,
                                                                                                                           ed_Filial.KeyPress,
                                                                                                                           ed_Documento.KeyPress,
                                                                                                                           txt_Carteira.KeyPress,
                                                                                                                           txt_TabelaContabil.KeyPress,
                                                                                                                           txt_OBSSped.KeyPress,
                                                                                                                           txt_Vendedor_Indicador_Venda.KeyPress,
                                                                                                                           txt_SerieNF.KeyPress,
                                                                                                                           txt_DtCompetencia.KeyPress,
                                                                                                                           txt_DtEmissao.KeyPress,
                                                                                                                           txt_Codigo.KeyPress
        'Converte para Char
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Refreshes the intermediary description each time the box loses focus, whether or not the
    ''' text changed.
    ''' </summary>
    Private Sub txt_IntermediadorPagamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_IntermediadorPagamento.Validating
        AtualizarDescricaoIntermediadorPagamento()
    End Sub

    Private Sub btn_IntermediadorPagamento_Click(sender As Object, e As EventArgs) Handles btn_IntermediadorPagamento.Click
        BuscarIntermediadorPagamento()
    End Sub

    ''' <summary>
    ''' Button icons are picked by fixed index from the main form's shared image list. The indexes
    ''' jump past 10, so reordering that list changes the icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()

        ' An index that does not exist throws an exception here. Every assignment after the
        ' failing one is then skipped, so those buttons keep no image, and the error is only
        ' reported.
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Nota.Image = frm_Principal.img_Menus.Images(21)
            btn_CancelaNF.Image = frm_Principal.img_Menus.Images(22)
            btn_NFE.Image = frm_Principal.img_Menus.Images(24)
            btn_Duplicata.Image = frm_Principal.img_Menus.Images(28)
            btn_Nfe_Detalhes.Image = frm_Principal.img_Menus.Images(30)
            btn_Refaz_Contabilizacao.Image = frm_Principal.img_Menus.Images(11)
            btn_Boleto.Image = frm_Principal.img_Menus.Images(40)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Visualiza.Image = frm_Principal.img_Menus.Images(61)
            btn_Custos.Image = frm_Principal.img_Menus.Images(69)
            btn_Importar_Dados.Image = frm_Principal.img_Menus.Images(71)
            btn_Ajustar.Image = frm_Principal.img_Menus.Images(70)
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Gerar_Financeiro.Image = frm_Principal.img_Menus.Images(16)

            btnEnviarEDoc.Image = frm_Principal.img_Menus.Images(175)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando selects the mode: 1 is insert, 3 is edit, 4 is view. Any other value matches no
    ''' case, but the status query and combo reload after the Select still run.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Dim statusNfse As Integer

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status-bar text repaint before the slower lookups that follow.
            Application.DoEvents()

            ' With no insert, delete or edit permission, the form is made read-only whatever
            ' Comando is, and the mode cases are skipped entirely.
            If TbPermissoes!X_INCLUIR.Value = False And TbPermissoes!X_EXCLUIR.Value = False And TbPermissoes!X_ALTERAR.Value = False Then
                Call Procedures.Habilita_Campo(2, Me)
                ' Trata os itens da Barra de Ferramentas
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' Inclusao
                    Case 1
                        If TbPermissoes!X_INCLUIR.Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Tratamento para os campos, sempre limpa os campos disponiveis
                        Call Procedures.Configura_Campos(Me)
                        ' Both snapshots shrink to one element. View mode writes history only when
                        ' the previous snapshot has more than one element, so the first view after
                        ' an insert (Length = 1) records no change log and only stores the new
                        ' snapshot.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' Trata os botões
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Form-level values are reset so a new note does not inherit the series,
                        ' purpose type, GNRE or discount values of the note shown before it.
                        Cod_Serie_Enviar_Dados_NFSE = 0
                        _codigoTipoFinalidadeNFSe = 0
                        X_Faturar_Automaticamente = False
                        Vl_Base_GNRE_ST = ""
                        VL_GNRE_ST = ""
                        Vl_Desconto_Itens = ""
                        Vl_Desconto_Servicos = ""
                        lbl_Orcamento.Text = ""

                        ' Preenchendo com Zeros
                        ed_VlServicos.Text = 0
                        ed_VlTotalNF.Text = 0
                        ed_NrItens.Text = 0
                        ed_VlTotal_Descontos.Text = 0
                        ed_VlRetencoes_Produtos.Text = 0
                        ed_VlTotal_Materiais_Contrato.Text = 0
                        ed_ValorBaseImpostoSeletivo.Text = 0
                        ed_ValorImpostoSeletivo.Text = 0
                        ed_ValorBaseIbsCbs.Text = 0
                        ed_ValorIbsMunicipal.Text = 0
                        ed_ValorIbsEstadual.Text = 0
                        ed_ValorCbs.Text = 0

                        ed_Documento.Text = ""
                        ed_NFE.Text = ""
                        ed_NrProtocoloNFE.Text = ""
                        ed_Status_NFE.Text = ""
                        ed_VlRetencoes.Text = 0

                        ' Emission date and competence come from the server clock, not the
                        ' workstation. Competence keeps only the two-digit month and four-digit
                        ' year, in the "MM/yyyy" format.
                        txt_DtEmissao.Text = CStr(Funcoes.Busca_DataHora_Servidor(1))
                        txt_DtCompetencia.Text = Format(Funcoes.Busca_DataHora_Servidor(1), "MM/yyyy")

                        ' Se for Inclusao, retirando a permissao para digitacao retroativa.
                        X_Digitacao_Retroativa = False

                        ' One CancelEventArgs is reused for the branch, series and status
                        ' validations. Its Cancel flag is never read here, so a failed validation
                        ' does not stop the insert setup.
                        Dim Ev As New CancelEventArgs

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()
                        ' The branch is set and validated first because the series lookup below
                        ' builds its filter from ed_Filial.Text.
                        ed_Filial.Text = Codigo_Filial
                        Call ed_Filial_Validating(Me, Ev)

                        ' txt_DescCampo is reset after each manual validation call.
                        txt_DescCampo = ""

                        frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
                        Application.DoEvents()

                        ' Se estiver inclusao, procura a serie.
                        If IsNumeric(Nr_Serie_Padrao_NFS) = False Then
                            ' The query runs only while the cached default series is not numeric.
                            ' Its result is kept in Nr_Serie_Padrao_NFS, so later inserts skip the
                            ' query. It filters active series of the current company and branch;
                            ' CLng(Val()) turns a blank branch into 0.
                            Nr_Serie_Padrao_NFS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_FILIAL = " & CLng(Val(ed_Filial.Text)) & " AND " & "CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1", "", "")
                        End If

                        ' Se for numerico, exibe o campo, se não deixa desamparado.
                        If IsNumeric(Nr_Serie_Padrao_NFS) = True Then
                            frm_Principal.st_Status.Text = "Buscando dados da Série."
                            Application.DoEvents()
                            txt_SerieNF.Text = Nr_Serie_Padrao_NFS
                            Call txt_SerieNF_Validating(Me, Ev)
                            txt_DescCampo = ""
                        End If

                        frm_Principal.st_Status.Text = "Validando Status."
                        Application.DoEvents()
                        ' A new note always starts with status 1, validated through the same
                        ' handler as user input.
                        ed_Status.Text = "1"
                        Call ed_Status_Validating(Me, Ev)

                        frm_Principal.ErrorProvider.Clear()

                        Call Formata_Campos()

                    Case 3
                        ' Alteração
                        If TbPermissoes!X_ALTERAR.Value = True Then

                            ' Edit mode changes nothing at all when the user lacks edit
                            ' permission.
                            Call Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Procedures.Configura_Campos(Me)

                            If TbPermissoes!X_EXCLUIR.Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            ' Se for digitacao retroativa, habilita o tratamento.
                            If X_Digitacao_Retroativa = True Then
                                ed_Documento.Enabled = True
                                ed_NFE.Enabled = True
                            Else
                                ed_Documento.Enabled = False
                                ed_NFE.Enabled = False
                            End If

                            ' Tratamentos dos Botões
                            btn_Cancelar.Enabled = True

                            ' The operation-type box stays editable only when
                            ' VerificaConfiguracaoEntidadePublica returns True.
                            If Not VerificaConfiguracaoEntidadePublica() Then
                                txtTipoOperacao.Enabled = False
                            End If

                        Else
                            ' Não terá autorização para alteração
                        End If

                    Case 4
                        ' Visualização
                        ' Habilitando os Campos
                        Call Procedures.Habilita_Campo(2, Me)

                        ' Trata os itens da barra de botões do form
                        If TbPermissoes!X_INCLUIR.Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes!X_ALTERAR.Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the current screen values. When a previous snapshot
                        ' with more than one element exists, the differences are written as
                        ' history for this note's code, and then the current snapshot becomes the
                        ' previous one for the next view.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            ' Reads the NFSe status of the note whose code is in txt_Codigo; a blank code becomes
            ' 0 through CLng(Val()).
            statusNfse = retornarValorConsulta(Of Integer)($"SELECT CD_STATUS_NFSE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {CLng(Val(txt_Codigo.Text))}", 0, False)
            txt_DtCompetencia.Visible = True
            Label3.Visible = True
            ' The e-document send button appears only when the stored status is exactly 4.
            btnEnviarEDoc.Visible = statusNfse = 4

            ' The integration combo is display-only in every mode.
            cmbIntegradoEdoc.Enabled = False

            ' Runs in every mode, so the purpose-type combo always matches the current purpose
            ' text and the stored type code.
            CarregarTipoFinalidadeNFSe()

            Call Funcoes.Atualizar_Menu_Status("Pronto.")

        Catch Ex As Exception
            Call Procedures.TratarException(Ex, System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the purpose text into an optional ENFSeFinalidade and loads the combo with the types
    ''' of that purpose, preselecting _codigoTipoFinalidadeNFSe. With blank text the purpose is
    ''' Nothing, 0 is used to fetch the types, and the description label is cleared.
    ''' </summary>
    Private Sub CarregarTipoFinalidadeNFSe()
        Try
            ' Non-blank text goes through ToInt and then ToEnum, with Nothing as the fallback when
            ' the text does not map to a value.
            Dim _codigoFinalidade As Mivorio.Empresarial.Utilitarios.Enums.Faturamento.ENFSeFinalidade? = If(Not String.IsNullOrWhiteSpace(txt_FinalidadeNFSe.Text), nMivorio.Utils.Extensions.IntExtensions.ToEnum(Of Mivorio.Empresarial.Utilitarios.Enums.Faturamento.ENFSeFinalidade)(txt_FinalidadeNFSe.Text.ToInt(), Nothing), Nothing)
            ' A missing purpose becomes 0 so ObterTiposFinalidades always has a value to work on.
            Dim codigoFinalidadeNaoNulo As Mivorio.Empresarial.Utilitarios.Enums.Faturamento.ENFSeFinalidade = If(_codigoFinalidade.HasValue, _codigoFinalidade.GetValueOrDefault(), 0)


            AtualizarDadosComboBox(cmb_TipoNotaFinalidade, codigoFinalidadeNaoNulo.ObterTiposFinalidades(), _codigoTipoFinalidadeNFSe, True, False, 2)

            ' The null-conditional call yields Nothing when there is no purpose, and If then shows
            ' an empty label.
            lbl_FinalidadeNFSeDescricao.Text = If(_codigoFinalidade?.BuscarDescricaoEnumerador, "")
            ' The panel is shown only when the combo holds at least two items. A combo with one
            ' item or none hides the panel.
            pnl_TipoNotaFinalidade.Visible = cmb_TipoNotaFinalidade.Items.Count > 1
        Catch ex As Exception
            Call TratarException(ex, Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' An empty code clears the description without querying. Any other text is resolved by
    ''' BuscarNome against TBL_ENTIDADES, matching CD_ENTIDADE and showing DS_ENTIDADE.
    ''' </summary>
    Private Sub AtualizarDescricaoIntermediadorPagamento()
        If txt_IntermediadorPagamento.Text = "" Then
            lbl_IntermediadorPagamentoDescricao.Text = ""
        Else
            Call BuscarNome(txt_IntermediadorPagamento, lbl_IntermediadorPagamentoDescricao, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
        End If
    End Sub

End Class
