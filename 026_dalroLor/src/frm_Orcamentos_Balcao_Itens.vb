' Handles events for the detail controls of the counter quotation form. Pressing Enter in the
' unit-value reason field runs the save path: it checks whether the quotation is locked, then
' calls Gravar_Itens. The status and referring-salesperson code fields look up their descriptions
' in the database, and the status field also applies per-user permissions. Print buttons either
' call Relatorio or Relatorio_DAV, or send the print key to the form. Every required text field
' shares one validation rule: text equal to Variaveis.txt_DescCampo is skipped, and a blank field
' is flagged but still lets focus leave.
#Region "   Imports "
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Reflection
Imports System.Windows.Forms.ComboBox
Imports System.Windows.Forms.AxHost
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Net.Mail
Imports Newtonsoft.Json
#End Region

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

#Region "   Itens do Formulário     "

#Region "   Motivo Valor Unitario   "
    ''' <summary>
    ''' Enter here saves the items only in one state of the form: the packaging-type box is
    ''' disabled, the cost box is hidden, and the commission box is not both visible and enabled. If
    ''' any of those fails, or the key is not Enter, the handler returns without doing anything.
    ''' </summary>
    Private Sub txt_Motivo_VlUnitario_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Motivo_VlUnitario.KeyDown
        If txt_Tipo_Embalagem.Enabled = True Then
            Exit Sub
        End If

        If txt_VlCusto.Visible = True Then
            Exit Sub
        End If

        If txt_PrComissao.Visible = True And txt_PrComissao.Enabled = True Then
            Exit Sub
        End If

        If e.KeyCode <> Keys.Enter Then
            Exit Sub
        End If

        ' Formata_Campos runs outside the Try, so an exception thrown there is not routed to
        ' Trata_Erros by this handler.
        Call Formata_Campos()

        Try

            ' Once Loading_Inicia has run, every exit below (early returns, the normal end and the
            ' Catch) calls Loading_Fim. Any new exit added here must do the same.
            Call Loading_Inicia(False)

            ' The lock checks only run when lbl_Cod holds a numeric code, that is, for a quotation
            ' that already has a code. A non-numeric label goes straight to Gravar_Itens.
            If IsNumeric(lbl_Cod.Text) = True Then
                Dim NrCupom As String = ""
                ' Reads NR_CUPOM_FISCAL from TBL_PDV for this quotation. For example, with code
                ' 125 the filter is "CD_DAV = 125". A numeric result means a fiscal receipt is
                ' linked, and saving is refused.
                NrCupom = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                If IsNumeric(NrCupom) = True Then
                    MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & NrCupom, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If IsNumeric(lbl_Cod.Text) = True Then
                        ' Before leaving, Codigo_Pesquisado is set to the current code and
                        ' Localizar is called for it.
                        Codigo_Pesquisado = lbl_Cod.Text
                        Call Localizar()
                    End If

                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' The two ECF document checks apply only when both X_PDV and
                ' X_Atende_Perfil_Requisitos_PAFECF_Por_Estado are True. A True from either check
                ' stops the save.
                If X_PDV = True Then
                    If X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                        ' ################### CONSISTÊNCIA PARA DOCUMENTO IMPRESSO NÃO FISCAL NÃO PODER SER EDITADO OU EXCLUÍDO #################
                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True Then
                            Call Loading_Fim(False)
                            Exit Sub
                        End If
                        ' ################### CONSISTÊNCIA PARA DOCUMENTO IMPRESSO FISCAL NÃO PODER SER EDITADO OU EXCLUÍDO ######################
                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True Then
                            Call Loading_Fim(False)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Reached only when no linked receipt or printed-document check blocked the save.
            Call Gravar_Itens(0, False)
            Call Loading_Fim(False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            Call Loading_Fim(False)
        End Try
    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.LostFocus
        Call SemFocus(Me, txt_Motivo_VlUnitario, 1)
    End Sub

    Private Sub txt_Motivo_VlUnitario_Validating(sender As Object, e As CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating
        ' The field is skipped while it still shows the placeholder. Otherwise blank or whitespace
        ' text sets the error icon and any other text clears it. e.Cancel is never set, so focus
        ' can leave a blank field.
        If txt_Motivo_VlUnitario.Text <> Variaveis.txt_DescCampo Then
            If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub
#End Region

#Region "   Caixas para Grid "
    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    Private Sub btn_ImprimirPedido_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido.Click
        Try
            ' Builds SendKeys syntax by wrapping in braces the key name that Busca_Descricao_Tecla
            ' returns for Cd_Imprimir. Printing therefore goes through whatever key handling the
            ' form has for that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirPedido_Modelo2_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido_Modelo2.Click
        Call Relatorio(1)
    End Sub

    Private Sub btn_ImprimirPedido_Modelo3_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido_Modelo3.Click
        Call Relatorio(2)
    End Sub
#End Region

#Region "   Impostos"
    Private Sub txt_Impostos_GotFocus(sender As Object, e As EventArgs) Handles txt_Impostos.GotFocus
        Call ComFocus(Me, txt_Impostos, "Descrição dos Impostos do Orçamento.", 0)
    End Sub

    Private Sub txt_Impostos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Impostos.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it, so Letras decides
        ' which characters reach the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Impostos_LostFocus(sender As Object, e As EventArgs) Handles txt_Impostos.LostFocus
        Call SemFocus(Me, txt_Impostos, 1)
    End Sub

    Private Sub txt_Impostos_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Impostos.Validating
        Try
            ' Same rule as the reason field: the placeholder is skipped, blank text is flagged,
            ' nothing is cancelled.
            If txt_Impostos.Text <> Variaveis.txt_DescCampo Then
                If Trim(txt_Impostos.Text) = "" Then
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Impostos, "Descrição dos Impostos é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Impostos, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "   Validade"
    Private Sub txt_Validade_GotFocus(sender As Object, e As EventArgs) Handles txt_Validade.GotFocus
        Try
            Call ComFocus(Me, txt_Validade, "Prazo de Validade do Orçamento.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Validade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Validade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Validade_LostFocus(sender As Object, e As EventArgs) Handles txt_Validade.LostFocus
        Try
            Call SemFocus(Me, txt_Validade, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Validade_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Validade.Validating
        Try
            ' Same placeholder and blank-text rule as the other required text fields. Focus is
            ' never held.
            If txt_Validade.Text <> Variaveis.txt_DescCampo Then
                If Trim(txt_Validade.Text) = "" Then
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Validade, "Prazo de Validade do Orçamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Validade, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "   Imprimir DAV"
    Private Sub btn_ImprimirPedido_Modelo4_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido_Modelo4.Click
        Call Relatorio(4)
    End Sub

    Private Sub btn_Imprimir_DAV_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_DAV.Click
        ' Uses the same ECF document checks as the save path, then refuses merged quotations, and
        ' only then prints the DAV. Unlike the save path, there is no IsNumeric test on lbl_Cod
        ' before the checks.
        If X_PDV = True Then
            If X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                ' ################### CONSISTÊNCIA PARA DOCUMENTO IMPRESSO NÃO FISCAL NÃO PODER SER EDITADO OU EXCLUÍDO #################
                If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True Then
                    Exit Sub
                End If

                ' ################### CONSISTÊNCIA PARA DOCUMENTO IMPRESSO FISCAL NÃO PODER SER EDITADO OU EXCLUÍDO ######################
                If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True Then
                    Exit Sub
                End If
            End If
        End If

        If IsLancamentoMesclado() = True Then
            MsgBox("Orçamento Mesclado. Impossível Imprimir DAV.", MsgBoxStyle.Information, My.Application.Info.Title)
            Exit Sub
        End If

        Call Relatorio_DAV()
    End Sub
#End Region

#Region "   Situação"
    Private Sub txt_Status_Situacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.GotFocus
        Call ComFocus(Me, txt_Status_Situacao, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Status_Situacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.LostFocus
        Call SemFocus(Me, txt_Status_Situacao, 1)
    End Sub

    Private Sub txt_Status_Situacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress
        ' The character code goes to Numeros as an Int32, and the code it returns becomes the new
        ' KeyChar. This lets Numeros swap or suppress a keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Situacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status_Situacao.KeyDown
        Try
            ' The search key set in Cd_Campo_Pesq opens the same search as the button. The
            ' KeyEventArgs is passed on as the button's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Status_Situacao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_Situacao_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Status_Situacao.Validating
        Dim Comando As String

        Try
            ' Non-numeric text, such as an empty box, takes the Else branch below: it clears the
            ' description and the error without querying the database.
            If txt_Status_Situacao.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Status_Situacao.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                    ' DoEvents lets the status-bar text repaint before the blocking query.
                    Application.DoEvents()

                    Dim RecordAux As New ADODB.Recordset

                    With RecordAux

                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' The typed text goes into the WHERE clause as is, after the IsNumeric
                        ' test above.
                        Comando = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & txt_Status_Situacao.Text
                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RecordAux, Comando)

                        Comando = String.Empty

                        ' An unknown code sets the error and e.Cancel, which keeps focus in the
                        ' box until the code is corrected or removed.
                        If .RecordCount = 0 Then
                            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Status_Situacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            frm_Principal.st_Status.Text = "Aguarde... Verificando se Utiliza Permissões Situação."
                            Application.DoEvents()

                            ' Permissions are opt-in per user. If the user has no rows in
                            ' TBL_USUARIOS_STATUS_SITUACOES, every existing status is accepted. If
                            ' the user has any rows, only the listed statuses are. For example, a
                            ' user with rows for statuses 2 and 5 who types 3 gets the code and
                            ' description cleared.
                            If Busca_Count("TBL_USUARIOS_STATUS_SITUACOES", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões Situação."
                                Application.DoEvents()

                                If Busca_Count("TBL_USUARIOS_STATUS_SITUACOES", "CD_STATUS = " & txt_Status_Situacao.Text & " AND CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                                    lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value
                                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                                Else
                                    ' A refused status is cleared rather than cancelled, so focus
                                    ' can leave with an empty code.
                                    txt_Status_Situacao.Text = ""
                                    lbl_Status_Situacao.Text = ""
                                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Status_Situacao, "Usuário sem Permissão para Utilizar a Situação Informada.", ErrorIconAlignment.MiddleLeft)
                                End If
                            Else
                                lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value
                                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                            End If
                        End If

                        ' The recordset is closed and released only on the normal path. On an
                        ' exception, control jumps to the Catch first.
                        .Close()

                    End With

                    RecordAux = Nothing
                Else
                    lbl_Status_Situacao.Text = ""
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Status_Situacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Status_Situacao.Click
        Try
            ' frm_Nome is set to this form's name plus a field suffix before the shared search
            ' form is shown. That search form is opened with the "frm_Status_Situacao" key.
            frm_Nome = Me.Name & "_Status_Situacao_Orcamento"

            Call Centra_Pesquisa(My.Forms.frm_PesqPadrao, "frm_Status_Situacao", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   Vendedor Indicador Venda"
    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus
        Call ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", 0)
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus
        Call SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Indicador_Venda_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the status field, this lookup opens the recordset through its own retry loop instead
    ''' of Abrir_RecordSet.
    ''' </summary>
    Private Sub txt_Vendedor_Indicador_Venda_Indicador_Venda_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating
        Dim Comando As String
        Dim RecordAux As ADODB.Recordset

        Try
            If txt_Vendedor_Indicador_Venda.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Vendedor_Indicador_Venda.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                    Application.DoEvents()

                    RecordAux = New ADODB.Recordset

                    RecordAux.ActiveConnection = CnBanco
                    RecordAux.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Comando = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text
                    ' After each failed Open, Get_DeadLock gets the method, form and command text.
                    ' True retries the Open, False leaves the loop with the recordset unopened.
                    Do While True
                        Try
                            RecordAux.Open(Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                            Exit Do
                        Catch ex As Exception
                            If Get_DeadLock(MethodBase.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Comando) = False Then
                                Exit Do
                            End If
                        End Try
                    Loop

                    Comando = String.Empty

                    ' An unknown salesperson code sets the error and cancels validation, keeping
                    ' focus in the box. A found code shows DS_ENTIDADE in the label.
                    If RecordAux.RecordCount = 0 Then
                        Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor_Indicador_Venda.Text = RecordAux.Fields("DS_ENTIDADE").Value
                        Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    RecordAux.Close()

                    RecordAux = Nothing
                Else
                    ' Non-numeric text clears only the description label. Unlike the status field,
                    ' any error icon left from an earlier invalid code stays on the box.
                    lbl_Vendedor_Indicador_Venda.Text = ""
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Indicador_Venda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Indicador_Venda.Click
        Try
            ' The caller name and the search window's title are both set before Centra_Pesquisa
            ' shows frm_PesqEntidades in salesperson mode.
            frm_Nome = Me.Name & "_Vendedor_Indicador_Venda"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(My.Forms.frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#End Region

End Class
