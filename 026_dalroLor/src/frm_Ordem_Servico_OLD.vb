' Handles field and button events for a service order form. The status and vehicle Validating
' handlers look up the typed code with a client-side ADO recordset on ConexaoBd.CnBanco. A match
' fills the description label, and for vehicles also the related fields; no match shows an
' ErrorProvider message and cancels validation. Lookup buttons set Variaveis.frm_Nome before
' calling Centra_Pesquisa. The detail-screen paths call Gravar(0) first whenever lbl_Cod is not
' numeric, so later steps can rely on a numeric order code. Every exception goes to Trata_Erros
' with the current method name.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Mivorio.Empresarial.Negocios.Producao

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form


#Region "Rotinas Genericas"

    Private Sub txt_Status_Situacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status_Situacao.Validating
        Try
            Dim strSQL As String = String.Empty

            ' When the text equals Variaveis.txt_DescCampo, the handler returns at once, leaving
            ' the label and the error icon unchanged.
            If txt_Status_Situacao.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, skips the query: the label and the error
            ' icon are cleared and validation passes.
            If IsNumeric(txt_Status_Situacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()
                Dim filtroTipoAtendimento As String = Funcoes.Carregar_Filtro_Situacoes_Permitidas_Ordem_Servico()
                ' The permitted-situations filter refers to CD_STATUS_SITUACAO, but this table's
                ' column is CD_STATUS, so the name is replaced and " AND " is prefixed to extend
                ' the WHERE clause. For example, "CD_STATUS_SITUACAO IN (1,2)" becomes " AND
                ' CD_STATUS IN (1,2)". A blank filter adds nothing.
                If Trim(filtroTipoAtendimento) <> "" Then filtroTipoAtendimento = " AND " + Replace(filtroTipoAtendimento, "CD_STATUS_SITUACAO", "CD_STATUS")
                Dim tb As ADODB.Recordset
                tb = New ADODB.Recordset
                With tb
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report the real RecordCount used below; a
                    ' default server-side forward-only cursor would report -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' The code is concatenated as a numeric literal, which relies on the IsNumeric
                ' check above.
                strSQL = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & txt_Status_Situacao.Text & filtroTipoAtendimento
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb, strSQL)
                strSQL = String.Empty

                ' No row means the code does not exist or is excluded by the permitted-situations
                ' filter. Setting e.Cancel keeps focus in the field until the user enters a valid
                ' code.
                If tb.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Status_Situacao.Text = tb.Fields("DS_STATUS").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                    ' Situation-dependent configuration is loaded only after a code has matched
                    ' and its description is shown.
                    BuscaConfiguracaoPorSituacao()
                End If
                tb.Close()
                tb = Nothing
                tb = Nothing
            Else
                lbl_Status_Situacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The suffix "_Status_Situacao_OS" makes the caller name differ from the plain Me.Name that
    ''' btn_Veiculo_Click stores in the same shared variable.
    ''' </summary>
    Private Sub btn_Status_Situacao_Click(sender As Object, e As EventArgs) Handles btn_Status_Situacao.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Status_Situacao_OS"
            ' frm_PesqPadrao is opened with "frm_Status_Situacao" as the search target.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Rotinas Especificas"
    ''' <summary>
    ''' Each GotFocus/LostFocus pair calls ComFocus with a hint text and SemFocus on exit; the same
    ''' pattern repeats for the other text boxes.
    ''' </summary>
    Private Sub txt_Observacoes_Internas_GotFocus(sender As Object, e As EventArgs) Handles txt_Observacoes_Internas.GotFocus
        Call ComFocus(Me, txt_Observacoes_Internas, "Observações Internas.")
    End Sub

    Private Sub txt_Observacoes_Internas_LostFocus(sender As Object, e As EventArgs) Handles txt_Observacoes_Internas.LostFocus
        Call SemFocus(Me, txt_Observacoes_Internas)
    End Sub

    Private Sub txt_Observacoes_Transporte_GotFocus(sender As Object, e As EventArgs) Handles txt_Observacoes_Transporte.GotFocus
        Call ComFocus(Me, txt_Observacoes_Transporte, "Observações do Transporte.")
    End Sub

    Private Sub txt_Observacoes_Transporte_LostFocus(sender As Object, e As EventArgs) Handles txt_Observacoes_Transporte.LostFocus
        Call SemFocus(Me, txt_Observacoes_Transporte)
    End Sub

    ''' <summary>
    ''' Enter in the transport notes acts as a save-and-continue step instead of inserting a line
    ''' break.
    ''' </summary>
    Private Sub txt_Observacoes_Transporte_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Observacoes_Transporte.KeyDown
        Try
            ' The check is an exact comparison, so it returns only when Ctrl alone is held;
            ' Shift+Enter or Ctrl+Shift+Enter still reach the branch below.
            If e.Modifiers = Keys.Control Then Exit Sub
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key press stops Enter from reaching the text box as a new line.
                e.SuppressKeyPress = True

                ' A non-numeric lbl_Cod marks an unsaved record. After Gravar(0), the code is
                ' checked again; if it is still not numeric, the save did not produce a code and
                ' the handler stops.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                Else
                    ' An existing record is offered a save only when ed_Status is not "7", the
                    ' user's X_ALTERAR permission is True and btn_Editar is disabled.
                    ' DefaultButton2 makes No the default answer.
                    If ed_Status.Text <> "7" Then
                        If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2,
                                      My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            End If
                        End If
                    End If
                End If

                ' The services prompt appears only while btn_Salvar is disabled. The KeyEventArgs
                ' is passed on as the EventArgs argument.
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar os Serviços?", MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                              My.Application.Info.Title) = vbYes Then
                        btn_Detalhamento_Itens_Click(Me, e)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The buttons from here on delegate directly to the form's generation, copy and report
    ''' routines, without a try block of their own.
    ''' </summary>
    Private Sub btn_Orcamento_Click(sender As Object, e As EventArgs) Handles btn_Orcamento.Click
        Call Gera_Orcamento_Dav()
    End Sub
    Private Sub btn_ImprimirEtiquetas_Click(sender As Object, e As EventArgs) Handles btn_ImprimirEtiquetas.Click
        Call Relatorio(1)
    End Sub
    Private Sub btn_Gerar_Pedido_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Pedido.Click
        Call Gera_Pedido()
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    Private Sub btn_GerarOrdemDeProducao_Click(sender As Object, e As EventArgs) Handles btn_GerarOrdemDeProducao.Click
        Call Gera_Ordem_Producao()
    End Sub

    Private Sub txt_Veiculo_GotFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.GotFocus
        Call ComFocus(Me, txt_Veiculo, "Código do Veículo.")
    End Sub

    Private Sub txt_Veiculo_LostFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.LostFocus
        Call SemFocus(Me, txt_Veiculo)
    End Sub

    Private Sub txt_Veiculo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        ' Every typed character is replaced by the one Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Veiculo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Veiculo.KeyDown
        Try
            ' Pressing the key configured in Variaveis.Cd_Campo_Pesq opens the same vehicle lookup
            ' as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Veiculo_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same lookup pattern as the status field, without a situation filter.
    ''' </summary>
    Private Sub txt_Veiculo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Veiculo.Validating
        Try
            Dim strSQL As String = String.Empty

            If txt_Veiculo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Veiculo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                Application.DoEvents()
                Dim tb As ADODB.Recordset
                tb = New ADODB.Recordset
                With tb
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' A single query fetches the description plus the six vehicle fields copied into
                ' the form below.
                strSQL = "SELECT DS_VEICULO, NR_QUILOMETRAGEM, " & _
                            "NR_SERIE, NR_PLACA, NR_RENAVAM, " & _
                            "NR_ANO_FABRICACAO, NR_ANO_MODELO " & _
                            "FROM DBO.TBL_ENTIDADES_VEICULOS " & _
                "WHERE CD_VEICULO = " & txt_Veiculo.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb, strSQL)
                strSQL = String.Empty

                If tb.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider(), txt_Veiculo, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Veiculo.Text = tb.Fields("DS_VEICULO").Value
                    ' Each field is copied only when the database value is not null, so a null
                    ' column leaves whatever the text box already held.
                    If Not IsDbNull(tb.Fields("NR_QUILOMETRAGEM").Value) Then
                        txt_Quilometragem.Text = tb.Fields("NR_QUILOMETRAGEM").Value
                    End If

                    If Not IsDbNull(tb.Fields("NR_SERIE").Value) Then
                        txt_NrSerie.Text = tb.Fields("NR_SERIE").Value
                    End If

                    If Not IsDbNull(tb.Fields("NR_PLACA").Value) Then
                        txt_NrPlaca.Text = tb.Fields("NR_PLACA").Value
                    End If

                    If Not IsDbNull(tb.Fields("NR_RENAVAM").Value) Then
                        txt_NrRenavam.Text = tb.Fields("NR_RENAVAM").Value
                    End If

                    If Not IsDbNull(tb.Fields("NR_ANO_FABRICACAO").Value) Then
                        txt_Ano_Fabricacao.Text = tb.Fields("NR_ANO_FABRICACAO").Value
                    End If

                    If Not IsDbNull(tb.Fields("NR_ANO_MODELO").Value) Then
                        txt_Ano_Modelo.Text = tb.Fields("NR_ANO_MODELO").Value
                    End If

                    Call Provider_Erro(frm_Principal.ErrorProvider(), txt_Veiculo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                tb.Close()
                tb = Nothing
                tb = Nothing
            Else
                ' Only the description label is cleared here; kilometrage, plate and the other
                ' vehicle fields keep their previous values.
                lbl_Veiculo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider(), txt_Veiculo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Veiculo_Click(sender As Object, e As EventArgs) Handles btn_Veiculo.Click
        Try
            ' Unlike the status lookup, the plain form name is stored as the caller.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            ' The button sends the key configured in Variaveis.Cd_Cancelar, with its name wrapped
            ' in braces as SendKeys syntax. Cancelling is therefore done by whatever handles that
            ' key, not by code here.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Detalhamento_Equipamentos_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Equipamentos.Click
        Try
            ' When Set_Registro_Bloqueado returns True for TbOrdem_Servico, nothing else runs.
            If Set_Registro_Bloqueado(True, 1, TbOrdem_Servico, CType(Me, Form)) = True Then Exit Sub

            ' The same save-first sequence as the transport-notes Enter handler. Either path
            ' leaves lbl_Cod numeric before CLng below; an unsaved record that fails to save exits
            ' first.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If ed_Status.Text <> "7" Then
                    If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                                  My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            ' After the equipment detail screen returns, the order code is placed in
            ' Variaveis.Codigo_Pesquisado and Localizar reloads the record.
            Call Centra_Detalhamento(frm_Ordem_Servico_Equipamentos, 1)
            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlFrete_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.GotFocus
        Call ComFocus(Me, txt_VlFrete_NF, "Valor do Frete da Nota Fiscal.")
    End Sub
    Private Sub txt_VlFrete_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        ' When Verifica_Itens returns True, the keystroke is discarded. The character is then
        ' filtered by NumerosD, which also receives the active control's current text.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlFrete_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.LostFocus
        Call SemFocus(Me, txt_VlFrete_NF)
    End Sub
    Private Sub txt_VlFrete_NF_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFrete_NF.Validating
        Try
            If txt_VlFrete_NF.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Formata_Campos runs on every validation except when the text equals
            ' Variaveis.txt_DescCampo.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txtValorFreteFOB_GotFocus(sender As Object, e As EventArgs) Handles txtValorFreteFOB.GotFocus
        Call ComFocus(Me, txtValorFreteFOB, "Valor do Frete FOB.")
    End Sub
    Private Sub txtValorFreteFOB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorFreteFOB.KeyPress
        ' Uses the same key filtering as the NF freight field: Verifica_Itens can discard the key,
        ' and NumerosD filters the character.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txtValorFreteFOB_LostFocus(sender As Object, e As EventArgs) Handles txtValorFreteFOB.LostFocus
        Call SemFocus(Me, txtValorFreteFOB)
    End Sub
    Private Sub txtValorFreteFOB_Validating(sender As Object, e As CancelEventArgs) Handles txtValorFreteFOB.Validating
        Try
            If txtValorFreteFOB.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Uses the same formatting step as the NF freight field.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The entry and return "Outras NF" buttons each call their own generation routine.
    ''' </summary>
    Private Sub btn_Gerar_Nota_Fiscal_Entrada_Outras_NF_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Nota_Fiscal_Entrada_Outras_NF.Click
        Call Gera_Nota_Entrada_Outras_NF()
    End Sub

    Private Sub btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF.Click
        Call Gera_Nota_Devolucao_Outras_NF()
    End Sub


#End Region


End Class
