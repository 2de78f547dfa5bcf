' Handles the cost centre, management account, product link and tax fields of a purchase order
' item form. The cost centre and management account codes are checked by querying database views
' through the shared connection CnBanco, filtered by Codigo_Empresa, and the matching descriptions
' go into the labels beside them. The link labels open the related registration form modally, then
' run the field's Validating handler again on whatever code it now holds. The numeric tax fields
' filter each key through NumerosD and call Formata_Campos when they validate. Before another form
' opens, the handlers set the shared values frm_Nome, frm_Chamou, Codigo_Pesquisado and
' txt_Provider.
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities
Imports dalroLor.Procedures

Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits Form

    ''' <summary>
    ''' A numeric code is looked up in SEL_CUSTOS_CENTRO_CUSTOS. If no row comes back, the error
    ''' icon is shown, the remembered code and description are reset and Cancel keeps focus in the
    ''' box. A synthetic account ('S') is cleared with a message but Cancel is not set. A valid row
    ''' fills the label and stores Cd_Ultimo_CentroCusto and Ds_Ultimo_CentroCusto. Non-numeric
    ''' text, including empty, only clears the label and sets or clears the error icon, so focus can
    ''' still leave.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            ' When the text equals txt_DescCampo, no lookup runs and the label, icon and
            ' remembered values stay as they were.
            If txt_Centro_Custo.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Centro_Custo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro Custo."
                ' DoEvents lets the status bar text repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim RS As New ADODB.Recordset
                Dim Sql As String
                With RS
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount, which the zero
                    ' test below depends on; a forward-only server cursor can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The typed code is put straight into the SQL text. For example, code 105 with
                    ' Codigo_Empresa 1 gives "... WHERE CD_CENTRO_CUSTO = 105 AND CD_EMPRESA = 1".
                    Sql = "SELECT DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RS, Sql)
                    Sql = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Cd_Ultimo_CentroCusto = 0
                        Ds_Ultimo_CentroCusto = ""
                        ' Cancel keeps focus in the box until a code that exists is typed or the
                        ' field is left non-numeric.
                        e.Cancel = True
                    Else
                        ' This branch closes the recordset itself because Exit Sub skips the Close
                        ' and the RS = Nothing further down.
                        If .Fields("X_TIPO_CONTA").Value = "S" Then
                            MsgBox("Não é Possível Selecionar Centro do Tipo Sintético!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            lbl_Centro_Custo.Text = ""
                            txt_Centro_Custo.Text = ""
                            ' Resetting here as well means a rejected synthetic code never stays
                            ' as the last chosen cost centre.
                            Cd_Ultimo_CentroCusto = 0
                            Ds_Ultimo_CentroCusto = ""
                            .Close()
                            Exit Sub
                        End If
                        lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' CInt runs only after a row matched the numeric text, so the stored code
                        ' is the same one the query used.
                        Cd_Ultimo_CentroCusto = CInt(txt_Centro_Custo.Text)
                        Ds_Ultimo_CentroCusto = lbl_Centro_Custo.Text
                    End If
                    .Close()
                End With
                RS = Nothing
            Else
                lbl_Centro_Custo.Text = ""
                ' A non-numeric value shows the mandatory message only when
                ' X_Obrigatorio_Centro_Custo is set; in both cases Cancel stays False.
                If X_Obrigatorio_Centro_Custo Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Centro de Custo é Obrigatório de Acordo com as Configurações.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' Every exception is turned into a Trata_Erros call with the handler name, and none is
            ' rethrown; Cancel keeps whatever value it had when the failure happened.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name before Centra_Pesquisa opens the cost centre search, so
    ''' the value is already in place while that form runs.
    ''' </summary>
    Private Sub btn_Centro_Custo_Click(sender As Object, e As System.EventArgs) Handles btn_Centro_Custo.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the product registration form modally. Before that, it saves the current error text of
    ''' txt_Produto in txt_Provider and, when the box is numeric, puts the code in
    ''' Codigo_Pesquisado. When the form closes, text equal to txt_DescCampo gets the saved error
    ''' back, and a numeric code is validated again and focused.
    ''' </summary>
    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Produto.Text) Then
            ' For non-numeric text, Codigo_Pesquisado keeps whatever value an earlier call left in
            ' it.
            Codigo_Pesquisado = CLng(txt_Produto.Text)
        End If
        ' The error text is saved before the modal form runs, so it can be restored if the box
        ' comes back with txt_DescCampo.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))
        ' The modal call blocks, so every check below sees the box as it is after the registration
        ' form closes.
        Call CentraMDIFilho_Modal(frm_Materiais)
        If txt_Produto.Text = txt_DescCampo Then
            'se Produto não foi Cadastrado
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Produto.Text) Then
            Dim e1 As New System.ComponentModel.CancelEventArgs
            ' Setting the text in code does not raise Validating, so the handler is called
            ' directly with a fresh CancelEventArgs. Its Cancel result is ignored here.
            txt_Produto_Validating(Me, e1)
            txt_Produto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the product link, for the cost centre and frm_Centro_Custos. Running
    ''' txt_Centro_Custo_Validating again also refreshes Cd_Ultimo_CentroCusto and
    ''' Ds_Ultimo_CentroCusto.
    ''' </summary>
    Private Sub lkb_Centro_Custo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Centro_Custo.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Centro_Custo.Text) Then
            Codigo_Pesquisado = CLng(txt_Centro_Custo.Text)
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Centro_Custo))
        Call CentraMDIFilho_Modal(frm_Centro_Custos)
        If txt_Centro_Custo.Text = txt_DescCampo Then
            'Se Centro de Custo não foi Cadastrado
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Centro_Custo.Text) Then
            Dim e1 As New System.ComponentModel.CancelEventArgs
            txt_Centro_Custo_Validating(Me, e1)
            txt_Centro_Custo.Focus()
        End If
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Enter in the observation box asks whether to save the item. With DefaultButton2, "No" is the
    ''' default, so a second Enter press does not confirm by accident. Only "Yes" calls Gravar(0).
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    Private Sub txt_PrReducao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrReducao.GotFocus
        ComFocus(Me, txt_PrReducao, "Percentual de Redução da Base de Calculo do ICMS.", 0)
    End Sub

    ''' <summary>
    ''' The key code and the active control's current text go to NumerosD, and the character it
    ''' returns replaces the typed one. During KeyPress, the active control is this box.
    ''' </summary>
    Private Sub txt_PrReducao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrReducao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrReducao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrReducao.LostFocus
        SemFocus(Me, txt_PrReducao, 1)
    End Sub

    ''' <summary>
    ''' Every tax field validates the same way: it returns early on txt_DescCampo, otherwise it
    ''' calls Formata_Campos, and it never sets Cancel.
    ''' </summary>
    Private Sub txt_PrReducao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducao.Validating
        Try
            If txt_PrReducao.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlSubstTributaria_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlSubstTributaria.GotFocus
        Procedures.ComFocus(Me, txt_VlSubstTributaria, "Valor do ICMS Subst. Tributária.", 0)
    End Sub

    Private Sub txt_VlSubstTributaria_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlSubstTributaria.KeyPress
        ' Same filter as the other numeric fields, called through the Funcoes qualifier.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlSubstTributaria_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlSubstTributaria.LostFocus
        Procedures.SemFocus(Me, txt_VlSubstTributaria, 1)
    End Sub

    ''' <summary>
    ''' Each edit of the substitution value re-runs Formata_Campos for the form.
    ''' </summary>
    Private Sub txt_VlSubstTributaria_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlSubstTributaria.Validating
        Try
            If txt_VlSubstTributaria.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlPis_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlPis.GotFocus
        ComFocus(Me, txt_VlPis, "Valor do Pis.", 0)
    End Sub

    ''' <summary>
    ''' The PIS and COFINS value and rate boxes below repeat the same four handlers, changing only
    ''' the help text passed to ComFocus.
    ''' </summary>
    Private Sub txt_VlPis_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlPis.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlPis_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlPis.LostFocus
        SemFocus(Me, txt_VlPis, 1)
    End Sub

    Private Sub txt_VlPis_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlPis.Validating
        Try
            If txt_VlPis.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCofins_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlCofins.GotFocus
        ComFocus(Me, txt_VlCofins, "Valor do Cofins.", 0)
    End Sub

    Private Sub txt_VlCofins_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCofins.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCofins_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlCofins.LostFocus
        SemFocus(Me, txt_VlCofins, 1)
    End Sub

    Private Sub txt_VlCofins_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCofins.Validating
        Try
            If txt_VlCofins.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrPis_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrPis.GotFocus
        ComFocus(Me, txt_PrPis, "Alíquota de PIS.", 0)
    End Sub

    Private Sub txt_PrPis_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrPis.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrPis_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrPis.LostFocus
        SemFocus(Me, txt_PrPis, 1)
    End Sub

    ''' <summary>
    ''' The PIS rate box also hands off to Formata_Campos, so any change to that routine affects
    ''' every tax field at once.
    ''' </summary>
    Private Sub txt_PrPis_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrPis.Validating
        Try
            If txt_PrPis.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrCofins_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrCofins.GotFocus
        ComFocus(Me, txt_PrCofins, "Alíquota de COFINS.", 0)
    End Sub

    Private Sub txt_PrCofins_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrCofins.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrCofins_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrCofins.LostFocus
        SemFocus(Me, txt_PrCofins, 1)
    End Sub

    Private Sub txt_PrCofins_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrCofins.Validating
        Try
            If txt_PrCofins.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The help text is passed to ComFocus together with the mode value 0, like the other numeric
    ''' tax fields; the account code box uses 1.
    ''' </summary>
    Private Sub txt_PrMargem_ST_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrMargem_ST.GotFocus
        ComFocus(Me, txt_PrMargem_ST, "Percentual Margem Situação Tributária.", 0)
    End Sub

    Private Sub txt_PrMargem_ST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMargem_ST.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMargem_ST_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrMargem_ST.LostFocus
        SemFocus(Me, txt_PrMargem_ST, 1)
    End Sub

    Private Sub txt_PrMargem_ST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrMargem_ST.Validating
        Try
            If txt_PrMargem_ST.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history opens only when lbl_ID holds a number, which means the item already has
    ''' an identifier; otherwise the click does nothing.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Same lbl_ID guard before the pre-calculation detail form opens. frm_Nome is set first, as
    ''' for the searches.
    ''' </summary>
    Private Sub btn_Pre_Calculo_Click(sender As Object, e As EventArgs) Handles btn_Pre_Calculo.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Pre_Calculo_Importacao, 0)
        End If
    End Sub

    Private Sub txt_VlUnitario_Moeda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnitario_Moeda.GotFocus
        Procedures.ComFocus(Me, txt_VlUnitario_Moeda, "Valor Unitário em Moeda.", 0)
    End Sub

    Private Sub txt_VlUnitario_Moeda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_Moeda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnitario_Moeda.LostFocus
        Procedures.SemFocus(Me, txt_VlUnitario_Moeda, 1)
    End Sub

    ''' <summary>
    ''' When the foreign-currency price is numeric, the local unit price is recalculated from it.
    ''' For example, 12.50 × Vl_Ultima_Cotacao 5.20 = 65, written into txt_VlUnitario. Non-numeric
    ''' input leaves txt_VlUnitario and the error icon unchanged. Formata_Campos runs either way.
    ''' </summary>
    Private Sub txt_VlUnitario_Moeda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario_Moeda.Validating
        Try
            If txt_VlUnitario_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_VlUnitario_Moeda.Text) Then
                ' CDbl reads both values with the current culture's decimal separator, and the
                ' product is written back as text through an implicit conversion.
                txt_VlUnitario.Text = CDbl(txt_VlUnitario_Moeda.Text) * CDbl(Vl_Ultima_Cotacao)
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_AliquotaICMS_ST_GotFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaICMS_ST.GotFocus
        Procedures.ComFocus(Me, txt_AliquotaICMS_ST, "Aliquota de ICMS ST.", 0)
    End Sub

    Private Sub txt_AliquotaICMS_ST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaICMS_ST.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaICMS_ST_LostFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaICMS_ST.LostFocus
        Procedures.SemFocus(Me, txt_AliquotaICMS_ST, 1)
    End Sub

    ''' <summary>
    ''' The ICMS ST rate follows the same early return on txt_DescCampo, then Formata_Campos.
    ''' </summary>
    Private Sub txt_AliquotaICMS_ST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaICMS_ST.Validating
        Try
            If txt_AliquotaICMS_ST.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Procedures.ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Procedures.SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub

    ''' <summary>
    ''' A key equal to Cd_Campo_Pesq opens the account search as if its button had been clicked. The
    ''' KeyEventArgs is passed on as the click's EventArgs.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Gerencial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is attached to txt_Conta_Gerencial.KeyPress. It uses Numeros,
    ''' which gets only the key code and not the current text.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A numeric code is looked up among active accounts only (X_ATIVO = 1), so inactive or missing
    ''' codes both show the error and set Cancel. Synthetic accounts are cleared without Cancel. A
    ''' valid account fills its label and, when the cost centre box is not numeric, copies the
    ''' account's cost centre code and description into it.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            If txt_Conta_Gerencial.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Conta_Gerencial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()
                Dim RS As New ADODB.Recordset
                Dim Sql As String
                With RS
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Example: code 3010 with Codigo_Empresa 1 matches only a row where the
                    ' account is 3010, the company is 1 and X_ATIVO is 1.
                    Sql = "SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RS, Sql)
                    Sql = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        If .Fields("X_TIPO_CONTA").Value = "S" Then
                            MsgBox("Não é Possível Selecionar Conta do Tipo Sintética!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            lbl_Conta_Gerencial.Text = ""
                            txt_Conta_Gerencial.Text = ""
                            ' The recordset is closed here because Exit Sub skips the Close below.
                            .Close()
                            Exit Sub
                        End If
                        lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        ' A cost centre the user already typed is never overwritten. The copy does
                        ' not run txt_Centro_Custo_Validating, so Cd_Ultimo_CentroCusto and
                        ' Ds_Ultimo_CentroCusto are not updated by this path.
                        If Not IsNumeric(txt_Centro_Custo.Text) Then
                            ' The code is copied only when numeric and the description only when
                            ' not DBNull, so an account without a cost centre leaves both boxes as
                            ' they were.
                            If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then
                                txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                            End If
                            If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then
                                lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                            End If
                        End If
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RS = Nothing
            Else
                ' Unlike the cost centre, an empty or non-numeric account is never reported as
                ' mandatory; the icon is simply cleared.
                lbl_Conta_Gerencial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same modal flow as the other link labels, for frm_Plano_Contas_Gerencial. The account is
    ''' validated again afterwards, which can also fill an empty cost centre box.
    ''' </summary>
    Private Sub lkb_Conta_Gerencial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Conta_Gerencial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Conta_Gerencial.Text) Then
            Codigo_Pesquisado = CLng(txt_Conta_Gerencial.Text)
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Conta_Gerencial))
        Call CentraMDIFilho_Modal(frm_Plano_Contas_Gerencial)
        If txt_Conta_Gerencial.Text = txt_DescCampo Then
            ' If the box still holds txt_DescCampo after the form closes, the error text saved
            ' before opening it is shown again.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Conta_Gerencial.Text) Then
            Dim e1 As New System.ComponentModel.CancelEventArgs
            txt_Conta_Gerencial_Validating(Me, e1)
            txt_Conta_Gerencial.Focus()
        End If
    End Sub

End Class
