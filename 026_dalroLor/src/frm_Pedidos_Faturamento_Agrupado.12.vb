' Loads the grouped order-billing filter form: on Load it reads the per-user, NFe, NFSe, order,
' tax and billing settings into form-level variables, builds the billing and tax-reform services,
' and prefills the NFe series and the session's branch. The branch and entity filter boxes share
' one pattern: focus handlers call ComFocus/SemFocus, KeyPress passes each key through a filter
' helper, the Cd_Campo_Pesq key opens the same lookup as the button, and Validating looks the code
' up with an ADODB recordset and sets or clears the shared ErrorProvider icon. The Validating
' handlers skip their work when the box text equals the shared txt_DescCampo, which Load resets to
' an empty string. The start-date and start-value handlers copy their text into the matching end
' box, so a range defaults to a single value until the end is edited.
Imports System.ComponentModel
Imports System.Reflection
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Pedidos_Faturamento_Agrupado
    Inherits Form


    ''' <summary>
    ''' Reads every settings source before applying values that depend on them, such as X_Agrupar
    ''' deciding cmb_Agrupar; an exception at any step skips every later step.
    ''' </summary>
    Private Sub frm_Pedidos_Faturamento_Agrupado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Status filter controls start hidden; nothing else in this handler shows them again.
            Label11.Visible = False
            txt_Status.Visible = False
            btn_Status.Visible = False
            lbl_Status.Visible = False

            ' Both services are created here, so any method using _repositorioFaturamento or
            ' _reformaTributariaServico relies on Load having finished this far.
            _repositorioFaturamento = New FaturamentoRepositorio
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, IoC.Kernel.Get(Of BancoContexto)())


            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, nav_Bar)


            Alinha_Header()

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Dim Tb_Configuracoes_Usuario As New DataSet

            Tb_Configuracoes_Usuario = Get_Configuracoes_Usuario()

            ' Each settings block checks both the table count and the row count, so an empty
            ' result leaves the target fields at their previous values instead of throwing; only
            ' the first row is ever read.
            If Tb_Configuracoes_Usuario.Tables.Count > 0 Then
                If Tb_Configuracoes_Usuario.Tables(0).Rows.Count > 0 Then
                    ' Values are read with ToString, so a DBNull column yields an empty string
                    ' rather than an exception.
                    X_Exibir_Pendecia_Financeira = Tb_Configuracoes_Usuario.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString()
                End If
            End If

            Dim Tb_Configuracoes_NFE As New DataSet

            Tb_Configuracoes_NFE = Get_Configuracoes_NFE()

            If Tb_Configuracoes_NFE.Tables.Count > 0 Then
                If Tb_Configuracoes_NFE.Tables(0).Rows.Count > 0 Then
                    X_Recepcao_NFE_Eventos = Tb_Configuracoes_NFE.Tables(0).Rows(0)("X_RECEPCAO_NFE_EVENTOS").ToString()
                End If
            End If

            Dim Tb_Configuracoes_NFSE As New DataSet

            Tb_Configuracoes_NFSE = Get_Configuracoes_NFSE()

            If Tb_Configuracoes_NFSE.Tables.Count > 0 Then
                If Tb_Configuracoes_NFSE.Tables(0).Rows.Count > 0 Then
                    X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE = Tb_Configuracoes_NFSE.Tables(0).Rows(0)("X_ADICIONA_FORMA_PAGAMENTO_PARCELA_XML_NFSE").ToString()
                End If
            End If

            Dim Tb_Configuracoes_Pedidos As New DataSet

            Tb_Configuracoes_Pedidos = Get_Configuracoes_Pedidos()

            If Tb_Configuracoes_Pedidos.Tables.Count > 0 Then
                If Tb_Configuracoes_Pedidos.Tables(0).Rows.Count > 0 Then
                    ' All eleven order settings come from the same first row; if any named column
                    ' is missing, the lookup throws and the rest of Load is skipped through the
                    ' Catch.
                    X_Usa_Restricao = Tb_Configuracoes_Pedidos.Tables(0).Rows(0)("X_USA_RESTRICAO").ToString()
                    X_OBS_Carteira_NF = Tb_Configuracoes_Pedidos.Tables(0).Rows(0)("X_OBS_CARTEIRA_NF").ToString()
                    X_OBS_FrPagto_NF = Tb_Configuracoes_Pedidos.Tables(0).Rows(0)("X_OBS_FORMA_PAGAMENTO_NF").ToString()
                    X_OBS_Vendedor_NF = Tb_Configuracoes_Pedidos.Tables(0).Rows(0)("X_OBS_VENDEDOR_NF").ToString()
                    X_Agrupar = Tb_Configuracoes_Pedidos.Tables(0).Rows(0)("X_AGRUPAR_PRODUTOS_IMPORTACAO").ToString()
                    X_Exibir_Perdidos = Tb_Configuracoes_Pedidos.Tables(0).Rows(0)("X_EXIBIR_PEDIDOS_STATUS_PERDIDO_IMPORTACAO").ToString()
                    X_Adicionar_Email_Entidade = Tb_Configuracoes_Pedidos.Tables(0).Rows(0)("X_ADICIONAR_EMAIL_ENTIDADE_OBS_NF").ToString()
                    X_Exibir_Outras_NF = Tb_Configuracoes_Pedidos.Tables(0).Rows(0)("X_EXIBIR_OUTRAS_NF_FATURAMENTO_AGRUPADO").ToString()
                    X_Ordem_Alfabetica = Tb_Configuracoes_Pedidos.Tables(0).Rows(0)("X_GERAR_ITENS_ORDEM_ALFABETICA").ToString()
                    X_Regra_OBS_Gerar_NF = Tb_Configuracoes_Pedidos.Tables(0).Rows(0)("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString()
                    X_Exportar_Cod_Pedido_OBS_NF = Tb_Configuracoes_Pedidos.Tables(0).Rows(0)("X_EXPORTAR_CODIGO_PEDIDO_OBS_NF").ToString()
                End If
            End If


            Dim Tb_Configuracoes_Impostos As New DataSet

            Tb_Configuracoes_Impostos = Get_Configuracoes_Impostos()

            If Tb_Configuracoes_Impostos.Tables.Count > 0 Then
                If Tb_Configuracoes_Impostos.Tables(0).Rows.Count > 0 Then
                    ' Tax settings stay as text here and are checked for being numeric just below.
                    Nr_Tributacao = Tb_Configuracoes_Impostos.Tables(0).Rows(0)("CD_TRIBUTACAO").ToString()
                    Pr_Credito_Simples_Nacional = Tb_Configuracoes_Impostos.Tables(0).Rows(0)("PR_CREDITO_SIMPLES_NACIONAL").ToString()
                    Nr_Base_Simples_Nacional = Tb_Configuracoes_Impostos.Tables(0).Rows(0)("NR_BASE_CREDITO_SIMPLES_NACIONAL").ToString()
                End If
            End If

            ' These defaults run even when the tax block above was skipped, so an empty, null or
            ' non-numeric base, e.g. "", becomes "0" before any later numeric use.
            If Not IsNumeric(Nr_Base_Simples_Nacional) Then
                Nr_Base_Simples_Nacional = "0"
            End If

            If Not IsNumeric(Pr_Credito_Simples_Nacional) Then
                Pr_Credito_Simples_Nacional = "0"
            End If

            Dim Tb_Configuracoes_Faturamento As New DataSet

            Tb_Configuracoes_Faturamento = Get_Configuracoes_Faturamento()

            If Tb_Configuracoes_Faturamento.Tables.Count > 0 Then
                If Tb_Configuracoes_Faturamento.Tables(0).Rows.Count > 0 Then
                    Ds_Especie_NFE = Tb_Configuracoes_Faturamento.Tables(0).Rows(0)("DS_ESPECIE").ToString()
                    Ds_Marca_NFE = Tb_Configuracoes_Faturamento.Tables(0).Rows(0)("DS_MARCA").ToString()
                    ' Cod_Tipo_Documento is replaced only when the stored code is numeric; a null
                    ' or text value keeps whatever value the field already had.
                    If IsNumeric(Tb_Configuracoes_Faturamento.Tables(0).Rows(0)("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").ToString()) Then
                        Cod_Tipo_Documento = Tb_Configuracoes_Faturamento.Tables(0).Rows(0)("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").ToString()
                    End If
                    X_Validar_Melhor_Forma_Pagamento = Tb_Configuracoes_Faturamento.Tables(0).Rows(0)("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").ToString()
                    X_Validar_Melhor_Forma_Pagamento_Outras_NF = Tb_Configuracoes_Faturamento.Tables(0).Rows(0)("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO_OUTRAS_NF").ToString()
                    X_Gerar_Codigo_Nome_Obs_NF = Tb_Configuracoes_Faturamento.Tables(0).Rows(0)("X_GERAR_CODIGO_NOME_CLIENTE_OBS_NF").ToString()
                    X_Gerar_MSG_Simples_Nacional_Automatico = Tb_Configuracoes_Faturamento.Tables(0).Rows(0)("X_GERAR_MENSAGEM_SIMPLES_NACIONAL_AUTOMATICO").ToString()
                    X_Deduzir_Desconto_Financeiro = Tb_Configuracoes_Faturamento.Tables(0).Rows(0)("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString()
                    X_Gera_PDF_DANFE_Tabela_Auxiliar = Tb_Configuracoes_Faturamento.Tables(0).Rows(0)("X_GERA_PDF_DANFE_TABELA_AUXILIAR").ToString()
                End If
            End If

            ' Reads a single system-wide flag from the default-settings table in one query and
            ' stores it as a Boolean.
            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            'Mostra mensagem no Status Bar...
            frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
            ' DoEvents lets the status bar repaint with the message before the blocking series
            ' query runs.
            Application.DoEvents()

            ' Filter is built by concatenating the session's branch and company codes, selecting
            ' the active series whose document kind is 'NFE'.
            Dim Ds_Serie_NF As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND DS_ESPECIE_NF = 'NFE' AND X_ATIVO = 1", "", "")

            ' A fresh CancelEventArgs is passed to the series Validating handler so the prefilled
            ' series goes through the same checks as one typed by hand; its Cancel result is not
            ' looked at afterwards.
            Dim ex As New CancelEventArgs

            txt_SerieNF.Text = Ds_Serie_NF

            txt_SerieNF_Validating(Me, ex)


            ' With txt_DescCampo empty, any filter box that is still empty makes its Validating
            ' handler exit at once without a query.
            txt_DescCampo = ""

            ' Index 1 is chosen only when the grouping setting is true; otherwise the combo keeps
            ' the index it already has.
            If X_Agrupar = True Then
                cmb_Agrupar.SelectedIndex = 1
            End If

            Get_Grupo_Tributacao_ICMS_Destinatario()

            ' Service is built after the settings load, reusing the same shared base-repository
            ' instance as the tax service above.
            _itemLancamentoServico = New ItemLancamentoServico(RepositorioBaseEmpresarial.ObterInstancia)

            ' Branch box is prefilled with the session branch; its description is fetched only
            ' when that code is numeric, so an empty code leaves the label unchanged.
            txt_Filial.Text = Codigo_Filial

            If IsNumeric(txt_Filial.Text) = True Then
                lbl_Filial.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If


            ' Reads the discount-release flag for the current company and branch as text.
            Dim Cd_Config_Liberacao As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' Only a non-empty value is converted, so a missing row keeps
            ' controlarLiberacaoDesconto at its prior value; Convert.ToBoolean accepts only "True"
            ' or "False" text in any case, and other text throws into the Catch below.
            If Cd_Config_Liberacao <> "" Then
                controlarLiberacaoDesconto = Convert.ToBoolean(Cd_Config_Liberacao)
            End If
        Catch ex As Exception

            ' Error text is the exception message plus the handler name from reflection, reported
            ' under this form's Name.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub


    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ' Passes the hint text for this box to ComFocus; SemFocus undoes it when focus leaves.
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed key goes to NumerosP as its character code, and whatever code comes back
        ' replaces the key, so the helper decides which keys reach the box.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Pressing the search key opens the branch lookup exactly as the button would.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Three outcomes: a numeric code that exists fills the label and clears the icon; a numeric
    ''' code with no row shows an error and sets Cancel so focus stays in the box; non-numeric text
    ''' clears the label and icon without cancelling.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' Text equal to txt_DescCampo skips the lookup entirely, leaving the label and error
            ' icon as they were.
            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Filial.Text) = True Then

                'Mostra mensagem no Status Bar...
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                'Faz o Evento parar até pegar a mensagem da No Staus Bar...
                Application.DoEvents()

                ' CursorLocation 3 is ADO's client-side cursor, which makes RecordCount report the
                ' real row count used below.
                Dim Rst_Filial = New ADODB.Recordset
                With Rst_Filial


                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    ' Query is built by concatenation and is reached only after IsNumeric accepted
                    ' the box text; the company comes from the session's Codigo_Empresa.
                    Dim SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Filial, SQL)

                    SQL = String.Empty
                    ' Zero rows means no branch with this code in the current company.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' Label takes DS_FILIAL from the first returned row.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' Recordset is closed on both the found and not-found paths before the
                    ' reference is dropped.
                    .Close()
                    Rst_Filial = Nothing

                End With

            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' Sets the shared frm_Nome to this form's Name before Centra_Pesquisa shows the branch
            ' lookup form.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Same key filter as the branch box, through NumerosP.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' Same flow as the branch check, but a found entity's label gets the text from
    ''' Get_Limite_Credito_Extenso appended after the name.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating

        Try

            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Entidade.Text) = True Then

                'Mostra mensagem no Status Bar...
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."

                'Faz o Evento parar até pegar a mensagem da No Staus Bar...
                Application.DoEvents()

                Dim Rst_Entidade = New ADODB.Recordset
                With Rst_Entidade


                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    ' Looks the code up in SEL_ENTIDADES with no company filter; VL_LIMITE is
                    ' selected, but the label's limit text comes from Get_Limite_Credito_Extenso
                    ' instead.
                    Dim SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, VL_LIMITE FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Entidade, SQL)

                    SQL = String.Empty
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' Label is first reset to the bare name, so the append on the next line
                        ' never doubles the limit text.
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        lbl_Entidade.Text = lbl_Entidade.Text & Get_Limite_Credito_Extenso(txt_Entidade.Text)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst_Entidade = Nothing

                End With

            Else
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' Appends the credit limit when the search form returns, unless the label already ends with it.
            Dim Ds_Limite As String = Get_Limite_Credito_Extenso(txt_Entidade.Text)
            ' EndsWith with an empty Ds_Limite is always true, so nothing is appended then;
            ' repeating the lookup for the same entity leaves a single copy of the limit text.
            If Not lbl_Entidade.Text.EndsWith(Ds_Limite) Then lbl_Entidade.Text = lbl_Entidade.Text & Ds_Limite
        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        ' Date boxes pass 0 as the last ComFocus argument where the code boxes pass 1.
        ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        ' Date boxes filter keys through Numeros instead of NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A start date that Format_Data rejects cancels and exits before the error icons are cleared;
    ''' a valid one overwrites the end date, and an empty one clears it.
    ''' </summary>
    Private Sub txt_DtEmissao_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try

            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then
                If Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Copying forces the range to a single day until the end date is edited, even
                    ' if the end date was later before.
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            Else
                txt_DtEmissao_Final.Text = ""
            End If
            ' Both icons are cleared because a new start date may resolve an earlier "end before
            ' start" error on the end box.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.GotFocus
        ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.LostFocus
        SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Final_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try

            If Trim(txt_DtEmissao_Final.Text) <> "" Then
                If Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) = True Then
                    ' An end date before a valid start date only shows the error icon; Cancel
                    ' stays false, so the user can still leave the box.
                    If IsDate(txt_DtEmissao_Inicial.Text) AndAlso CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' Only a date Format_Data rejects keeps focus in the end box.
                    e.Cancel = True
                End If
            Else
                ' Blank text never passes IsDate, so a blank end date always takes the start
                ' date's text, which may itself be blank.
                If Not IsDate(txt_DtEmissao_Final.Text) Then
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub


    Private Sub txt_VlInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.GotFocus
        ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.LostFocus
        SemFocus(Me, txt_VlInicial, 1)
    End Sub

    Private Sub txt_VlInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD receives the key code and the current text of the focused control, and its
        ' returned code replaces the key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            ' Start value is copied into the end box before Formata_Campos runs, so both boxes are
            ' formatted and a single value becomes the default range.
            txt_VlFinal.Text = txt_VlInicial.Text

            Formata_Campos()

            ' Clears both icons without cancelling, so a new start value removes an earlier "final
            ' below initial" error.
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_VlFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.GotFocus
        ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.LostFocus
        SemFocus(Me, txt_VlFinal, 1)
    End Sub

    Private Sub txt_VlFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            ' Formata_Campos runs before the comparison so CDbl reads the formatted text of both
            ' boxes.
            Formata_Campos()

            ' Text CDbl cannot convert throws into the Catch, leaving the icons unchanged; a final
            ' value below the initial one only sets an icon and never cancels.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

End Class
