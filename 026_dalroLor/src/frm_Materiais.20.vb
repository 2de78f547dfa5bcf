' Handles the input events of the materials form for its tax and classification fields: the
' entity, CEST, classification and accounting-account lookups, the numeric quantity and rate
' boxes, and buttons that open detail forms. A lookup field follows one path. On Validating, a
' numeric entry is queried through an ADODB recordset on CnBanco, its description goes into the
' matching label, and the ErrorProvider of frm_Principal shows or clears a message. A non-empty,
' non-numeric entry opens a search form instead, as do the field's button and the Cd_Campo_Pesq
' key. The handlers share module-level state with the search and detail forms: frm_Nome is set
' before each search opens, and Codigo_Pesquisado and SelecionouRegistroPesquisa are read
' afterwards. Errors in most handlers go to Trata_Erros with the handler's name appended.
Imports System.Data.SqlClient
Imports Mivorio.Financas
Imports Mivorio.Praticagem
Imports System.Math
Imports Mivorio.Modulo_NF_Saida.Emissao_NFs.NFEntrada.Global_NFEntrada
Imports Mivorio.Modulo_NF_Saida.Emissao_NFs
Imports Mivorio.Universal
Imports System.Reflection


Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the property-indicator entity. A number is looked up as either an entity code or a
    ''' CPF/CNPJ, other text opens the entity search, and empty text clears the description and
    ''' error icon.
    ''' </summary>
    Private Sub txt_Entidade_Indicador_Propriedade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade_Indicador_Propriedade.Validating
        Try
            ' When the text equals txt_DescCampo the handler exits at once, so no query, error
            ' icon or search is triggered.
            If Me.txt_Entidade_Indicador_Propriedade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Entidade_Indicador_Propriedade.Text) Then

                ' The status text is set and DoEvents pumps the message queue so the status bar
                ' repaints before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()

                Dim rs = New ADODB.Recordset
                With rs
                    Dim sSQL As String
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count, and the
                    ' found/not-found test below depends on that count.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The typed number is matched both as CD_ENTIDADE and against the CPF/CNPJ
                    ' passed through LIMPAR_CNPJ_ALFANUMERICO. Typing 123 therefore finds entity
                    ' 123, or an entity whose cleaned document equals '123'.
                    sSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS " &
                           "FROM DBO.SEL_ENTIDADES " &
                           "WHERE (CD_ENTIDADE = " & Me.txt_Entidade_Indicador_Propriedade.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & Me.txt_Entidade_Indicador_Propriedade.Text & "') "

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, rs, sSQL)
                    ' sSQL is cleared once the recordset is open, since the query text is not used
                    ' again.
                    sSQL = String.Empty

                    ' With no row, the error icon is shown and e.Cancel keeps focus in the box, so
                    ' an unknown entity cannot be left in the field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade_Indicador_Propriedade, "Nenhuma Entidade com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The first row's code replaces the typed text, so a CPF/CNPJ typed here
                        ' ends up as the entity code, and the label shows the entity's name.
                        Me.txt_Entidade_Indicador_Propriedade.Text = .Fields("CD_ENTIDADE").Value
                        Me.lbl_Entidade_Indicador_Propriedade.Text = .Fields("DS_ENTIDADE").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade_Indicador_Propriedade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and released on both branches before the With block
                    ' ends.
                    .Close()
                    rs = Nothing
                End With

            Else
                ' Non-numeric text is treated as a search request, using the same frm_Nome key
                ' that the button handler sets before opening the entity search.
                If Me.txt_Entidade_Indicador_Propriedade.Text <> "" Then
                    frm_Nome = Me.Name & "_IndicadorPropriedade"
                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Materiais")

                    ' If the box still holds non-numeric text after Centra_Pesquisa returns, the
                    ' text and label are cleared so no free text remains as an entity.
                    If Not IsNumeric(Me.txt_Entidade_Indicador_Propriedade.Text) Then
                        Me.txt_Entidade_Indicador_Propriedade.Text = ""
                        Me.lbl_Entidade_Indicador_Propriedade.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade_Indicador_Propriedade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' Empty text is accepted without cancelling, so the entity is optional; only
                    ' the stale label and error icon are removed.
                    Me.lbl_Entidade_Indicador_Propriedade.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade_Indicador_Propriedade, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            ' The handler's name, obtained through reflection, is appended to the message before
            ' it goes to Trata_Erros together with the form name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entity search with the same frm_Nome key as the Validating path, so both routes
    ''' open it in the same context.
    ''' </summary>
    Private Sub btn_Entidade_Indicador_Propriedade_Click(sender As Object, e As EventArgs) Handles btn_Entidade_Indicador_Propriedade.Click
        Try
            frm_Nome = Me.Name & "_IndicadorPropriedade"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Materiais")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Cest_GotFocus(sender As Object, e As EventArgs) Handles txt_Cest.GotFocus
        ' ComFocus receives the field's description text on entry and SemFocus the same box on
        ' exit; this pairing repeats for every field below.
        Call ComFocus(Me, Me.txt_Cest, "Código Especificador da Substituição Tributária.", 1)
    End Sub

    Private Sub txt_Cest_LostFocus(sender As Object, e As EventArgs) Handles txt_Cest.LostFocus
        Call SemFocus(Me, Me.txt_Cest, 1)
    End Sub

    Private Sub txt_Cest_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cest.KeyPress
        ' Each key is replaced by whatever Letras returns for it, so that function decides which
        ' characters reach the box.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cest_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cest.KeyDown
        ' ###############################################################################################
        ' OBJETIVO: CAPTURAR EVENTO KEYDOWN DO CAMPO ESPECIFICADO.                                      #
        ' ###############################################################################################
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the button's click handler directly,
            ' passing the KeyEventArgs as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Cest_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Cest_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cest.Validating
        ' ###############################################################################################
        ' OBJETIVO: PESQUISAR O CÓDIGO ESPECIFICADOR DA SUBSTITUIÇÃO TRIBUTÁRIA (Cest)                  #
        ' ###############################################################################################
        Try
            If Me.txt_Cest.Text = txt_DescCampo Then Exit Sub

            ' Follows the same flow as the entity field, except that an unknown CEST only shows
            ' the error icon without e.Cancel, so focus may leave with a code that was not found.
            If IsNumeric(Me.txt_Cest.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando CEST."
                Application.DoEvents()

                Dim rs = New ADODB.Recordset
                With rs
                    Dim sSQL As String
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' ### VERIFICA SE O CÓDIGO DO CEST JÁ EXISTE NA TABELA DE CEST's ###
                    sSQL = "SELECT * " &
                           "FROM DBO.SEL_MATERIAIS_CEST " &
                           "WHERE (CD_CEST = '" & Replace(Me.txt_Cest.Text, "'", "''") & "')"

                    ' The query built above compares CD_CEST as quoted text with any single quote
                    ' doubled, while the entity code is compared as a bare number.
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, rs, sSQL)
                    sSQL = String.Empty

                    If .RecordCount > 0 Then
                        Me.txt_Cest.Text = .Fields("CD_CEST").Value
                        ' The label is filled from the DS_NCM column of the CEST view.
                        Me.lbl_Cest.Text = .Fields("DS_NCM").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cest, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cest, "Nenhum CEST com este Código", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rs = Nothing
                End With
            Else
                ' Non-numeric text opens the three-column search under the _CEST key, and the
                ' field is cleared afterwards if it is still non-numeric.
                If Me.txt_Cest.Text <> "" Then
                    frm_Nome = Me.Name & "_CEST"
                    Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais")

                    If Not IsNumeric(Me.txt_Cest.Text) Then
                        Me.txt_Cest.Text = ""
                        Me.lbl_Cest.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cest, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Me.lbl_Cest.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cest, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cest_Click(sender As Object, e As EventArgs) Handles btn_Cest.Click
        Try
            ' Uses the same key as the Validating path, so the button and typed text open the CEST
            ' search alike.
            frm_Nome = Me.Name & "_CEST"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_IndPropriedade_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_IndPropriedade.SelectedIndexChanged
        ' Index 0 disables the entity box and its button, and any other index enables them; in
        ' both cases the text and label are left as they are.
        Select Case Me.cmb_IndPropriedade.SelectedIndex
            Case 0
                Me.txt_Entidade_Indicador_Propriedade.Enabled = False
                Me.btn_Entidade_Indicador_Propriedade.Enabled = False
            Case Else
                Me.txt_Entidade_Indicador_Propriedade.Enabled = True
                Me.btn_Entidade_Indicador_Propriedade.Enabled = True
        End Select
    End Sub

    Private Sub txt_PIS_Qtde_GotFocus(sender As Object, e As EventArgs) Handles txt_PIS_Qtde.GotFocus
        Call ComFocus(Me, Me.txt_PIS_Qtde, "Alíquota PIS por Quantidade.", 0)
    End Sub

    Private Sub txt_PIS_Qtde_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PIS_Qtde.KeyPress
        ' NumerosD receives the key code and the box's current text, so its decision can depend on
        ' what is already typed; the code it returns replaces the key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PIS_Qtde_LostFocus(sender As Object, e As EventArgs) Handles txt_PIS_Qtde.LostFocus
        Call SemFocus(Me, Me.txt_PIS_Qtde, 1)
    End Sub

    Private Sub txt_PIS_Qtde_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PIS_Qtde.Validating
        Try
            ' Formata_Campos runs on every validation except when the text equals txt_DescCampo.
            ' The COFINS, IPI, unit quantity and conversion factor boxes repeat this pattern.
            If Me.txt_PIS_Qtde.Text = txt_DescCampo Then Exit Sub

            ' ### FORMATA CAMPOS DATAGRID VIEW ###
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_COFINS_Qtde_GotFocus(sender As Object, e As EventArgs) Handles txt_COFINS_Qtde.GotFocus
        Call ComFocus(Me, Me.txt_COFINS_Qtde, "Alíquota COFINS por Quantidade.", 0)
    End Sub

    Private Sub txt_COFINS_Qtde_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_COFINS_Qtde.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_COFINS_Qtde_LostFocus(sender As Object, e As EventArgs) Handles txt_COFINS_Qtde.LostFocus
        Call SemFocus(Me, Me.txt_COFINS_Qtde, 1)
    End Sub

    Private Sub txt_COFINS_Qtde_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_COFINS_Qtde.Validating
        Try
            If Me.txt_COFINS_Qtde.Text = txt_DescCampo Then Exit Sub

            ' ### FORMATA CAMPOS DATAGRID VIEW ###
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_IPI_Qtde_GotFocus(sender As Object, e As EventArgs) Handles txt_IPI_Qtde.GotFocus
        Call ComFocus(Me, Me.txt_IPI_Qtde, "Alíquota IPI por Quantidade.", 0)
    End Sub

    Private Sub txt_IPI_Qtde_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_IPI_Qtde.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_IPI_Qtde_LostFocus(sender As Object, e As EventArgs) Handles txt_IPI_Qtde.LostFocus
        Call SemFocus(Me, Me.txt_IPI_Qtde, 1)
    End Sub

    Private Sub txt_IPI_Qtde_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_IPI_Qtde.Validating
        Try
            If Me.txt_IPI_Qtde.Text = txt_DescCampo Then Exit Sub

            ' ### FORMATA CAMPOS DATAGRID VIEW ###
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Qtde_Unitario_GotFocus(sender As Object, e As EventArgs) Handles txt_Qtde_Unitario.GotFocus
        Call ComFocus(Me, Me.txt_Qtde_Unitario, "Quantidade Unitária.", 0)
    End Sub

    Private Sub txt_Qtde_Unitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Qtde_Unitario.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Qtde_Unitario_LostFocus(sender As Object, e As EventArgs) Handles txt_Qtde_Unitario.LostFocus
        Call SemFocus(Me, Me.txt_Qtde_Unitario, 1)
    End Sub

    Private Sub txt_Qtde_Unitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Qtde_Unitario.Validating
        Try
            If Me.txt_Qtde_Unitario.Text = txt_DescCampo Then Exit Sub

            ' ### FORMATA CAMPOS DATAGRID VIEW ###
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_SitTributaria_PIS_COFINS_Saida_GotFocus(sender As Object, e As EventArgs) Handles txtSitTributariaPISSaida.GotFocus
        Call ComFocus(Me, Me.txtSitTributariaPISSaida, "Código da Situação Tributária PIS/COFINS.", 0)
    End Sub

    Private Sub txt_SitTributaria_PIS_COFINS_Saida_LostFocus(sender As Object, e As EventArgs) Handles txtSitTributariaPISSaida.LostFocus
        Call SemFocus(Me, Me.txtSitTributariaPISSaida, 1)
    End Sub

    Private Sub txt_SitTributaria_PIS_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSitTributariaPISSaida.KeyDown
        ' ###############################################################################################
        ' OBJETIVO: CAPTURAR EVENTO KEYDOWN DO CAMPO ESPECIFICADO.                                      #
        ' ###############################################################################################
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_SitTributaria_PIS_Saida_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_SitTributaria_COFINS_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSitTributariaCOFINSSaida.KeyDown
        ' ###############################################################################################
        ' OBJETIVO: CAPTURAR EVENTO KEYDOWN DO CAMPO ESPECIFICADO.                                      #
        ' ###############################################################################################
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_SitTributaria_COFINS_Saida_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_SitTributaria_PIS_COFINS_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSitTributariaPISSaida.KeyPress
        ' Numeros takes only the key code, unlike NumerosD, so the box's current text plays no
        ' part in the filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub DIFALFCPPorEstadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles btn_DIFAL_Estado.Click
        ' AndAlso stops before Busca_Count when the code is not numeric, so the count query runs
        ' only for a numeric code. The DIFAL/FCP form opens only when TBL_MATERIAIS already holds
        ' that material.
        If IsNumeric(Me.txt_Codigo.Text) AndAlso Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Codigo.Text) > 0 Then
            Call Centra_Detalhamento(frm_Materiais_Aliquota_DIFAL_FCP, 3)
        End If
    End Sub

    Private Sub btn_AL_ICMS_Empresa_Filial_Click(sender As Object, e As EventArgs) Handles btn_AL_ICMS_Empresa_Filial.Click
        If IsNumeric(Me.txt_Codigo.Text) AndAlso Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Codigo.Text) > 0 Then
            ' frm_Nome is set to this form's name before the ICMS-by-branch form opens; the DIFAL
            ' button does not set it.
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Materiais_ICMS_Empresa_Filial, 3)
        End If
    End Sub

    Private Sub txt_FatorConversaoUnidadeTributavel_GotFocus(sender As Object, e As EventArgs) Handles txt_FatorConversaoUnidadeTributavel.GotFocus
        Call ComFocus(Me, Me.txt_FatorConversaoUnidadeTributavel, "Fator Conversão Unidade Tributável.", 0)
    End Sub

    Private Sub txt_FatorConversaoUnidadeTributavel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FatorConversaoUnidadeTributavel.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_FatorConversaoUnidadeTributavel_LostFocus(sender As Object, e As EventArgs) Handles txt_FatorConversaoUnidadeTributavel.LostFocus
        Call SemFocus(Me, Me.txt_FatorConversaoUnidadeTributavel, 1)
    End Sub

    Private Sub txt_FatorConversaoUnidadeTributavel_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FatorConversaoUnidadeTributavel.Validating
        Try
            If Me.txt_FatorConversaoUnidadeTributavel.Text = txt_DescCampo Then Exit Sub

            ' ### FORMATA CAMPOS DATAGRID VIEW ###
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Quantidade_Selos_GotFocus(sender As Object, e As EventArgs) Handles txt_Quantidade_Selos.GotFocus
        Call ComFocus(Me, Me.txt_Quantidade_Selos, "Quantidade de Selos.", 0)
    End Sub

    Private Sub txt_Quantidade_Selos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Quantidade_Selos.KeyPress
        ' Uses the integer-only key filter for the seal count, as the PIS situation box does.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Quantidade_Selos_LostFocus(sender As Object, e As EventArgs) Handles txt_Quantidade_Selos.LostFocus
        Call SemFocus(Me, Me.txt_Quantidade_Selos, 1)
    End Sub

    Private Sub txt_Quantidade_Selos_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Quantidade_Selos.Validating
        Try
            ' OrElse tests for empty text before CInt runs, so an empty box is flagged without a
            ' conversion. Text that CInt cannot convert throws and goes to Trata_Erros.
            If Me.txt_Quantidade_Selos.Text = "" OrElse CInt(Me.txt_Quantidade_Selos.Text) < 0 Then
                ' An invalid count only gets the error icon, and e.Cancel is not set. For example,
                ' 0 or 5 passes and reaches Formata_Campos, while -1 is flagged and skips it.
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Quantidade_Selos, "Quantidade de Selos Inválida", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Quantidade_Selos, "", ErrorIconAlignment.MiddleLeft)
                Formata_Campos()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnCustosAgregados_Click(sender As Object, e As EventArgs) Handles btnCustosAgregados.Click
        Try
            ' Only a numeric code is required here; unlike the DIFAL and ICMS buttons, nothing
            ' checks that the material exists in TBL_MATERIAIS.
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
            Call Centra_Detalhamento(frm_Ordem_Producao_Custos_Agregados_Ficha_Tecnica, 3)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnContaContabilDespesa_Click(sender As Object, e As EventArgs) Handles btnContaContabilDespesa.Click
        ' Opens the chart-of-accounts search; SelecionouRegistroPesquisa is then read to tell
        ' whether a row was picked.
        Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas)

        If SelecionouRegistroPesquisa Then
            ' The flag is reset before the data is fetched, so a later search that ends without a
            ' pick does not reuse this selection.
            SelecionouRegistroPesquisa = False
            Call BuscarDadosContaContabil(txtContaContabilDespesa, lblContaContabilDespesa)
        End If
    End Sub

    Private Sub btnContaContabilReceita_Click(sender As Object, e As EventArgs) Handles btnContaContabilReceita.Click
        Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas)

        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            Call BuscarDadosContaContabil(txtContaContabilReceita, lblContaContabilReceita)
        End If
    End Sub

    ''' <summary>
    ''' Shared by both account buttons. Fills the given code box and label from
    ''' TBL_CONTABIL_PLANO_CONTAS, keyed by the global Codigo_Pesquisado, with DS_CONTA as the name
    ''' and CD_CONTA as the code.
    ''' </summary>
    Private Sub BuscarDadosContaContabil(ByRef campoCodigo As TextBox, ByRef campoNome As Label)
        BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_CONTABIL_PLANO_CONTAS", campoNome, campoCodigo, "DS_CONTA", "CD_CONTA", "", True)
    End Sub

    Private Sub txtContaContabilDespesa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaContabilDespesa.Validating
        ' Typing an account code refreshes only the label; no error icon or cancel is used, so any
        ' text can stay in the box.
        lblContaContabilDespesa.Text = BuscarNomeContaContabil(txtContaContabilDespesa.Text)
    End Sub

    Private Sub txtContaContabilReceita_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaContabilReceita.Validating
        lblContaContabilReceita.Text = BuscarNomeContaContabil(txtContaContabilReceita.Text)
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' frm_Nome gets the literal CHAMOU_CADASTRO and frm_Chamou this form's name before the
        ' classification register opens as an MDI child of frm_Principal.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        ' Codigo_Pesquisado is set only for a numeric classification; otherwise it keeps whatever
        ' value it already had.
        If IsNumeric(txt_Classificacao_item.Text) Then Codigo_Pesquisado = txt_Classificacao_item.Text
        Call CentraMDIFilho(frm_Principal, frm_Materiais_Classificacao_Item, 3)
    End Sub

    Private Sub btn_Classificacao_item_Click(sender As Object, e As EventArgs) Handles btn_Classificacao_item.Click
        Try
            frm_Nome = Me.Name & "_Classificacao_Item"
            ' Unlike the CEST and entity buttons, this call passes no form name to
            ' Centra_Pesquisa.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Classificacao_item_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao_item.Validating
        Try
            If txt_Classificacao_item.Text = txt_DescCampo Then Exit Sub

            ' The numeric code is concatenated directly as CD_CLASSIFICACAO. A missing row shows
            ' the error and sets e.Cancel, as the entity field does.
            If IsNumeric(Me.txt_Classificacao_item.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação do Item."
                Application.DoEvents()

                Dim rs = New ADODB.Recordset
                With rs
                    Dim sSQL As String
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSQL = "SELECT DS_CLASSIFICACAO_ITEM FROM DBO.TBL_MATERIAIS_CLASSIFICACAO_ITEM WHERE CD_CLASSIFICACAO = " + txt_Classificacao_item.Text

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, rs, sSQL)
                    sSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Classificacao_item, "Nenhuma classificação com este código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Classificacao_item.Text = .Fields("DS_CLASSIFICACAO_ITEM").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Classificacao_item, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rs = Nothing
                End With
            Else
                ' Any non-numeric text, empty or not, only clears the label and error icon; no
                ' search opens and the typed text stays in the box.
                lbl_Classificacao_item.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Classificacao_item, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Classificacao_item_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles txt_Classificacao_item.PreviewKeyDown
    End Sub
End Class
