' Handles events on the service-order form: printing, finalizing and cancelling an order, and
' entry of mileage, start time, seller, entry-invoice number, header discount and situation code.
' Most fields share one pattern. GotFocus calls ComFocus with a hint text, LostFocus calls
' SemFocus, KeyPress filters the typed character, and Validating checks or formats the value.
' Validating usually exits early when the text still equals the shared txt_DescCampo. Finalize and
' cancel run the same sequence: a numeric order code, a status check, a user-permission lookup in
' TBL_USUARIOS, confirmation, an update of CD_STATUS, stock recalculation through
' Calcula_Estoque_OS, GravarMD5, and then Localizar to reload the record.
Imports System.Windows.Forms
Imports WinForms = System.Windows.Forms
Imports ADODB
Imports System.Reflection
Imports Microsoft.Win32
Imports System.Math
Imports Mivorio.Empresarial.BD
Imports nMivorio.ServicosBancarios.Integracao.OBASearchCep
Imports Mivorio.ViaCep

Imports Mivorio.Empresarial.UI.Extensions
Imports Mivorio.Empresarial.UI.FormComponents

Imports Mivorio.Empresarial.Design.ViewModels.Produtos
Imports Mivorio.Empresarial.Design.ViewModels.Produtos.Models
Imports System.ComponentModel
Imports Mivorio.Empresarial.Design.ViewModels.Produtos.Enums

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    '-- VARIAVEIS TABELA PRINCIPAL --'

    Private Sub btn_Imprimir_DAV_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir_DAV.Click

        ' With X_PDV set, an order already printed as a non-fiscal or fiscal ECF document is not
        ' printed again as a DAV. OrElse runs the fiscal check only when the non-fiscal check
        ' returned False.
        If X_PDV = True Then

            If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True OrElse
                Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True Then
                Exit Sub
            End If
        End If

        ' This is reached when X_PDV is False, or when neither ECF check found a printed document.
        Relatorio_DAV()

    End Sub

    Private Sub btn_ImprimirOrdemDeServico_Click(sender As System.Object, e As System.EventArgs) Handles btn_ImprimirOrdemDeServico.Click

        ' Prints the service-order report. The argument 0 is passed as is.
        Relatorio(0)

    End Sub

    '----- campo edit Quilometragem/KM do Veículo -----'
    Private Sub txt_Quilometragem_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Quilometragem.GotFocus

        ' The hint text is handed to ComFocus. The final 0 differs from the 1 used by the document
        ' and situation fields.
        ComFocus(Me, txt_Quilometragem, "Quilometragem/KM do Veículo.", 0)

    End Sub

    Private Sub txt_Quilometragem_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Quilometragem.KeyPress

        ' NumerosD receives the key code and the field's current text, and its result replaces the
        ' typed character. This lets it judge the key against what was already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_Quilometragem_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Quilometragem.LostFocus

        SemFocus(Me, txt_Quilometragem, 1)

    End Sub

    Private Sub txt_Quilometragem_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Quilometragem.Validating

        ' Skips formatting when the text still equals txt_DescCampo, so an unchanged value is not
        ' reformatted.
        If txt_Quilometragem.Text <> txt_DescCampo Then
            Formata_Campos()
        End If

    End Sub
    '----- fim - campo edit Quilometragem/KM do Veículo -----'

    '----- campo edit Hora de Início do Serviço -----'
    Private Sub txt_Hora_Inicio_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Hora_Inicio.GotFocus

        ComFocus(Me, txt_Hora_Inicio, "Hora de Início do Serviço.", 0)

    End Sub

    Private Sub txt_Hora_Inicio_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Hora_Inicio.LostFocus

        SemFocus(Me, txt_Hora_Inicio, 1)

    End Sub

    Private Sub txt_Hora_Inicio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Hora_Inicio.KeyPress

        ' Unlike mileage, the hour field uses Numeros, which sees only the key code and not the
        ' current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Hora_Inicio_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Hora_Inicio.Validating

        Try

            ' A blank hour is allowed and only clears any error icon. A non-blank hour must pass
            ' Format_Hora.
            If Trim(txt_Hora_Inicio.Text) <> "" Then
                If Format_Hora(txt_Hora_Inicio, txt_Hora_Inicio.Text) = False Then
                    ' Cancelling the validation keeps focus in the hour field until Format_Hora
                    ' accepts the value.
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Hora_Inicio, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    '----- fim - campo edit Hora de Início do Serviço -----'

    Private Sub btn_Finalizar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Finalizar.Click

        ' Holds the status from before finalization, so it can be written back if the stock
        ' calculation fails.
        Dim Cd_At_Status As String

        Try

            ' A non-numeric code means no saved order is loaded, so there is nothing to finalize.
            If IsNumeric(lbl_Cod.Text) = False Then
                Exit Sub
            End If

            ' AndAlso short-circuits, so the comparison with 2 only runs on numeric text.
            ' Comparing non-numeric text with a number would throw. Status 2 is the finalized
            ' state, the same value written further down.
            If IsNumeric(ed_Status.Text) AndAlso ed_Status.Text = 2 Then
                MsgBox("Ordem de Serviço já Encontra-se Finalizada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Finalizar OS."
            ' DoEvents lets the status-bar text repaint before the database lookup blocks the UI
            ' thread.
            Application.DoEvents()

            ' The user's X_PERMITIR_FINALIZAR_ORDEM_SERVICO flag is read and converted with CBool.
            ' A False flag stops the process before any confirmation or write.
            If CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name,
                                        "X_PERMITIR_FINALIZAR_ORDEM_SERVICO",
                                        "TBL_USUARIOS",
                                        "CD_CODUSUARIO = " & Codigo_Usuario,
                                        "",
                                        "")) = False Then

                MsgBox("Usuário sem Permissão de Finalizar Ordem de Serviço!" & vbNewLine &
                       "Verifique as Configurações do Usuário." & vbNewLine &
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários].",
                       vbExclamation, My.Application.Info.Title)

                Exit Sub
            End If

            ' All checks up to here are read-only. Answering No leaves the order untouched.
            If MsgBox("Confirma Finalizar Ordem de Serviço?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            '==============================================================================================================
            '= Verificar se Existe Algum Crédito do Cliente Pendente, caso Exista Pendência de Crédito tera que Autorizar a Venda
            '==============================================================================================================
            If X_Valida_Pendencia_Financeira_NF = True Then
                ' Runs only when X_Valida_Pendencia_Financeira_NF is on. It looks for receivable
                ' titles of this client with a positive balance (VL_SALDO > 0). CLng throws on a
                ' non-numeric client code, and the Catch below handles it.
                If Get_Pendencias_Cliente(txt_FrPagto.Text,
                                      "DT_VENCIMENTO",
                                      "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA",
                                      txt_Cliente.Text,
                                      "CD_CLIENTE = " & CLng(txt_Cliente.Text) & " AND VL_SALDO > 0",
                                      True,
                                      True,
                                      "") = True Then

                    If MsgBox("Deseja Autorizar Crédito/Venda?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If

                    ' frm_Chamou records this form as the caller before the credit-authorisation
                    ' form opens. X_Autorizou_Credito is read right after the call, so it must be
                    ' set by the time the call returns.
                    frm_Chamou = Me.Name
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If X_Autorizou_Credito = False Then
                        Exit Sub
                    End If
                End If
            End If
            '==============================================================================================================

            '===============================================================================================
            '= GRAVAR OS 1x
            '===============================================================================================
            '----- chama procedure para gravar Ordem de Serviço antes de Finalizar -----'
            Gravar(0)

            ' Any error icon still on the form after Gravar(0) stops finalization. The status has
            ' not changed at this point, so nothing needs undoing.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Exit Sub
            End If
            '===============================================================================================

            Cd_At_Status = ed_Status.Text

            ' Status is set to 2 before the stock calculation, and the previous value saved in
            ' Cd_At_Status is restored if that calculation returns False.
            frm_Principal.st_Status.Text = "Aguarde... Finalizando Ordem de Serviço."
            Application.DoEvents()
            '----- Update Tabela Pricipal - Finaliza Ordem de Serviço -----'
            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & lbl_Cod.Text)

            '--- se o Estoque foi Calculado com Sucesso, Grava ok ---'
            If Calcula_Estoque_OS(lbl_Cod.Text, Me, False, X_Valida_Estoque_Materia_Prima) = False Then

                ' On a failed stock calculation the old status is written back and the method
                ' exits. GravarMD5, the success message and Localizar are then skipped.
                frm_Principal.st_Status.Text = "Aguarde... Finalizando Ordem de Serviço."
                Application.DoEvents()
                '----- Update Tabela Pricipal - Retorna Antigo Status -----'
                CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = " & Cd_At_Status & " WHERE CD_ORDEM = " & lbl_Cod.Text)
                Exit Sub
            End If

            ' GravarMD5 runs only after the status is settled as finalized, using the same
            ' CD_ORDEM filter as the update.
            GravarMD5("CD_ORDEM = " & lbl_Cod.Text, "TBL_ORDEM_SERVICO", "")

            MsgBox("ORDEM DE SERVIÇO FINALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

            '========================================================================================================
            '= chama rotina que Posiciona Recordset de Pesquisa
            '========================================================================================================
            Codigo_Pesquisado = lbl_Cod.Text
            ' Codigo_Pesquisado is set to this order first, so Localizar reloads the record with
            ' its new status.
            Call Localizar()
            '========================================================================================================

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same gate order as finalize: numeric code, current status, permission flag,
    ''' confirmation.
    ''' </summary>
    Private Sub btn_Cancelar_OS_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar_OS.Click

        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Exit Sub
            End If

            If IsNumeric(ed_Status.Text) Then
                ' Status 4 is the cancelled state, the same value written by the update below.
                If ed_Status.Text = 4 Then
                    MsgBox("Ordem de Serviço já Encontra-se Cancelada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Cancelar OS."
            Application.DoEvents()

            ' Reads the separate X_PERMITIR_CANCELAR_ORDEM_SERVICO flag, so a user may be allowed
            ' to finalize but not cancel, or the reverse.
            If CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name,
                                        "X_PERMITIR_CANCELAR_ORDEM_SERVICO",
                                        "TBL_USUARIOS",
                                        "CD_CODUSUARIO = " & Codigo_Usuario,
                                        "",
                                        "")) = False Then

                MsgBox("Usuário sem Permissão de Cancelar Ordem de Serviço!" & vbNewLine &
                       "Verifique as Configurações do Usuário." & vbNewLine &
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários].",
                       vbExclamation, My.Application.Info.Title)

                Exit Sub
            End If

            ' Unlike finalize, cancel does not call Gravar or check pending credit before writing
            ' the status.
            If MsgBox("Confirma Cancelar Ordem de Serviço?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Ordem de Serviço."
            Application.DoEvents()
            '----- Update Tabela Pricipal -----'
            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & lbl_Cod.Text)

            ' Here GravarMD5 runs before Calcula_Estoque_OS, the reverse of the finalize order.
            GravarMD5("CD_ORDEM = " & lbl_Cod.Text, "TBL_ORDEM_SERVICO", "")

            ' True is passed where finalize passes False. The return value is not checked, so the
            ' status stays 4 whatever the calculation returns.
            Call Calcula_Estoque_OS(lbl_Cod.Text, Me, True, X_Valida_Estoque_Materia_Prima)

            MsgBox("ORDEM DE SERVIÇO CANCELADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

            '========================================================================================================
            '= chama rotina que Posiciona Recordset de Pesquisa
            '========================================================================================================
            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloads the order so the form shows the cancelled status.
            Call Localizar()
            '========================================================================================================

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    '================================================================================
    '= Campos Numéricos da Ordem de Serviço
    '================================================================================
    '----- campo edit Codigo da Entidade - Vendedor ----'
    Private Sub txt_Vendedor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus

        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)

    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus

        SemFocus(Me, txt_Vendedor, 1)

    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress

        ' Only the character returned by Numeros is kept, which restricts what can be typed into
        ' the seller code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown

        Try

            ' The key held in Cd_Campo_Pesq opens the seller lookup, the same as clicking the
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Vendedor_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Vendedor_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Dim Sql As String

        ' Runs before the Try and before the unchanged-value check. The balance label and tooltip
        ' are refreshed on every validation, and an exception here is not caught by this handler.
        ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

        Try

            ' An unchanged seller code skips the database lookup.
            If txt_Vendedor.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim Rst_Pesquisa As New Recordset
                With Rst_Pesquisa
                    .ActiveConnection = CnBanco
                    ' A client-side ADO cursor gives an accurate RecordCount, which the zero-row
                    ' check below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The entity must be flagged as a seller and must either have no branch list
                    ' or list the current branch. With Codigo_Filial 3, matching lists are "3",
                    ' "3;5", "1;3;5" and "5;3", one pattern for each position.
                    ' Get_Filtro_Entidade_Filial appends a further filter.
                    Sql = "SELECT DS_ENTIDADE, " &
                          "PR_COMISSAO " &
                          "FROM DBO.TBL_ENTIDADES " &
                          "WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND " &
                          "X_VENDEDOR = 1 AND " &
                          "(DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR " &
                          "DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" &
                          Get_Filtro_Entidade_Filial(Me)

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Rst_Pesquisa, Sql)

                    Sql = ""
                    ' No matching seller shows an error and cancels validation, keeping focus in
                    ' the field.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The seller name comes from DS_ENTIDADE. PR_COMISSAO is selected but not
                        ' read here.
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With
                Rst_Pesquisa = Nothing

            Else
                ' Empty or non-numeric text clears the seller name and its error instead of
                ' failing validation.
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Vendedor_Click(sender As System.Object, e As System.EventArgs) Handles btn_Vendedor.Click

        Try

            ' frm_Nome tags the request with this form's name plus _Vendedor before the shared
            ' entity search opens with a seller title.
            frm_Nome = Me.Name & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    '----- fim - campo edit Codigo da Entidade - Vendedor ----'

    Private Sub btn_Nota_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nota.Click

        Gera_Nota_Venda()

    End Sub

    Private Sub btn_Importar_Doc_Click(sender As System.Object, e As EventArgs) Handles btn_Importar_Doc.Click

        ' Attaching files needs a saved order with a numeric code. Otherwise the click does
        ' nothing.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Importar_Arquivos, 0)
        End If

    End Sub

    Private Sub lkb_NFEntrada_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_NFEntrada.LinkClicked
        Dim Cd_Nota_Entrada As String

        Try

            If IsNumeric(txt_Documento.Text) = False Then
                Exit Sub
            End If

            ' The entry-invoice record is found by NR_DOCUMENTO, compared as a quoted string. A
            ' non-numeric result means no entry record matched.
            Cd_Nota_Entrada = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTRADA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "NR_DOCUMENTO = '" & txt_Documento.Text & "'", "", "")
            If IsNumeric(Cd_Nota_Entrada) = False Then
                MsgBox("Nenhum Lançamento de Entrada Localizado para a NF Informada!",
                       vbExclamation, My.Application.Info.Title)

                Exit Sub
            End If

            ' frm_Nome and Codigo_Pesquisado are set before the invoice-entry form opens, so that
            ' form can load the record found above.
            frm_Nome = "CHAMOU_CADASTRO"
            Codigo_Pesquisado = Cd_Nota_Entrada
            CentraMDIFilho(frm_Principal, frm_NotaFiscal_Entrada, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    '----- Begin campo edit Documento -----'
    Private Sub txt_Documento_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Documento.GotFocus

        ' Passes 1 as the last ComFocus argument, as the situation field does, where mileage,
        ' hour, seller and discount fields pass 0.
        ComFocus(Me, txt_Documento, "Número da Nota Fiscal de Entrada.", 1)

    End Sub

    Private Sub txt_Documento_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Documento.LostFocus

        SemFocus(Me, txt_Documento, 1)

    End Sub

    Private Sub txt_Documento_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Documento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    '----- End campo edit Documento -----'

    '----- Percentual de Desconto -----'
    Private Sub txt_PrDesconto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.GotFocus

        ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)

    End Sub

    Private Sub txt_PrDesconto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress

        ' Verifica_Itens decides whether the key is suppressed. The character is still passed
        ' through NumerosD afterwards.
        e.Handled = Verifica_Itens()

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrDesconto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.LostFocus

        SemFocus(Me, txt_PrDesconto, 1)

    End Sub

    Private Sub txt_PrDesconto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating

        Try
            ' Unchanged text skips recalculation of the value discount.
            If txt_PrDesconto.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
            '-----
            If txt_FrPagto.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If
            '-----
            If CDbl(txt_PrDesconto.Text) > 100 Then

                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Focus()
                Formata_Campos()
                Exit Sub
            End If

            ' The value discount is derived from the total. With ed_VlTotalNF 200 and 10 percent,
            ' the value discount is 200 × 0.10 = 20.
            txt_VlDesconto.Text = CDbl(ed_VlTotalNF.Text) * (CDbl(txt_PrDesconto.Text) / 100)

            Formata_Campos()

            ' The payment-method percentage check runs only after the value discount has been
            ' recalculated and formatted.
            Get_Verifica_Percentual_Desconto_FrPagto(True, False, 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    '----- fim - campo edit Percentual de Desconto -----'

    '----- Begin campo edit Valor do Desconto -----'
    Private Sub txt_VlDesconto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.GotFocus

        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)

    End Sub

    Private Sub txt_VlDesconto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress

        ' The value field adds a second block: Validar_Desconto_Cabecalho_Item against
        ' Vl_Desconto_Itens is consulted only when Verifica_Itens did not already suppress the
        ' key.
        e.Handled = Verifica_Itens()
        If e.Handled = False Then
            e.Handled = Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)
        End If

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlDesconto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.LostFocus

        SemFocus(Me, txt_VlDesconto, 1)

    End Sub

    Private Sub txt_VlDesconto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating

        Try

            If txt_VlDesconto.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            ' Zerar_Desconto_Cabecalho_Item runs before the total check, with the typed value, the
            ' item discounts, the order code and 4.
            Call Zerar_Desconto_Cabecalho_Item(txt_VlDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 4)

            ' A value above the total resets both discount fields to zero and returns focus here.
            ' For example, 250 against a total of 200 becomes 0.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotalNF.Text) Then

                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Focus()
                Formata_Campos()
                Exit Sub
            End If

            ' A zero total gives 0 percent instead of dividing by zero. Otherwise, 50 against a
            ' total of 200 gives 50 / 200 × 100 = 25 percent.
            txt_PrDesconto.Text = If(CDbl(ed_VlTotalNF.Text) = 0, 0.0, (CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotalNF.Text)) * 100)
            ' Storing the derived percentage in txt_DescCampo makes a later comparison see it as
            ' unchanged, so the percent field's Validating does not recompute the value from it.
            txt_DescCampo = txt_PrDesconto.Text

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Status_Situacao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Status_Situacao.GotFocus

        ComFocus(Me, txt_Status_Situacao, "Código da Situação.", 1)

    End Sub

    Private Sub txt_Status_Situacao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Status_Situacao.LostFocus

        SemFocus(Me, txt_Status_Situacao, 1)

    End Sub

    Private Sub txt_Status_Situacao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress

        ' The situation code accepts only what Numeros returns for each key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Status_Situacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status_Situacao.KeyDown

        Try

            ' Cd_Campo_Pesq opens the situation lookup, as it does for the seller field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Status_Situacao_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
