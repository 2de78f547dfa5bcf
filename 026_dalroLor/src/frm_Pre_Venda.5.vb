' Backs the pre-sale (quote) form, tying keyboard shortcuts, toolbar buttons and form lifecycle
' events to record actions such as new, save, search, edit, delete, cancel, print, table info and
' exit. The toolbar buttons only send their configured key through SendKeys, so the form-level
' KeyDown handler is the single place where each action runs. Load reads the user, pre-sale and
' system configuration into fields, starts a blank record and fills the default client, wallet and
' payment form by running their Validating handlers. Load then creates the tax-reform services
' from the IoC context. Shown closes the form when the branch has no pre-sale configuration, and a
' payment-form check compares the typed discount against its configured maximum.
Imports System.ComponentModel
Imports Ninject
Imports Mivorio.Empresarial.BD.ReformaTributaria
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Negocios.Compras.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.ReformaTributaria.Compras
Imports Mivorio.Empresarial.Repositorio.ReformaTributaria.Vendas
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Design.ReformaTributaria
Imports Mivorio.Empresarial.Design.ReformaTributaria.Entrada
Imports Mivorio.Empresarial.DBO.ReformaTributaria
Imports Mivorio.Empresarial.Design.ReformaTributaria.Saida
Imports Mivorio.Empresarial.Negocios.Utilitarios
Imports Mivorio.Empresarial.Entities.ReformaTributaria
Imports Mivorio.Empresarial.Entities.ReformaTributaria.Compras
Imports Mivorio.Empresarial.Entities.ReformaTributaria.Vendas
Imports Mivorio.Empresarial.Entities.Utilitarios
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Pre_Venda
    Inherits System.Windows.Forms.Form

#Region " Declaração de Variáveis "

    'Parâmetro ECF
    Dim X_PDV As Boolean
    ''' <summary>
    ''' Set in Load from X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO in the user configuration. It
    ''' stays False when that query returns no table or no row.
    ''' </summary>
    Dim X_Exibir_Pendecia_Financeira As Boolean
    ''' <summary>
    ''' Set in Load from the system default configuration, and left False when that configuration
    ''' has no row.
    ''' </summary>
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean

    ''' <summary>
    ''' Set in Load from X_VALIDAR_CLIENTES_FILIAL. It is converted with CBool straight from the
    ''' field value, while the other flags go through ToString first.
    ''' </summary>
    Private validarFiliaisCarteiraPagamento As Boolean

    ''' <summary>
    ''' Obtained from the IoC kernel near the end of Load and passed to both tax services below, so
    ''' they share one context.
    ''' </summary>
    Private _contexto As BancoContexto

    ''' <summary>
    ''' Built only in the last steps of Load. If an earlier step in Load throws, the Catch skips
    ''' this assignment and the field stays Nothing.
    ''' </summary>
    Private _reformaTributariaServico As ReformaTributariaServico
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico

    Private Repositorio As Mivorio.Empresarial.DBO.RepositorioBase

#End Region

#Region " Controles "

#End Region

#Region " Declaração do Objeto de Validacao Integrado "

    ''' <summary>
    ''' A new instance is created in Load before Novo runs, so later payment-form validation starts
    ''' from an empty result.
    ''' </summary>
    Private _validacaoFormaPagamento As RetornoValidacaoFormaPagamento

#End Region

#Region " Procedimentos "

    ''' <summary>
    ''' Looks up the maximum discount for the typed payment form code, counting only forms flagged
    ''' X_SOMENTE_VENDA = 1. The limit is enforced only when X_Verifica_Valor is True and the limit
    ''' is above zero, so a maximum of 0 means no limit. Example: a limit of 50 and a discount of 80
    ''' show the warning and open the credit authorization form. If authorization is still refused,
    ''' the discount is marked with an error and reset to 0.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional X_Verifica_Valor As Boolean = False)
        Dim rsVlMaxDesconto As New ADODB.Recordset
        Try
            ' A blank or non-numeric code returns before the status bar changes and before any
            ' query is built.
            If Not IsNumeric(txt_FrPagto.Text) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            System.Windows.Forms.Application.DoEvents()

            Dim X_Consulta As String = ""

            With rsVlMaxDesconto
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' State 1 means the recordset is open. It is closed here so the same object can be
                ' reopened with the new query.
                If .State = 1 Then
                    .Close()
                End If

                X_Consulta = "SELECT VL_MAXIMO_DESCONTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO" & _
                             " WHERE" & _
                             " CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & _
                             " AND (X_SOMENTE_VENDA = 1)"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsVlMaxDesconto, X_Consulta)
                X_Consulta = String.Empty

                ' When no row matches (unknown code, or a form not flagged for sales), nothing is
                ' checked and Formata_Campos is not called.
                If .RecordCount > 0 Then
                    ' Once credit has been authorized (the global flag is already True), the
                    ' discount limit is skipped entirely.
                    If Variaveis.X_Autorizou_Credito = False Then
                        If X_Verifica_Valor AndAlso CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) > 0 AndAlso CDbl(txt_VlDesconto.Text) > CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) Then
                            MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & _
                                   "Valor Máximo de Desconto Configurado: " & .Fields("VL_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            ' frm_Chamou is set to the form name plus "_Desconto" before the
                            ' authorization dialog opens. X_Autorizou_Credito is read again right
                            ' after the dialog returns to decide the outcome.
                            frm_Chamou = Me.Name & "_Desconto"
                            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If Variaveis.X_Autorizou_Credito = False Then
                                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                ' Refused: the discount is zeroed so an over-limit value cannot
                                ' stay on the record, and focus returns to the field.
                                txt_VlDesconto.Text = 0
                                txt_VlDesconto.Focus()
                            Else
                                ' Authorized: the empty message clears any error icon left on the
                                ' discount field.
                                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            End If
                        End If
                    End If

                    ' Runs for every matching row, whether or not the discount was checked.
                    Formata_Campos()
                End If
                ' Normal-path cleanup. On an exception, the Catch closes the recordset through
                ' Fechar_Recordset instead.
                .Close()
                rsVlMaxDesconto = Nothing
            End With
            ' Reached only on success. After an error, the status bar keeps the "Aguarde..." text.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Fechar_Recordset(rsVlMaxDesconto)
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to invoice. Examples: "" or "abc" give True through
    ''' IsNumeric, "0" gives True, and "150" gives False. If an exception is reported, the function
    ''' returns the Boolean default, False.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean
        Try
            ' An empty or non-numeric total, or a total of zero or less, counts as "no items".
            If Not IsNumeric(ed_VlTotalNF.Text) OrElse ed_VlTotalNF.Text <= 0 Then
                Verifica_Itens = True
            Else
                Verifica_Itens = False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

#End Region

#Region " Trata Eventos - nMivorio "

    ''' <summary>
    ''' Releases the record lock through Set_Registro_Bloqueado before TbNFEntrada is closed and set
    ''' to Nothing, because the call receives that recordset. Each recordset is closed only when its
    ''' State is 1 (open). Libera_Form runs last.
    ''' </summary>
    Private Sub frm_Pre_Venda_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Set_Registro_Bloqueado(True, 0, TbNFEntrada, Me)
            If TbNFEntrada.State = 1 Then
                TbNFEntrada.Close()
            End If
            TbNFEntrada = Nothing
            If TbNFEntrada_Total.State = 1 Then
                TbNFEntrada_Total.Close()
            End If
            TbNFEntrada_Total = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central action dispatcher. Every branch needs the key to match the configured code with
    ''' Shift not held, and most set e.Handled = False so the key continues normal processing.
    ''' </summary>
    Private Sub frm_Pre_Venda_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Dim Nr_Cupom_Fiscal_String As String = ""

            'Novo
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If

                'Salvar
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                If IsNumeric(lbl_Cod.Text) Then
                    ' Save is refused when TBL_PDV has a numeric NR_CUPOM_FISCAL for CD_DAV equal
                    ' to the current code. In that case the record is reloaded through Localizar,
                    ' which discards the unsaved changes.
                    Nr_Cupom_Fiscal_String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                    If IsNumeric(Nr_Cupom_Fiscal_String) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & _
                               "Cupom Fiscal Nr.: " & Nr_Cupom_Fiscal_String, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If IsNumeric(lbl_Cod.Text) Then
                            Codigo_Pesquisado = lbl_Cod.Text
                            Localizar()
                        End If
                        Exit Sub
                    End If
                End If
                ' Runs when there is no current code or no fiscal coupon is linked.
                Gravar(0)

                'Pesquisar
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Runs only for users with X_ALTERAR permission. When btn_Editar is disabled and
                ' the current code exists in TBL_PDV_PRE_VENDA, the user is asked to save before
                ' searching; answering No clears the pending error marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_PDV_PRE_VENDA", "CD_PRE_VENDA", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' If any error mark is still present (for example, a save that failed validation),
                ' the search is abandoned so the user sees the problem.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                ' frm_Nome is set to this form's name before the search dialog opens. After the
                ' dialog closes, Localizar loads the record it selected.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqPreVenda, "frm_Pre_Venda", False, False)
                Localizar()

                'Imprimir
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()

                'Editar
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                If IsNumeric(lbl_Cod.Text) Then
                    ' Same fiscal-coupon guard as Save: a linked coupon blocks editing and reloads
                    ' the record.
                    Nr_Cupom_Fiscal_String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                    If IsNumeric(Nr_Cupom_Fiscal_String) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & _
                               "Cupom Fiscal Nr.: " & Nr_Cupom_Fiscal_String, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If IsNumeric(lbl_Cod.Text) Then
                            Codigo_Pesquisado = lbl_Cod.Text
                            Localizar()
                        End If
                        Exit Sub
                    End If
                End If
                Alterar()

                'Excluir
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                ' Deletion is blocked when X_PDV is True, the state shown in the status bar is
                ' "SC" and a printer is registered for the company and branch. Because of AndAlso,
                ' the repository is created and queried only when the first two conditions hold.
                If Me.X_PDV = True AndAlso frm_Principal.st_UF.Text = "SC" AndAlso New Mivorio.Empresarial.Repositorio.PDV.PdvRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterImpressora(Codigo_Empresa, Codigo_Filial) IsNot Nothing Then
                    MsgBox("EXCLUSÃO DE DADOS BLOQUEADA DE ACORDO COM A LEGISLAÇÃO DO PAF-ECF!" & vbNewLine & "[Requisito VI do Roteiro PAF-ECF]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                Else
                    e.Handled = False
                    Excluir()
                End If

                'Cancelar
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                ' Focus moves to the code field before Cancelar runs.
                e.Handled = False
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
                Cancelar()

                'Informações Tabelas...
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the table name together with the name of the SEL_ object for the same
                ' data.
                Informacao_Tabelas(Me, "TBL_PDV_PRE_VENDA", "SEL_PDV_PRE_VENDA")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pre_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Every key press goes through Enter_Tab, the shared helper for Enter-key handling.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Trata Eventos - Botões "

    ''' <summary>
    ''' Each toolbar button looks up the description of its key code and sends it wrapped in braces.
    ''' If the description were F2, the text sent would be "{F2}". The KeyDown handler then performs
    ''' the action, so a button and its shortcut always take the same path.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            Dim teclas As String
            teclas = Busca_Descricao_Tecla(Cd_Novo)
            SendKeys.Send("{" & teclas & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            Dim teclas As String
            teclas = Busca_Descricao_Tecla(Cd_Editar)
            SendKeys.Send("{" & teclas & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            Dim teclas As String
            teclas = Busca_Descricao_Tecla(Cd_Excluir)
            SendKeys.Send("{" & teclas & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            Dim teclas As String
            ' Unlike the other buttons, Pesquisar also sets frm_Chamou before the key is sent.
            frm_Chamou = Me.Name
            teclas = Busca_Descricao_Tecla(Cd_Pesquisar)
            SendKeys.Send("{" & teclas & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            Dim teclas As String
            teclas = Busca_Descricao_Tecla(Cd_Salvar)
            SendKeys.Send("{" & teclas & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Dim teclas As String
            teclas = Busca_Descricao_Tecla(Cd_Cancelar)
            SendKeys.Send("{" & teclas & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            Dim teclas As String
            teclas = Busca_Descricao_Tecla(Cd_Ajuda)
            SendKeys.Send("{" & teclas & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Dim teclas As String
            teclas = Busca_Descricao_Tecla(Cd_InfoTab)
            SendKeys.Send("{" & teclas & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Dim teclas As String
            teclas = Busca_Descricao_Tecla(Cd_Sair)
            SendKeys.Send("{" & teclas & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Trata Eventos - Formulário "

    ''' <summary>
    ''' Runs after Load. If the current company and branch have no row in
    ''' TBL_CONFIGURACOES_PDV_PRE_VENDA, the form warns, disposes itself and stops. Otherwise it
    ''' loads the user settings.
    ''' </summary>
    Private Sub frm_Pre_Venda_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Configurações Orçamentos."
            System.Windows.Forms.Application.DoEvents()

            If Busca_Count("TBL_CONFIGURACOES_PDV_PRE_VENDA", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) <= 0 Then
                MsgBox("Configuração de Pré Venda não Configurado para a Filial Atual!" & vbNewLine & "Verifique as Configurações [Menu / Faturamento / Pré Venda / Configurações].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                MyBase.Dispose()
                Exit Sub
            End If
            Carrega_Configuracoes_Usuario()
            ' Opened with frm_Nome "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado, the form
            ' loads that record and skips focusing the client field. Load makes a similar check on
            ' frm_Chamou, so both paths can call Localizar.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select
            If txt_Cliente.Enabled Then
                txt_Cliente.Focus()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions load first because KeyDown reads TbPermissoes.
    ''' </summary>
    Private Sub frm_Pre_Venda_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            TbNFEntrada.ActiveConnection = CnBanco
            ' CursorLocation 3 is the ADODB client-side cursor, the same setting used through
            ' adUseClient elsewhere in the form.
            TbNFEntrada.CursorLocation = 3
            TbNFEntrada_Total.ActiveConnection = CnBanco
            TbNFEntrada_Total.CursorLocation = 3

            'Configurações Usuários
            Dim rsConfig_Usuario As New DataSet
            rsConfig_Usuario = Get_Configuracoes_Usuario()
            If rsConfig_Usuario.Tables.Count > 0 Then
                If rsConfig_Usuario.Tables.Item(0).Rows.Count > 0 Then
                    X_Exibir_Pendecia_Financeira = CBool(rsConfig_Usuario.Tables.Item(0).Rows.Item(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString)
                End If
            End If
            Dim rsConfig_PreVenda As New DataSet
            rsConfig_PreVenda = Get_Configuracoes_PreVenda()
            If rsConfig_PreVenda.Tables.Count > 0 Then
                If rsConfig_PreVenda.Tables.Item(0).Rows.Count > 0 Then
                    ' Default codes and descriptions are kept as strings. They are applied below
                    ' only when IsNumeric accepts them.
                    Cd_FrPagamento_Padrao = rsConfig_PreVenda.Tables.Item(0).Rows.Item(0)("CD_FORMA_PAGAMENTO_PADRAO").ToString
                    Ds_FrPagamento_Padrao = rsConfig_PreVenda.Tables.Item(0).Rows.Item(0)("DS_FORMA_PAGAMENTO_PADRAO").ToString
                    Cd_Carteira_Padrao = rsConfig_PreVenda.Tables.Item(0).Rows.Item(0)("CD_CARTEIRA_PADRAO").ToString
                    Cd_Cliente_Padrao = rsConfig_PreVenda.Tables.Item(0).Rows.Item(0)("CD_CLIENTE_PADRAO").ToString
                End If
            End If

            Dim rsConfig_Padrao_Sistema As New DataSet
            rsConfig_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()
            If rsConfig_Padrao_Sistema.Tables.Count > 0 Then
                If rsConfig_Padrao_Sistema.Tables.Item(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = CBool(rsConfig_Padrao_Sistema.Tables.Item(0).Rows.Item(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString)
                    Me.validarFiliaisCarteiraPagamento = CBool(rsConfig_Padrao_Sistema.Tables.Item(0).Rows.Item(0)("X_VALIDAR_CLIENTES_FILIAL"))
                End If
            End If

            ' X_PDV is computed only for non-master logins. For the master user it stays False, so
            ' the delete block in KeyDown never applies.
            If Not DescricaoLoginConectar = Ds_Usuario_Master Then
                X_PDV = Get_Personalizacao_PDV()
            End If

            Me._validacaoFormaPagamento = New RetornoValidacaoFormaPagamento

            ' Novo runs before the defaults so they fill a blank record rather than being cleared
            ' afterwards.
            Novo(0)

            Dim argsCliente As New CancelEventArgs
            Dim argsCarteira As New CancelEventArgs
            Dim argsFrPagto As New CancelEventArgs

            If IsNumeric(Cd_Cliente_Padrao) Then
                txt_Cliente.Text = Cd_Cliente_Padrao
                ' The Validating handler is called directly with fresh CancelEventArgs, and its
                ' Cancel result is not read here.
                txt_Cliente_Validating(Me, argsCliente)
            End If

            If IsNumeric(Cd_Carteira_Padrao) Then
                txt_Carteira.Text = Cd_Carteira_Padrao
                txt_Carteira_Validating(Me, argsCarteira)
            End If

            If IsNumeric(Cd_FrPagamento_Padrao) Then
                txt_FrPagto.Text = Cd_FrPagamento_Padrao
                ' The configured description is shown before validation runs, which may then
                ' refresh it.
                lbl_FrPagto.Text = Ds_FrPagamento_Padrao
                txt_FrPagto_Validating(Me, argsFrPagto)
            End If

            ' Handles the record requested by a calling form through frm_Chamou. Both
            ' "CHAMOU_CADASTRO" and "CHAMOU_CADASTRO_RAPIDO" qualify.
            If frm_Chamou = "CHAMOU_CADASTRO" Or frm_Chamou = "CHAMOU_CADASTRO_RAPIDO" Then
                If Codigo_Pesquisado > 0 Then
                    Localizar()
                End If
            End If

            ' The tax-reform services are built last and share the single context obtained here.
            _contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)()

            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)

            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Trata Eventos - txt_Carteira "

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' ComFocus receives the hint text for the wallet field, and SemFocus below undoes it on
        ' exit.
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Each typed character code passes through Numeros, and the character that comes back
        ' replaces the one typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' The configured lookup key opens the same wallet search as its button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
