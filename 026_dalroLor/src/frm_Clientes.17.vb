' Event handlers for the client form that tie its text boxes, combos and buttons to shared helper
' routines and to the database through ADODB recordsets. Most boxes follow the same pattern:
' GotFocus calls ComFocus with a hint text, LostFocus calls SemFocus, KeyPress swaps the typed
' character through Numeros or NumerosD, and Validating returns early when the text equals
' txt_DescCampo. The two lookups, by entity code and by work city, build SQL from the box text,
' open a client-side recordset through Abrir_RecordSet, act on RecordCount and then close it.
' Buttons that open related forms write this form's name into the shared frm_Chamou or frm_Nome
' first, and only act while lbl_Cod holds a numeric value. Errors are passed to Trata_Erros with
' the message and the running method's name.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.IntegracaoBigData
Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the main address into the delivery address fields, one pair at a time. A pair is
    ''' copied only when the source's trimmed text is not empty, so a blank or all-space source
    ''' field leaves any existing delivery value in place. For example, a Complemento of "   " trims
    ''' to "" and the delivery Complemento keeps what it had.
    ''' </summary>
    Private Sub lkb_Endereco_Entrega_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Endereco_Entrega.LinkClicked
        Try
            If Trim(txt_Numero.Text) <> "" Then
                txt_Numero_Entrega.Text = txt_Numero.Text
            End If

            If Trim(txt_Complemento.Text) <> "" Then
                txt_Complemento_Entrega.Text = txt_Complemento.Text
            End If

            If Trim(txt_Cidade.Text) <> "" Then
                txt_Cidade_Entrega.Text = txt_Cidade.Text
            End If

            ' lbl_Cidade is copied along with txt_Cidade so the delivery side shows the same city
            ' description label as the main address.
            If Trim(lbl_Cidade.Text) <> "" Then
                lbl_Cidade_Entrega.Text = lbl_Cidade.Text
            End If

            If Trim(txt_Endereco.Text) <> "" Then
                txt_Endereco_Entrega.Text = txt_Endereco.Text
            End If

            If Trim(txt_CxPostal.Text) <> "" Then
                txt_CxPostal_Entrega.Text = txt_CxPostal.Text
            End If

            If Trim(txt_Bairro.Text) <> "" Then
                txt_Bairro_Entrega.Text = txt_Bairro.Text
            End If

            If Trim(txt_CEP.Text) <> "" Then
                txt_CEP_Entrega.Text = txt_CEP.Text
            End If

            If Trim(txt_Letra.Text) <> "" Then
                txt_Letra_Entrega.Text = txt_Letra.Text
            End If

        Catch ex As Exception
            ' Same error route as the other handlers: the exception message plus the current
            ' method name, taken by reflection, go to Trata_Erros with this form's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_DadosAdicionais_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DadosAdicionais.Click
        ' Acts only while lbl_Cod shows a numeric value; with no such value the click does
        ' nothing.
        If IsNumeric(lbl_Cod.Text) Then
            ' frm_Chamou is set before the detail form opens, so it already holds this form's name
            ' when that form's code runs.
            frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Entidades_Dados_Adicionais, 0)
        End If
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_Comentarios_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Comentarios.GotFocus
        Call ComFocus(Me, txt_Comentarios, "Comentário sobre o Cliente.", 0)
    End Sub

    Private Sub txt_Comentarios_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Comentarios.LostFocus
        Call SemFocus(Me, txt_Comentarios, 1)
    End Sub

    Private Sub txt_OBS_NF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS_NF.GotFocus
        Call ComFocus(Me, txt_OBS_NF, "Observações para Nota Fiscal.", 0)
    End Sub

    Private Sub txt_OBS_NF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS_NF.LostFocus
        Call SemFocus(Me, txt_OBS_NF, 1)
    End Sub

    Private Sub btn_AnaliseDeCredito_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AnaliseDeCredito.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Analise_Credito, 1)
        End If
    End Sub

    Private Sub btn_Agenda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Agenda.Click
        If IsNumeric(lbl_Cod.Text) Then
            ' This button writes frm_Nome rather than frm_Chamou before opening the agenda as an
            ' MDI child of frm_Principal.
            frm_Nome = Me.Name
            Call CentraMDIFilho(frm_Principal, frm_Agenda_Entidades, 0)
        End If
    End Sub

    Private Sub btn_HistoricoResumido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_HistoricoResumido.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Call CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido, 0)
        End If
    End Sub

    Private Sub btn_Vendedores_Clientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Vendedores_Clientes.Click
        If IsNumeric(lbl_Cod.Text) Then
            Call Centra_Detalhamento(frm_Clientes_Vendedores, 0)
        End If
    End Sub

    Private Sub cmb_Produtor_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Produtor.SelectedValueChanged
        ' Index 0 disables and clears the rural producer registration box and removes its error
        ' icon; any other index enables it again with the normal window background.
        If cmb_Produtor.SelectedIndex = 0 Then
            txt_IEProdutor_Rural.Enabled = False
            lab_IEProdutor_Rural.Enabled = False
            txt_IEProdutor_Rural.BackColor = SystemColors.ButtonFace
            txt_IEProdutor_Rural.Text = ""
            ' Clearing the error text removes an icon left by an earlier validation, because the
            ' disabled box can no longer be corrected.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_IEProdutor_Rural, "", ErrorIconAlignment.MiddleLeft)
        Else
            txt_IEProdutor_Rural.Enabled = True
            lab_IEProdutor_Rural.Enabled = True
            txt_IEProdutor_Rural.BackColor = SystemColors.Window
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The typed character is replaced by the character whose code Numeros returns for the
        ' original key code, so whatever Numeros gives back is what the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' When the text equals txt_DescCampo the lookup is skipped entirely.
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The search runs only when the text passes IsNumeric, because that text is placed
            ' straight into the WHERE clause. Non-numeric text skips to the status reset below.
            If IsNumeric(txt_Codigo.Text) Then
                Dim rc As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Sql As String
                With rc
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count, which the
                    ' test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Wh As String

                    ' For a code of 125 this gives "(CD_ENTIDADE = 125) AND (X_CLIENTE = 1 OR
                    ' X_PRODUTOR_RURAL = 1)", so only entities marked as client or rural producer
                    ' are matched.
                    Wh = "(CD_ENTIDADE = " & txt_Codigo.Text & ") AND (X_CLIENTE = 1 OR X_PRODUTOR_RURAL = 1)"

                    If Codigo_Usuario_Vendedor > 0 Then
                        ' The vendor filter is added only when Codigo_Usuario_Vendedor is above
                        ' zero. Its text and the branch filter below are appended directly after a
                        ' complete condition, so each has to begin with its own connector, or be
                        ' empty, for the statement to stay valid.
                        Wh = Wh & Verifica_Vendedores_Entidade()
                    End If

                    Wh = Wh & Get_Filtro_Entidade_Filial(Me)

                    Sql = "SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE " & Wh

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rc, Sql)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' Codigo_Pesquisado is assigned before Localizar is called, so it already
                        ' holds the found code while Localizar runs.
                        Codigo_Pesquisado = .Fields("CD_ENTIDADE").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' Focus goes back to the box only when it is enabled, because focusing a
                        ' disabled control does nothing. The text is then cleared and Novo(0) is
                        ' called.
                        If txt_Codigo.Enabled = True Then
                            txt_Codigo.Focus()
                        End If
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If

                    .Close()
                End With
                rc = Nothing
            End If
            ' This status reset also runs when the text was not numeric. If an exception is
            ' caught, execution passes to the Catch block and this line is skipped.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ClassificarEntidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ClassificarEntidade.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Classificar_Entidades)
        End If
    End Sub

    Private Sub txT_DDD_Fax_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD_Fax.GotFocus
        Call ComFocus(Me, txt_DDD_Fax, "Número do DDD do Fax.", 0)
    End Sub

    ''' <summary>
    ''' Same Numeros key replacement as the code box, applied to the fax area code.
    ''' </summary>
    Private Sub txT_DDD_Fax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD_Fax.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txT_DDD_Fax_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD_Fax.LostFocus
        Call SemFocus(Me, txt_DDD_Fax, 1)
    End Sub

    Private Sub txT_DDD_Celular_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD_Celular.GotFocus
        Call ComFocus(Me, txt_DDD_Celular, "Número do DDD do Celular.", 0)
    End Sub

    Private Sub txT_DDD_Celular_KeyPress(ByVal sendertxt_Telefone As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD_Celular.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txT_DDD_Celular_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD_Celular.LostFocus
        Call SemFocus(Me, txt_DDD_Celular, 1)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_CondicoesEspeciaisDeVenda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CondicoesEspeciaisDeVenda.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Entidades_Condicoes_Especiais, 0)
        End If
    End Sub

    Private Sub lkb_Consulta_Site_Simples_Nacional_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Consulta_Site_Simples_Nacional.LinkClicked
        Try
            frm_Nome = Me.Name
            If Trim(txt_NrCNPJ.Text) <> "" Then
                Call Clipboard.SetText(txt_NrCNPJ.Text)
            End If
            Call Centra_Pesquisa(frm_Nfe_Consulta, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Tributacao_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Tributacao.SelectedIndexChanged
        ' The Simples Nacional query link is visible only when the taxation combo is at index 3;
        ' every other index hides it.
        If cmb_Tributacao.SelectedIndex = 3 Then
            lkb_Consulta_Site_Simples_Nacional.Visible = True
        Else
            lkb_Consulta_Site_Simples_Nacional.Visible = False
        End If
    End Sub

    Private Sub cmb_FaturamentoBloqueado_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_FaturamentoBloqueado.SelectedValueChanged
        ' The bloqueio hint appears only while X_Localizou is False and the combo text is exactly
        ' "Sim"; any other text, or X_Localizou True, shows nothing.
        If X_Localizou = False Then
            If cmb_FaturamentoBloqueado.Text = "Sim" Then
                MsgBox("Você pode Informar no Campo Observações Localizado mais Abaixo o Motivo do Bloqueio Desse Cliente.", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        End If
    End Sub

    Private Sub txtSenar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAliquotaSenar.GotFocus
        Call ComFocus(Me, txtAliquotaSenar, "Percentual de Senar.", 0)
    End Sub

    Private Sub txtSenar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAliquotaSenar.KeyPress
        ' NumerosD receives the key code plus the current text of the active control, which is
        ' this box during its own KeyPress, so its result can depend on what has already been
        ' typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtSenar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAliquotaSenar.LostFocus
        Call SemFocus(Me, txtAliquotaSenar, 1)
    End Sub

    Private Sub txtSenar_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAliquotaSenar.Validating
        Try
            ' Each percentage and value box skips formatting when its text equals txt_DescCampo;
            ' otherwise it calls Formata_Campos.
            If txtAliquotaSenar.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrFunrural_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrFunrural.GotFocus
        Call ComFocus(Me, txt_PrFunrural, "Percentual de Funrural.", 0)
    End Sub

    Private Sub txt_PrFunrural_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrFunrural.KeyPress
        ' Same NumerosD replacement as the Senar box, here for the Funrural percentage.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrFunrural_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrFunrural.LostFocus
        Call SemFocus(Me, txt_PrFunrural, 1)
    End Sub

    Private Sub txt_PrFunrural_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrFunrural.Validating
        Try
            If txt_PrFunrural.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrDesconto_Boleto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto_Boleto.GotFocus
        Call ComFocus(Me, txt_PrDesconto_Boleto, "Percentual de Desconto Boleto.", 0)
    End Sub

    Private Sub txt_PrDesconto_Boleto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto_Boleto.KeyPress
        ' Same NumerosD replacement, for the boleto discount percentage.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_Boleto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto_Boleto.LostFocus
        Call SemFocus(Me, txt_PrDesconto_Boleto, 1)
    End Sub

    Private Sub txt_PrDesconto_Boleto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto_Boleto.Validating
        Try
            If txt_PrDesconto_Boleto.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrMulta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMulta.GotFocus
        Call ComFocus(Me, txt_PrMulta, "Percentual de Multa Boleto.", 0)
    End Sub

    Private Sub txt_PrMulta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMulta.KeyPress
        ' Same NumerosD replacement, for the boleto fine percentage.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMulta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMulta.LostFocus
        Call SemFocus(Me, txt_PrMulta, 1)
    End Sub

    Private Sub txt_PrMulta_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMulta.Validating
        Try
            If txt_PrMulta.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrJuros_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrJuros.GotFocus
        Call ComFocus(Me, txt_PrJuros, "Percentual de Juros Boleto.", 0)
    End Sub

    Private Sub txt_PrJuros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrJuros.KeyPress
        ' Same NumerosD replacement, for the boleto interest percentage.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrJuros_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrJuros.LostFocus
        Call SemFocus(Me, txt_PrJuros, 1)
    End Sub

    Private Sub txt_PrJuros_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrJuros.Validating
        Try
            If txt_PrJuros.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Adiantamentos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Adiantamentos.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            ' Unlike the other buttons, this one also passes Me.Name to Centra_Pesquisa as well as
            ' setting frm_Nome.
            Call Centra_Pesquisa(frm_PesqAdiantamentos_Entidade, Me.Name, False, False)
        End If
    End Sub

    Private Sub txt_VlRenda_Familiar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlRenda_Familiar.GotFocus
        Call ComFocus(Me, txt_VlRenda_Familiar, "Valor da Renda Familiar.", 0)
    End Sub

    Private Sub txt_VlRenda_Familiar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlRenda_Familiar.KeyPress
        ' Same NumerosD replacement, for the family income value.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlRenda_Familiar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlRenda_Familiar.LostFocus
        Call SemFocus(Me, txt_VlRenda_Familiar, 1)
    End Sub

    Private Sub txt_VlRenda_Familiar_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlRenda_Familiar.Validating
        Try
            If txt_VlRenda_Familiar.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlSalario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlSalario.GotFocus
        Call ComFocus(Me, txt_VlSalario, "Valor do Sálario.", 0)
    End Sub

    Private Sub txt_VlSalario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlSalario.KeyPress
        ' Same NumerosD replacement, for the salary value.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlSalario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlSalario.LostFocus
        Call SemFocus(Me, txt_VlSalario, 1)
    End Sub

    Private Sub txt_VlSalario_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlSalario.Validating
        Try
            If txt_VlSalario.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Trabalho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade_Trabalho.GotFocus
        ' This box passes 1 as the last ComFocus argument, where the other boxes in this form pass
        ' 0.
        Call ComFocus(Me, txt_Cidade_Trabalho, "Código da Cidade de Trabalho.", 1)
    End Sub

    Private Sub txt_Cidade_Trabalho_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade_Trabalho.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the city search by calling the button's
            ' click handler directly; the KeyEventArgs is passed on as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cidade_Trabalho_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Trabalho_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade_Trabalho.KeyPress
        ' Same Numeros replacement as the code box, so the city code box gets the character
        ' Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cidade_Trabalho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade_Trabalho.LostFocus
        Call SemFocus(Me, txt_Cidade_Trabalho, 1)
    End Sub

    Private Sub txt_Cidade_Trabalho_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade_Trabalho.Validating
        Try
            If txt_Cidade_Trabalho.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Numeric text triggers a lookup in TBL_ENDERECO_CIDADES. Any other text, including
            ' empty, clears the city label and the error icon without querying.
            If IsNumeric(txt_Cidade_Trabalho.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade de Trabalho."
                ' DoEvents lets the waiting message appear before the query runs.
                Application.DoEvents()

                Dim rc As New ADODB.Recordset
                Dim Sql As String
                With rc
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade_Trabalho.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rc, Sql)
                    Sql = String.Empty

                    ' An unknown code shows an error icon and sets e.Cancel, which keeps focus in
                    ' the box until the code is fixed or removed.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label joins city and state with a slash; a row with DS_CIDADE
                        ' "Campinas" and DS_UF "SP" shows "Campinas/SP". The error icon is then
                        ' cleared.
                        lbl_Cidade_Trabalho.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                rc = Nothing
            Else
                lbl_Cidade_Trabalho.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cidade_Trabalho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cidade_Trabalho.Click
        Try
            ' The "_Trabalho" suffix makes frm_Nome differ from the plain form name used by other
            ' searches, so when the form is named frm_Clientes it holds "frm_Clientes_Trabalho"
            ' while the city search is open.
            frm_Nome = Me.Name & "_Trabalho"
            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtAdmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAdmissao.GotFocus
        Call ComFocus(Me, txt_DtAdmissao, "Data de Admissão.", 0)
    End Sub

    Private Sub txt_DtAdmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAdmissao.LostFocus
        Call SemFocus(Me, txt_DtAdmissao, 1)
    End Sub

    Private Sub txt_DtAdmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtAdmissao.KeyPress
        ' Same Numeros replacement as the other code boxes, applied to the admission date box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
