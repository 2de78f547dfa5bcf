' Handles the requisition form's closing prompt, the keyboard shortcuts on its lookup fields and
' the buttons that open the item, service and accounting detail windows. Each detail button first
' makes sure the requisition exists. A record whose lbl_Cod is not yet numeric is saved through
' Gravar(0), and the action stops if no code appears. A record in edit mode (btn_Editar disabled),
' when the user holds the alter permission, is offered a save instead. After the item and service
' windows, the Verifica_OT_AFI result appends Mensagem_AFI_OT to txt_OBS and sets or clears flags
' on frm_Principal.ErrorProvider, which is shared, and Verifica_ErrorProvider then decides whether
' the form may close or the flow may continue. The globals frm_Chamou and frm_Nome are set to this
' form's name just before a child window is opened.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresaria.DBO
Imports System.ComponentModel
Imports MRG.Controls.UI
Imports Mivorio.ViaCep

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Only users whose X_Alterar permission field is true are checked. A disabled btn_Editar is
    ''' read as edit mode, so the user gets Yes/No/Cancel with Cancel as the default button, and
    ''' Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_Requisicao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                            ' A save that did not complete leaves Salvar on, and the form open.
                            If btn_Salvar.Enabled = True Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case MsgBoxResult.No
                            ' The ErrorProvider belongs to frm_Principal and is shared across
                            ' forms, so on No it is cleared instead of being left to hold flags
                            ' for edits that are being dropped.
                            frm_Principal.ErrorProvider.Clear()
                            ' The form is disposed explicitly on No only when the close comes from
                            ' the MDI parent closing.
                            If (e.CloseReason = CloseReason.MdiFormClosing) Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' This runs after No and after a Yes whose save completed. If fields are still
                ' flagged, the close is cancelled.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            ' Errors go to Trata_Erros with the handler's name. The close then proceeds unless
            ' e.Cancel was already set before the failure.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Pressing the Cd_Campo_Pesq key in the client field opens the supplier lookup by calling
    ''' btn_Fornecedor_Click directly, with the KeyEventArgs passed as its EventArgs.
    ''' </summary>
    Private Sub txt_Cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Fornecedor_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try


    End Sub

    ''' <summary>
    ''' Steps run in this order: origin guard, service order rule, make sure the record is saved,
    ''' item window, totals, optional cost breakdown window, then the Verifica_OT_AFI check and
    ''' finally the discount authorization. An exit at any step skips all the later ones.
    ''' </summary>
    Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Itens.Click
        Try

            ' A True result from ValidarRequisaoOrigemPraticagem blocks the item window outright.
            If ValidarRequisaoOrigemPraticagem() Then
                Exit Sub
            End If

            ' The service order is mandatory only when operation index 1 is selected and the
            ' configuration asks for it. When it is filled, the flag is cleared so an earlier flag
            ' on that field does not block the checks further down.
            If Me.cmb_Operacao.SelectedIndex = 1 AndAlso ValidarOrdemServicoRequisicao.ObterConfiguracaoInformarItensDetalhamento() Then
                If String.IsNullOrEmpty(Me.txt_Ordem_Servico.Text) Then

                    MsgBox("É necessário informar a Ordem de Serviço para incluir itens nesta requisição", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "Insira uma Ordem de Serviço!", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If


            ' A new record gets its numeric code only when Gravar succeeds. If lbl_Cod is still
            ' not numeric afterwards, the save failed and the items have no requisition to attach
            ' to.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' For an existing record in edit mode, declining the save still opens the items
                ' over the unsaved header. Only a Verifica_OT_AFI result of "N" stops the flow
                ' here.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                        If Verifica_Dados_Adicionais_Filial() = True Then
                            If Verifica_OT_AFI() = "N" Then
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            ' The item window opens first, and totals are reloaded before ed_VlProdutos is read in
            ' the condition below.
            Call Centra_Detalhamento(frm_Requisicao_Itens, 0)
            Call Carrega_Totais()

            ' The cost breakdown window opens by itself only when the product value is above zero,
            ' X_AbrirCustoAutomaticamente is set and TBL_CUSTOS_DESDOBRADOS has no row for this
            ' company, origin 16 and txt_Codigo. Once a breakdown exists, the count is 1 or more
            ' and later clicks skip it.
            If ed_VlProdutos.Text > 0 AndAlso X_AbrirCustoAutomaticamente AndAlso retornarValorConsulta(Of Integer)($"SELECT COUNT(CD_LANCAMENTO) FROM TBL_CUSTOS_DESDOBRADOS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_ORIGEM = 16 AND CD_LANCAMENTO = {txt_Codigo.Text}", 0, False) = 0 Then
                'pega o nome do formulario ativo
                frm_Chamou = Me.Name
                Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
            End If

            ' frm_Chamou is reset to this form's name whether or not the cost window was opened.
            frm_Chamou = Me.Name

            ' A blank Verifica_OT_AFI result changes nothing. "N" puts buttons in state 3, flags
            ' both the control number and work order fields, and shows the message. Any other
            ' value shows the message but clears those two flags.
            If Verifica_Dados_Adicionais_Filial() = True Then
                Dim AFI As String = ""
                AFI = Verifica_OT_AFI()

                If Trim(AFI) <> "" Then
                    If AFI = "N" Then
                        ' The IndexOf test keeps repeated clicks from appending Mensagem_AFI_OT
                        ' again. On a second click it is found at index 0 or higher, so nothing is
                        ' added.
                        If txt_OBS.Text.IndexOf(Mensagem_AFI_OT) < 0 Then
                            txt_OBS.Text = txt_OBS.Text + " " + Mensagem_AFI_OT
                        End If
                        Call Controla_Botoes(3)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, " Verificar Número de Controle - AFI .", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "Verificar Número Ordem de Trabalho.", ErrorIconAlignment.MiddleLeft)
                        MsgBox(Mensagem_AFI_OT, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Else
                        If txt_OBS.Text.IndexOf(Mensagem_AFI_OT) < 0 Then
                            txt_OBS.Text = txt_OBS.Text + " " + Mensagem_AFI_OT
                        End If
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                        MsgBox(Mensagem_AFI_OT, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If

                End If

                ' Any flag still on the shared provider stops the flow here and moves focus to the
                ' flagged control, so the discount check below is not reached.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

            End If

            Call Carrega_Totais()

            ' The discount limit applies only when the default payment code is numeric and
            ' X_Bloquear_Janela_Orcamento is on. An empty or non-numeric PR_MAXIMO_DESCONTO
            ' becomes 0, and 0 turns the check off.
            If IsNumeric(Cod_FrPagto_Padrao) AndAlso X_Bloquear_Janela_Orcamento Then
                Dim maximoDesconto As String = ""
                maximoDesconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cod_FrPagto_Padrao, "", "")
                If Not IsNumeric(maximoDesconto) Then
                    maximoDesconto = 0
                End If
                If maximoDesconto > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando % Itens Requisição."
                    Application.DoEvents()

                    ' CDbl can render the limit with a decimal comma, and Replace turns it into
                    ' the dot SQL expects. For example, 12,5 becomes PR_DESCONTO > 12.5, which
                    ' counts this requisition's items whose discount is above the limit.
                    If Busca_Count("TBL_REQUISICAO_ITENS", "PR_DESCONTO > " & Replace(CDbl(maximoDesconto), ",", ".") & " AND " & "CD_REQUISICAO = " & lbl_Cod.Text) > 0 Then


                        MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Valor Máximo de Desconto Configurado: " & maximoDesconto, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)



                        ' A name already in lbl_UsuarioAutorizou_Credito means the discount was
                        ' authorized before, so there is no new block. The "_Desconto" suffix
                        ' makes frm_Chamou differ from the plain form name set above.
                        If Trim(Me.lbl_UsuarioAutorizou_Credito.Text) = "" Then
                            MsgBox("JANELA ATUAL SERÁ BLOQUEADA! AGUARDE AUTORIZAÇÃO...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            frm_Chamou = Me.Name & "_Desconto"
                            Centra_Pesquisa_Sem_Maximizar(frm_Aguardando_Autorizacao)
                            ' X_Autorizou_Credito is read once the waiting window returns. On
                            ' refusal, totals and formatting are refreshed and the flow ends. On
                            ' approval, TbRequisicao is requeried so DS_USUARIO_AUTORIZOU shows
                            ' the authorizing user.
                            If X_Autorizou_Credito = False Then
                                Call Carrega_Totais()
                                Call Formata_Campos()
                                Exit Sub
                            Else
                                TbRequisicao.Requery(-1)
                                Me.lbl_UsuarioAutorizou_Credito.Text = TbRequisicao("DS_USUARIO_AUTORIZOU").Value
                            End If
                        End If

                    End If
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Entering the field shows its hint text through ComFocus, and SemFocus restores it on
    ''' leaving. The other GotFocus and LostFocus pairs below follow the same pattern.
    ''' </summary>
    Private Sub txt_Requisitante_GotFocus(sender As Object, e As EventArgs) Handles txt_Requisitante.GotFocus
        Call ComFocus(Me, txt_Requisitante, "Nome do Requisitante.", 0)
    End Sub

    ''' <summary>
    ''' Each typed character passes through Letras, whose return value replaces the key.
    ''' </summary>
    Private Sub txt_Requisitante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Requisitante.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Requisitante_LostFocus(sender As Object, e As EventArgs) Handles txt_Requisitante.LostFocus
        Call SemFocus(Me, txt_Requisitante, 1)
    End Sub

    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        Call ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custo.", 0)
    End Sub

    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        Call SemFocus(Me, txt_Centro_Custo, 1)
    End Sub

    ''' <summary>
    ''' The key is filtered through Numeros by its character code, and the returned code becomes the
    ''' typed character.
    ''' </summary>
    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Validation is skipped while the field holds txt_DescCampo. Any other non-numeric text, empty
    ''' included, clears the description and the flag and is accepted.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo.Validating
        Dim SQL As String

        Try

            If txt_Centro_Custo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' A numeric code is looked up for the current company. If it is not found, the field
            ' is flagged and e.Cancel holds focus there until a valid code or a non-numeric value
            ' is entered.
            If IsNumeric(txt_Centro_Custo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro Custo."
                Application.DoEvents()
                Dim TbCusto As New Recordset
                Dim TbCusto_rc As Recordset = TbCusto
                With TbCusto_rc
                    .ActiveConnection = CnBanco 'Conexao com o Banco de Dados
                    ' A client-side cursor makes RecordCount return the real row count, so the
                    ' test against 0 below works.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                SQL = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " & _
                       "WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbCusto, SQL)
                SQL = String.Empty
                If TbCusto_rc.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The matched description fills lbl_Centro_Custo, and the flag set by an
                    ' earlier failed lookup is cleared.
                    lbl_Centro_Custo.Text = TbCusto_rc("DS_CENTRO_CUSTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed and both references are released on the found and
                ' not-found paths alike.
                TbCusto_rc.Close()
                TbCusto = Nothing
                TbCusto_rc = Nothing
            Else
                lbl_Centro_Custo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name before the cost center search opens, as the other detail
    ''' openers do.
    ''' </summary>
    Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub


    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    ''' <summary>
    ''' Enter in txt_OBS acts as a save shortcut only when Verifica_Dados_Adicionais_Filial is not
    ''' true. SuppressKeyPress keeps the Enter from reaching the text box.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If Verifica_Dados_Adicionais_Filial() <> True Then
                If e.KeyCode = Keys.Enter Then
                    e.SuppressKeyPress = True
                    ' The same save-first rule as the detail buttons applies: a new record is
                    ' saved, and if it still has no numeric code the rest of the Enter handling is
                    ' skipped.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Call Gravar(0)
                        If Not IsNumeric(lbl_Cod.Text) Then
                            Exit Sub
                        End If
                    Else
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            If btn_Editar.Enabled = False Then
                                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Call Gravar(0)
                                End If
                            End If
                        End If
                    End If
                    If (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space) Then
                        ' SendKeys moves focus on to the next control once the save step is done.
                        SendKeys.Send("{TAB }")
                    End If
                    ' A disabled btn_Salvar is read as the record being saved, and only then is
                    ' the user offered to go straight to the item window.
                    If btn_Salvar.Enabled = False Then
                        If MsgBox("Deseja Informar os Itens da Requisição?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call btn_Detalhamento_Itens_Click(Me, e)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus

        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_Interna_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS_Interna.GotFocus
        Call ComFocus(Me, txt_OBS_Interna, "Observações Internas.", 0)
    End Sub

    Private Sub txt_OBS_Interna_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS_Interna.LostFocus
        Call SemFocus(Me, txt_OBS_Interna, 1)
    End Sub

    ''' <summary>
    ''' Opens the accounting entries window for the requisition, with the same origin guard and
    ''' save-first rule but without the work order or discount checks.
    ''' </summary>
    Private Sub btn_Detalhamento_Contabilizacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Contabilizacao.Click
        Try

            If ValidarRequisaoOrigemPraticagem() Then
                Exit Sub
            End If

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            ' The code is checked again after both branches, so only a requisition with a numeric
            ' code reaches the entries window.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_Consulta_Lancamentos_Contabeis, frm_Nome, False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the service detail window and follows the item flow, without the service order rule,
    ''' the cost breakdown window or the discount authorization.
    ''' </summary>
    Private Sub btn_Detalhamento_Servicos_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Servicos.Click
        Try

            If ValidarRequisaoOrigemPraticagem() Then
                Exit Sub
            End If

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                        If Verifica_Dados_Adicionais_Filial() = True Then
                            If Verifica_OT_AFI() = "N" Then
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            ' Unlike the item flow, totals here are reloaded only at the end, after the flag check
            ' below has passed.
            Call Centra_Detalhamento(frm_Requisicao_Servicos, 0)

            If Verifica_Dados_Adicionais_Filial() = True Then
                Dim AFI As String = ""
                AFI = Verifica_OT_AFI()

                If Trim(AFI) <> "" Then
                    If AFI = "N" Then
                        If txt_OBS.Text.IndexOf(Mensagem_AFI_OT) < 0 Then
                            txt_OBS.Text = txt_OBS.Text + " " + Mensagem_AFI_OT
                        End If
                        Call Controla_Botoes(3)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, " Verificar Número de Controle - AFI .", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "Verificar Número Ordem de Trabalho.", ErrorIconAlignment.MiddleLeft)
                        MsgBox(Mensagem_AFI_OT, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Else
                        If txt_OBS.Text.IndexOf(Mensagem_AFI_OT) < 0 Then
                            txt_OBS.Text = txt_OBS.Text + " " + Mensagem_AFI_OT
                        End If
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                        MsgBox(Mensagem_AFI_OT, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If

                End If
                ' A remaining flag stops the flow before Carrega_Totais, and focus moves to the
                ' first flagged control.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

            End If

            Call Carrega_Totais()


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    ''' <summary>
    ''' Only the filtered result of Numeros reaches the vendor field, the same way as in the cost
    ''' center field.
    ''' </summary>
    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The Cd_Campo_Pesq key in the vendor field opens the vendor lookup by calling
    ''' btn_Vendedor_Click directly.
    ''' </summary>
    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Vendedor_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
