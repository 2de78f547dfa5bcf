' Loads and validates the header of a simplified service-order form. On load it sets the tab order
' and permissions, reads several configuration datasets into form-level fields, sets up the order
' recordsets on the shared connection, starts a blank order with Novo(0) and creates the tax and
' entity services. The field handlers share a pattern: GotFocus/LostFocus call ComFocus/SemFocus,
' KeyPress filters characters through Numeros, and Validating looks up or checks the value.
' Results go to frm_Principal.ErrorProvider, which FormClosing later consults before the form may
' close.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports ADODB
Imports Microsoft.VisualBasic.CallType
Imports Microsoft.VisualBasic.CompilerServices
Imports Newtonsoft.Json

Imports Ninject

Imports nMivorio.Feed.Bibliotecas.Deskmanager.Models
Imports nMivorio.TabOrder
Imports nMivorio.TabOrder.TabOrderManager

Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.OrdemServicoHistorico
Imports Mivorio.Empresarial.Entities.Sistema
Imports Mivorio.Empresarial.Entities.Vendas
Imports Mivorio.Empresarial.Entities.Vendas.OrdemServicoAgrupada

Imports Mivorio.Empresarial.IntegracaoTalroLix.Models
Imports Mivorio.Empresarial.IntegracaoTalroLix.Servicos
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Crms.Deskmanager
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Sistema
Imports Mivorio.Empresarial.Negocios.Vendas
Imports Mivorio.Empresarial.Negocios.Vendas.Lcto.Abstrato.Produtos
Imports Mivorio.Empresarial.Negocios.Vendas.OrdemServicoAgrupadaServico
Imports Mivorio.Empresarial.Negocios.Vendas.OrdemServicos
Imports Mivorio.Empresarial.Negocios.Vendas.Parametros

Imports Mivorio.Empresarial.Repositorio.Vendas
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.MercosMobile

Imports Mivorio.Empresarial.Services
Imports Mivorio.Empresarial.UI.CustomControls
Imports Mivorio.Empresarial.Negocios.Core.Utils
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Repositorio.ReformaTributaria

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    ' The file imports enum types, which bring Enum.Format into scope; this keeps Format bound to Strings.Format.
    Private Shared Function Format(Expression As Object, Optional Style As String = "") As String
        ' Used by txt_PrEntrega_Validating to write the computed delivery date as dd/MM/yyyy.
        Return Strings.Format(Expression, Style)
    End Function

    ''' <summary>
    ''' Steps run in a fixed order: UI setup, then configuration fields, then Novo(0), then the
    ''' services. Any exception jumps to the single Catch, so every later step is skipped, including
    ''' Novo(0) and service creation.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Simplificado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tabOrder As New nMivorio.TabOrder.TabOrderManager(Me)
        Try

            ' AcrossFirst is the scheme TabOrderManager uses to renumber the form's controls
            ' before any data is loaded.
            Dim modo = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            tabOrder.SetTabOrder(modo)

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' A client-side cursor is set so ADO can report RecordCount on these recordsets.
            With TbOrdem_Servico
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbOrdem_Servico_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Caches the server's date and time once per load in Dt_Servidor rather than using the
            ' local clock.
            Dt_Servidor = Busca_DataHora_Servidor(1)

            Dim Configuracoes_OS As New DataSet
            Configuracoes_OS = Funcoes.Get_Configuracoes_OS()
            ' Each configuration block reads only the first row and only when a table with a row
            ' exists; otherwise the fields keep their prior values. A NULL column becomes ""
            ' through ToString, and CType("" , Boolean) throws, ending the whole load in the
            ' Catch.
            If Configuracoes_OS.Tables.Count > 0 Then
                If Configuracoes_OS.Tables(0).Rows.Count > 0 Then
                    ' CType on a string accepts "True"/"False" as well as numeric text such as "1"
                    ' or "0".
                    X_Valida_Pendencia_Financeira_NF = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_VALIDAR_PENDENCIA_FINANCEIRA").ToString, Boolean)
                    Cd_Carteira_Padrao = Configuracoes_OS.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString
                    Ds_Carteira_Padrao = Configuracoes_OS.Tables(0).Rows(0).Item("DS_CARTEIRA").ToString
                    Cd_FrPagto_Padrao = Configuracoes_OS.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString
                    Ds_FrPagto_Padrao = Configuracoes_OS.Tables(0).Rows(0).Item("DS_FORMA_PAGAMENTO").ToString
                    Cd_Situacao = Configuracoes_OS.Tables(0).Rows(0).Item("CD_STATUS_SITUACAO").ToString
                    Ds_Situacao = Configuracoes_OS.Tables(0).Rows(0).Item("DS_STATUS_SITUACAO").ToString
                    Cod_Status_Padrao = Configuracoes_OS.Tables(0).Rows(0).Item("CD_STATUS_PADRAO").ToString
                    Ds_Status_Padrao = Configuracoes_OS.Tables(0).Rows(0).Item("DS_STATUS_PADRAO").ToString
                    X_OBS_Transporte = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_PERMITIR_ALTERAR_OBS_TRANSPORTE_OS_FATURADA").ToString, Boolean)
                    Cod_Tipo_Doc_Entrada = Configuracoes_OS.Tables(0).Rows(0).Item("CD_TIPO_DOCUMENTO_ENTRADA").ToString
                    Cod_Tipo_Doc_Devolucao = Configuracoes_OS.Tables(0).Rows(0).Item("CD_TIPO_DOCUMENTO_DEVOLUCAO").ToString
                    X_Cliente_Obrigatorio = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_CLIENTE_OBRIGATORIO").ToString, Boolean)
                    X_Desativar_Situacao = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_DESATIVAR_SITUACAO").ToString, Boolean)
                    X_Finalizar_OS_Gerar_Orcamento = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_FINALIZAR_ORDEM_SERVICO_GERAR_ORCAMENTO").ToString, Boolean)
                    X_Valida_Estoque_Materia_Prima = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE_MATERIA_PRIMA").ToString, Boolean)
                    X_Tecnico_Vendedor = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_TECNICO_VENDEDOR").ToString, Boolean)
                    X_Permite_Detalhar_Servico = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_PERMITE_DETALHAR_SERVICOS").ToString, Boolean)
                    X_Regra_OBS_Gerar_NF = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString, Boolean)
                    X_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_GRAVA_OBS_CADASTRO_CLIENTE_NA_OBS_DA_OS").ToString, Boolean)
                    X_Gerar_Ordem_Producao_Somente_Produtos = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_GERAR_ORDEM_PRODUCAO_SOMENTE_PRODUTOS").ToString, Boolean)
                    utilizaPlacaKmObsOS = CType(Configuracoes_OS.Tables(0).Rows(0).Item("X_GERAR_VEICULO_OS_AGRUPADA").ToString, Boolean)
                End If
            End If
            Dim Configuracoes_Faturamento As New DataSet
            Configuracoes_Faturamento = Funcoes.Get_Configuracoes_Faturamento()
            If Configuracoes_Faturamento.Tables.Count > 0 Then
                If Configuracoes_Faturamento.Tables(0).Rows.Count > 0 Then
                    X_Reprocessar_IRRF_NF = CType(Configuracoes_Faturamento.Tables(0).Rows(0).Item("X_REPROCESSAR_IRRF_NF").ToString, Boolean)
                    ' NR_DIAS_AVISO_ULTIMA_VENDA is parsed as Long, so a non-numeric or empty
                    ' value throws and aborts the load.
                    Nr_Dias_Verificar_Ultima_Venda = CType(Configuracoes_Faturamento.Tables(0).Rows(0).Item("NR_DIAS_AVISO_ULTIMA_VENDA").ToString, Long)
                End If
            End If
            Dim Configuracoes_Filial As New DataSet
            Configuracoes_Filial = Funcoes.Get_Configuracoes_Filial()
            If Configuracoes_Filial.Tables.Count > 0 Then
                If Configuracoes_Filial.Tables(0).Rows.Count > 0 Then
                    ' The regime number read here decides below whether the costs button stays
                    ' enabled.
                    Nr_Regime_Apuracao_Custo = CType(Configuracoes_Filial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString, Integer)
                    Cd_Almoxarifado_Padrao = Configuracoes_Filial.Tables(0).Rows(0).Item("CD_ALMOXARIFADO_PADRAO").ToString
                End If
            End If
            Dim Configuracoes_Empresa As New DataSet
            Configuracoes_Empresa = Funcoes.Get_Configuracoes_Empresa()
            If Configuracoes_Empresa.Tables.Count > 0 Then
                If Configuracoes_Empresa.Tables(0).Rows.Count > 0 Then
                    X_Usa_Controle_Almoxarifado = CType(Configuracoes_Empresa.Tables(0).Rows(0).Item("X_USA_CONTROLE_ALMOXARIFADO").ToString, Boolean)
                End If
            End If
            Dim Configuracoes_Usuario As New DataSet
            Configuracoes_Usuario = Funcoes.Get_Configuracoes_Usuario()
            If Configuracoes_Usuario.Tables.Count > 0 Then
                If Configuracoes_Usuario.Tables(0).Rows.Count > 0 Then
                    ' Totals are hidden when this user flag is False; X_Visualiza_Valor_OS can
                    ' also hide them later, and nothing in the load shows them again.
                    If CType(Configuracoes_Usuario.Tables(0).Rows(0).Item("X_VISUALIZAR_TOTAL_ORDEM_SERVICO").ToString, Boolean) = False Then
                        gb_Totais.Visible = False
                    End If
                    X_Exibir_Pendecia_Financeira = CType(Configuracoes_Usuario.Tables(0).Rows(0).Item("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString, Boolean)
                    Cod_Tipo_Atendimento = Configuracoes_Usuario.Tables(0).Rows(0).Item("CD_TIPO_ATENDIMENTO_OS_PADRAO").ToString
                    X_Visualiza_Valor_OS = CType(Configuracoes_Usuario.Tables(0).Rows(0).Item("X_VISUALIZA_VALOR_OS").ToString, Boolean)
                End If
            End If
            Dim Configuracoes_Padrao_Sistema As New DataSet
            Configuracoes_Padrao_Sistema = Funcoes.Get_Configuracoes_Padrao_Sistema()
            If Configuracoes_Padrao_Sistema.Tables.Count > 0 Then
                If Configuracoes_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = CType(Configuracoes_Padrao_Sistema.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString, Boolean)
                    X_Bloquear_Lcto_Dias_Venda_Vencido = CType(Configuracoes_Padrao_Sistema.Tables(0).Rows(0).Item("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").ToString, Boolean)
                    ' Unlike the other flags this converts the raw column without ToString, so a
                    ' DBNull value throws instead of going through string parsing.
                    validarFiliaisCarteiraPagamento = CType(Configuracoes_Padrao_Sistema.Tables(0).Rows(0).Item("X_VALIDAR_CLIENTES_FILIAL"), Boolean)
                End If
            End If
            ' Regime 0 or 2 disables the costs button; any other value, including one left unset
            ' by a missing configuration row, keeps its design-time state.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 2 Then
                btn_Custos.Enabled = False
            End If
            ' The PDV customization is read only when the logged-in user description differs from
            ' Ds_Usuario_Master.
            If Variaveis.DescricaoLoginConectar <> Ds_Usuario_Master Then
                X_PDV = Get_Personalizacao_PDV()
            End If
            ' Cleared before Novo(0) so the new blank order starts as unchanged.
            X_Alterou_Valores = False

            ' Reads the company type as a string, falling back to "0" when the query returns
            ' nothing.
            Dim ValoresRegimeEspecial = Funcoes.retornarValorConsulta(Of String)($"SELECT NR_TIPO_EMPRESA FROM TBL_EMPRESAS WHERE CD_EMPRESA =  {Variaveis.Codigo_Empresa}", "0", False)

            ' Only the exact string "12" makes the manoeuvres detail button visible.
            If ValoresRegimeEspecial = "12" Then
                btnDetalhamentoManobras.Visible = True
            End If
            ' A fresh validation result is created before Novo(0) so the new order does not
            ' inherit an earlier payment-method check.
            _validacaoFormaPagamento = New RetornoValidacaoFormaPagamento()
            Call Novo(0)
            ' Checked after Novo(0), so the attendance-type settings load only when the field
            ' holds a number once Novo has run.
            If IsNumeric(Me.txt_Tipo_Atendimento.Text) Then
                Call Carrega_Configuracoes_Tipo_Atendimento(CLng(Me.txt_Tipo_Atendimento.Text))
            End If
            If X_Visualiza_Valor_OS = False Then
                gb_Totais.Visible = False
            End If

            ' The context is resolved from the Ninject kernel after Novo(0); the three services
            ' below share this one instance.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)

            _entidadeServico = New BuscaEntidadeServico(_contexto)
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)

        Catch ex As Exception
            ' The message carries the handler's name, obtained by reflection, so the log shows
            ' which event failed.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the delivery term only when the field is empty, using the first TBL_PRAZO_ENTREGA row
    ''' with zero days. Code and description come from two separate queries. When no row exists the
    ''' code becomes "0" and the description Nothing.
    ''' </summary>
    Private Sub ObterPrazoEntrega()

        If txt_PrEntrega.Text = "" Then
            txt_PrEntrega.Text = retornarValorConsulta(Of Integer)($"SELECT TOP(1) CD_PRAZO_ENTREGA FROM TBL_PRAZO_ENTREGA WHERE NR_DIAS = 0", 0, False)
            lbl_PrEntrega.Text = retornarValorConsulta(Of String)($"SELECT TOP(1) DS_PRAZO_ENTREGA FROM TBL_PRAZO_ENTREGA WHERE NR_DIAS = 0", Nothing, False)
        End If

    End Sub

    ''' <summary>
    ''' Closing prompts only when the status is not "7" and the user has change permission. A
    ''' disabled btn_Editar is taken as an unsaved order.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Simplificado_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            If ed_Status.Text <> "7" Then

                If TbPermissoes.Fields("X_Alterar").Value = True Then
                    If btn_Editar.Enabled = False Then
                        ' DefaultButton3 makes Cancel the default answer, so pressing Enter keeps
                        ' the form open.
                        Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                            Case Is = MsgBoxResult.Cancel
                                e.Cancel = True
                                Exit Sub
                            Case Is = MsgBoxResult.Yes
                                ' Yes saves through Gravar(0); closing still depends on the error
                                ' check that follows.
                                Gravar(0)
                            Case Is = MsgBoxResult.No
                                frm_Principal.ErrorProvider.Clear()
                                ' The form disposes itself on No only when the MDI parent is
                                ' closing; in other closes the normal close proceeds.
                                If e.CloseReason = Windows.Forms.CloseReason.MdiFormClosing Then
                                    Dispose()
                                End If
                        End Select
                    End If
                    ' Runs after Yes, after No and when nothing was being edited, so any error
                    ' still in the provider cancels the close.
                    e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_PrEntrega_Click(sender As Object, e As EventArgs) Handles btn_PrEntrega.Click
        Try
            ' Records this form's name in frm_Nome before the prazo search form opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqPrazo_Entrega, "frm_Prazo_Entrega", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PrEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_PrEntrega.GotFocus
        Call ComFocus(Me, txt_PrEntrega, "Código do Prazo de Entrega.", 0)
    End Sub
    Private Sub txt_PrEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_PrEntrega.LostFocus
        Call SemFocus(Me, txt_PrEntrega, 1)
    End Sub
    Private Sub txt_PrEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrEntrega.KeyPress
        ' The typed character's code goes through Numeros, and the returned code replaces the
        ' keystroke; the date, hour and status fields use the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_PrEntrega_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrEntrega.KeyDown
        Try
            ' The configured search key Cd_Campo_Pesq opens the same lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_PrEntrega_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PrEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrEntrega.Validating
        Try
            ' When the text equals txt_DescCampo the handler leaves without lookup or error
            ' change.
            If txt_PrEntrega.Text = txt_DescCampo Then Exit Sub
            ' Non-numeric text, including empty, clears the description and any error and is
            ' accepted without cancelling.
            If IsNumeric(txt_PrEntrega.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Prazo de Entrega."
                ' DoEvents lets the status bar repaint before the blocking query.
                Application.DoEvents()
                Dim RsItens As New Recordset, Strg_SQL As String
                With RsItens
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' The code is appended directly into the SQL, relying on the IsNumeric check
                ' above.
                Strg_SQL = "SELECT" & _
                            " DS_PRAZO_ENTREGA," & _
                            " NR_DIAS" & _
                            " FROM DBO.TBL_PRAZO_ENTREGA" & _
                            " WHERE CD_PRAZO_ENTREGA = " & txt_PrEntrega.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsItens, Strg_SQL)
                Strg_SQL = String.Empty
                With RsItens
                    Try
                    ' An unknown code sets the error and cancels, keeping focus in the field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Nenhum Prazo de Entrega com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value
                        ' The delivery date is the emission date plus NR_DIAS: an emission on day
                        ' 10 with NR_DIAS of 15 gives day 25 of the same month. An empty or
                        ' invalid emission date makes CDate throw, handled by the outer Catch.
                        txt_DtEntrega.Text = Format(CDate(txt_DtEmissao.Text).AddDays(.Fields("NR_DIAS").Value), "dd/MM/yyyy")
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    ' Finally closes the recordset even when reading the fields or parsing the
                    ' date throws.
                    .Close()
                    End Try
                End With
                RsItens = Nothing
            Else
                lbl_PrEntrega.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub
    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub
    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtEmissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            ' An empty date sets the error but does not cancel, so focus can leave while the
            ' message stays in the provider.
            If txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Only non-blank text reaches Format_Data; a False result cancels and keeps focus.
            If Trim(txt_DtEmissao.Text) <> "" Then If Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then e.Cancel = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.GotFocus
        Call ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)
    End Sub
    Private Sub txt_DtEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.LostFocus
        Call SemFocus(Me, txt_DtEntrega, 1)
    End Sub
    Private Sub txt_DtEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEntrega.Validating
        Try
            ' As with the emission date, an empty value is flagged without cancelling.
            If txt_DtEntrega.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "A Data de Entrega é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Trim(txt_DtEntrega.Text) <> "" Then If Format_Data(txt_DtEntrega, txt_DtEntrega.Text) = False Then e.Cancel = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_HrEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_HrEntrega.GotFocus
        Call ComFocus(Me, txt_HrEntrega, "Hora para Entrega.", 0)
    End Sub
    Private Sub txt_HrEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_HrEntrega.LostFocus
        Call SemFocus(Me, txt_HrEntrega, 1)
    End Sub
    Private Sub txt_HrEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_HrEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrEntrega.Validating
        Try
            ' The hour is optional: blank text passes, and only non-blank text is checked by
            ' Format_Hora.
            If Trim(txt_HrEntrega.Text) <> "" Then If Format_Hora(txt_HrEntrega, txt_HrEntrega.Text) = False Then e.Cancel = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 0)
    End Sub
    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status, 1)
    End Sub
    Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty code flags the error and clears the description without cancelling. An unknown
    ''' numeric code cancels. Non-numeric text keeps the required-field message but also does not
    ''' cancel.
    ''' </summary>
    Private Sub ed_Status_Validating(sender As Object, e As CancelEventArgs)
        Try
            If ed_Status.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Status.Text = ""
                Exit Sub
            End If
            If ed_Status.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()
                Dim RsItens As New Recordset, Strg_SQL As String
                With RsItens
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Strg_SQL = "SELECT DS_STATUS" & _
                            " FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text
                ' The same RsItens recordset pattern as the delivery-term lookup, but here the
                ' recordset is closed without a Finally, so an error while reading skips the
                ' Close.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsItens, Strg_SQL)
                Strg_SQL = String.Empty
                With RsItens
                    ' Zero records means the code does not exist in TBL_STATUS; the error is shown
                    ' and the change is cancelled.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RsItens = Nothing
            Else
                ' Unlike the delivery-term field, non-numeric text here leaves an error message in
                ' the provider.
                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
