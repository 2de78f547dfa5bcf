' Provides the field handlers and settings loaders for an item form. Keystrokes in numeric boxes
' are filtered through Funcoes.NumerosD or Funcoes.Numeros, focus changes go through ComFocus and
' SemFocus, and validating a rate field calls Formata_Campos. Each database lookup follows the
' same sequence: build a SQL string, point a client-side ADODB Recordset at CnBanco, open it with
' Abrir_RecordSet, read fields, then close it. The three Carrega_Configuracoes_* methods write
' company, branch and user settings into form-level variables that the grid formatting and other
' code of the form read. Every handler catches exceptions and passes the message and its own
' method name to Trata_Erros.
Imports ADODB

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The typed character's code and the active control's current text both go to
    ''' Funcoes.NumerosD, and the code it returns replaces the keystroke. The filter can therefore
    ''' take into account what is already in the box, not just the new key.
    ''' </summary>
    Private Sub txt_VlTotal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlTotal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        SemFocus(Me, ed_VlTotal, 1)
    End Sub
    ''' <summary>
    ''' The text checked here is ed_VlTotal's, not txt_VlTotal's. If it equals txt_DescCampo,
    ''' formatting is skipped.
    ''' </summary>
    Private Sub txt_VlTotal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If ed_VlTotal.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' All the rate fields in this file call the same Formata_Campos on validation, so any
            ' change to that method affects every one of them.
            Formata_Campos()
        Catch objException As System.Exception
            ' The exception is reported but not rethrown, and e.Cancel stays False, so focus still
            ' moves on after an error.
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "ICMS"
    Private Sub txt_AliquotaICMS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaICMS.GotFocus
        ' ComFocus receives the form, the control, a hint text and a final flag. The rate fields
        ' pass 0 for the flag, while txt_Conta_Contabil passes 1.
        ComFocus(Me, txt_AliquotaICMS, "Aliquota de ICMS.", 0)
    End Sub
    Private Sub txt_AliquotaICMS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaICMS.KeyPress
        ' Uses the same NumerosD filter as the other decimal fields, so all the rate boxes accept
        ' the same characters.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AliquotaICMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaICMS.LostFocus
        SemFocus(Me, txt_AliquotaICMS, 1)
    End Sub
    Private Sub txt_AliquotaICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaICMS.Validating
        Try
            If txt_AliquotaICMS.Text = txt_DescCampo Then
                Exit Sub
            End If
            Formata_Campos()
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_AliquotaICMS_ST_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaICMS_ST.GotFocus
        ComFocus(Me, txt_AliquotaICMS_ST, "Aliquota de ICMS ST.", 0)
    End Sub
    Private Sub txt_AliquotaICMS_ST_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaICMS_ST.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AliquotaICMS_ST_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaICMS_ST.LostFocus
        SemFocus(Me, txt_AliquotaICMS_ST, 1)
    End Sub
    Private Sub txt_AliquotaICMS_ST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaICMS_ST.Validating
        Try
            If txt_AliquotaICMS_ST.Text = txt_DescCampo Then
                Exit Sub
            End If
            Formata_Campos()
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub txt_AliquotaIPI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaIPI.GotFocus
        ComFocus(Me, txt_AliquotaIPI, "Aliquota de IPI.", 0)
    End Sub
    Private Sub txt_AliquotaIPI_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaIPI.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AliquotaIPI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaIPI.LostFocus
        SemFocus(Me, txt_AliquotaIPI, 1)
    End Sub
    Private Sub txt_AliquotaIPI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaIPI.Validating
        Try
            If txt_AliquotaIPI.Text = txt_DescCampo Then
                Exit Sub
            End If
            Formata_Campos()
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrReducao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducao.GotFocus
        ' This field's hint describes it as a percentage reducing the ICMS calculation base. Its
        ' handlers are otherwise identical to the rate fields above.
        ComFocus(Me, txt_PrReducao, "Percentual de Redução da Base de Calculo do ICMS.", 0)
    End Sub
    Private Sub txt_PrReducao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrReducao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrReducao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducao.LostFocus
        SemFocus(Me, txt_PrReducao, 1)
    End Sub
    Private Sub txt_PrReducao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducao.Validating
        Try
            If txt_PrReducao.Text = txt_DescCampo Then
                Exit Sub
            End If
            Formata_Campos()
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the serial-number detail window for the current item, making sure the item has been
    ''' saved first.
    ''' </summary>
    Private Sub btn_Serie_Click(sender As Object, e As EventArgs) Handles btn_Serie.Click
        Try
            ' A non-numeric lbl_ID means the item has no ID yet. gravar(0) is tried, and the check
            ' is repeated. If the label is still not numeric, the method returns, so the detail
            ' form only opens for an item with an ID.
            If IsNumeric(lbl_ID.Text) = False Then
                gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            Else
                ' An existing item is offered a save only when the permissions recordset grants
                ' X_ALTERAR and btn_Editar is disabled. Answering No still lets the detail form
                ' open.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                            gravar(0)
                        End If
                    End If
                End If
            End If

            ' This line is reached both after a save and after the user declines the save prompt.
            Centra_Detalhamento(frm_NotaFiscal_Entrada_Itens_Numero_Serie, 0)
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing the key stored in Variaveis.Cd_Campo_Pesq runs the same code as clicking the
    ''' product button. The KeyEventArgs is passed along as the click's EventArgs.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            With dgv_Detalhamento
                ' The scroll position is captured before Localizar runs and restored afterwards,
                ' so the grid returns to the same view.
                iTopRow = .FirstDisplayedScrollingRowIndex

                ' An empty grid exits here, before CurrentRow is read.
                If dgv_Detalhamento.RowCount <= 0 Then
                    Exit Sub
                End If

                ' Codigo_Pesquisado and Linha_Atual are form-level fields set before Localizar is
                ' called. The remembered row index is reused below.
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Localizar()

                .FirstDisplayedScrollingRowIndex = iTopRow
                ' Reselects the first cell of the remembered row index. If the grid now has fewer
                ' rows than that index, the access raises and the Catch reports it.
                dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            End With
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the current company's settings row and turns two boolean columns into 1/0 integers in
    ''' shared variables.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try

            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            Dim dba_Pesquisa As New Recordset
            Dim SQLStatement As String = ""

            With dba_Pesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQLStatement = "SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO, X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, dba_Pesquisa, SQLStatement)
            SQLStatement = String.Empty

            ' No RecordCount check comes before this read. If Codigo_Empresa has no row, the field
            ' access raises and control jumps to the Catch, leaving both flags unchanged.
            If dba_Pesquisa.Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                Usa_Controle_por_Almoxarifado = 1
            Else
                Usa_Controle_por_Almoxarifado = 0
            End If

            If dba_Pesquisa.Fields("X_NATUREZA_ESTOQUE_USUARIO").Value = True Then
                Usa_Controle_Natureza_Estoque = 1
            Else
                Usa_Controle_Natureza_Estoque = 0
            End If


            dba_Pesquisa.Close()
            dba_Pesquisa = Nothing

        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the branch's decimal precision and default warehouse, then applies the precision to
    ''' the grid columns.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Codigo_Filial As Long
            ' The branch code comes from txt_Filial on frm_NotaFiscal_Entrada. If it does not
            ' parse as a Long, the method returns early and all previous decimal and warehouse
            ' values stay as they were.
            If Not Long.TryParse(frm_NotaFiscal_Entrada.txt_Filial.Text, Codigo_Filial) Then
                Exit Sub
            End If

            Dim dba_Pesquisa As New Recordset
            Dim SQLStatement As String = ""

            With dba_Pesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Codigo_Filial is formatted with InvariantCulture so the number enters the SQL
            ' without culture-specific separators.
            SQLStatement = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA, NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Codigo_Filial.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND CD_EMPRESA = " & Codigo_Empresa

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, dba_Pesquisa, SQLStatement)
            SQLStatement = String.Empty

            ' When a row is found, each decimal count is overwritten only if its column is
            ' numeric, so a null column keeps the earlier value. When no row is found, both counts
            ' are forced to 2.
            If dba_Pesquisa.RecordCount > 0 Then
                If IsNumeric(dba_Pesquisa.Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value) Then
                    Numero_Casas_Decimais_Quantidade = dba_Pesquisa.Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value
                End If

                If IsNumeric(dba_Pesquisa.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = dba_Pesquisa.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value
                End If
            Else
                Numero_Casas_Decimais_Quantidade = 2
                Numero_Casas_Decimais_Vl_Unitario = 2
            End If

            If Numero_Casas_Decimais_Quantidade > 0 Then
                ' Builds a standard numeric format string from the count. For example, 3 gives
                ' "n3", which displays 1234.5 as 1,234.500 with the current culture's separators.
                ' A count of 0 or less leaves the column's existing format.
                dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
            End If

            If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
            End If

            ' The default warehouse is taken only when a row exists and its code is numeric. The
            ' description is read from the same row without its own check.
            If dba_Pesquisa.RecordCount > 0 AndAlso IsNumeric(dba_Pesquisa.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                Cod_Almoxarifado_Padrao = dba_Pesquisa.Fields("CD_ALMOXARIFADO_PADRAO").Value
                Ds_Almoxarifado_Padrao = dba_Pesquisa.Fields("DS_ALMOXARIFADO_PADRAO").Value
            End If

            dba_Pesquisa.Close()
            dba_Pesquisa = Nothing
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Status text here goes to frm_Principal, not to this form's st_Status as in the other two
    ''' loaders.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            Dim dba_Pesquisa As New Recordset
            Dim SQLStatement As String = ""

            With dba_Pesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQLStatement = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_REQUISICAO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, dba_Pesquisa, SQLStatement)
            SQLStatement = String.Empty

            ' When Codigo_Usuario has no row, X_Permitir_Usuario_Almoxarifado keeps whatever value
            ' it already had.
            If dba_Pesquisa.RecordCount <> 0 Then
                X_Permitir_Usuario_Almoxarifado = dba_Pesquisa.Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value
            End If

            dba_Pesquisa.Close()
            dba_Pesquisa = Nothing

        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.GotFocus
        ComFocus(Me, txt_Conta_Contabil, "Código da Conta Contábil para Crédito.", 1)
    End Sub
    Private Sub txt_Conta_Contabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.LostFocus
        SemFocus(Me, txt_Conta_Contabil, 1)
    End Sub
    Private Sub txt_Conta_Contabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Conta_Contabil_Click(sender, e)
            End If
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Contabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress
        ' Uses Funcoes.Numeros, which receives only the key code, unlike the NumerosD filter that
        ' also sees the field's current text.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Validation runs in this order: empty text, then the txt_DescCampo sentinel, then a numeric
    ''' lookup. Only the failed lookup sets e.Cancel.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil.Validating
        Try
            If txt_Conta_Contabil.Text = "" Then
                ' An empty code shows the error and clears the description. e.Cancel is not set,
                ' so the user can still leave the field.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Código da Conta Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Conta_Contabil.Text = ""
                Exit Sub
            End If

            If txt_Conta_Contabil.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Contabil.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                Application.DoEvents()

                Dim dba_Pesquisa As New Recordset
                Dim SQLStatement As String
                With dba_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Only accounts with X_TIPO = 0 and X_ATIVO = 1 pass here.
                ' Busca_Descricao_Conta_Ctb filters by code and company only, so it can show a
                ' description for an account that this validation rejects.
                SQLStatement = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Contabil.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND (X_TIPO = 0) AND (X_ATIVO = 1)"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, dba_Pesquisa, SQLStatement)
                SQLStatement = String.Empty

                If dba_Pesquisa.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the box until a valid account code is entered.
                    e.Cancel = True
                Else
                    lbl_Conta_Contabil.Text = dba_Pesquisa.Fields("DS_CONTA").Value
                    ' On success, the description is filled and Provider_Erro is called with an
                    ' empty message for the same control.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                End If

                dba_Pesquisa.Close()
                dba_Pesquisa = Nothing
            Else
                ' Non-numeric text that is neither empty nor the sentinel clears the description
                ' and passes an empty message, without cancelling.
                lbl_Conta_Contabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Contabil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Contabil.Click
        Try
            ' frm_Nome is set before the search opens. The history button sets the same variable
            ' to Me.Name & "_Historicos", so the value distinguishes which field the search
            ' serves.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the account description without validating. Non-numeric text leaves
    ''' lbl_Conta_Contabil untouched, whereas the Validating handler clears it.
    ''' </summary>
    Private Sub Busca_Descricao_Conta_Ctb()
        Try
            If IsNumeric(txt_Conta_Contabil.Text) Then
                Dim dba_Pesquisa As New Recordset
                Dim SQLStatement As String
                With dba_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                SQLStatement = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Contabil.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, dba_Pesquisa, SQLStatement)
                SQLStatement = String.Empty
                ' A missing account blanks the label instead of raising an error.
                If dba_Pesquisa.RecordCount > 0 Then
                    lbl_Conta_Contabil.Text = dba_Pesquisa.Fields("DS_CONTA").Value
                Else
                    lbl_Conta_Contabil.Text = ""
                End If

                dba_Pesquisa.Close()
                dba_Pesquisa = Nothing
            End If
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the history description by code, restricted to X_ATIVO = 1 and with no company
    ''' filter. Non-numeric text leaves lbl_Historico unchanged.
    ''' </summary>
    Private Sub Busca_Descricao_Historico_Ctb()
        Try
            If IsNumeric(txt_Historico.Text) Then
                Dim dba_Pesquisa As New Recordset
                Dim SQLStatement As String = ""
                With dba_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                SQLStatement = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, dba_Pesquisa, SQLStatement)
                SQLStatement = String.Empty
                If dba_Pesquisa.RecordCount > 0 Then
                    lbl_Historico.Text = dba_Pesquisa.Fields("DS_HISTORICO").Value
                Else
                    lbl_Historico.Text = ""
                End If

                dba_Pesquisa.Close()
                dba_Pesquisa = Nothing
            End If
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico.Click
        Try
            ' The "_Historicos" suffix keeps this search's frm_Nome value different from the
            ' account search's. The generic frm_PesqPadrao receives "frm_Contabil_Historicos" as
            ' its argument.
            frm_Nome = Me.Name & "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus
        ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub
    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub
    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            ' Mirrors the account field: the search key opens the history lookup just as the
            ' button does.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Historico_Click(sender, e)
            End If
        Catch objException As System.Exception
            Trata_Erros(objException.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        ' Codes are filtered with Funcoes.Numeros, the same filter used for txt_Conta_Contabil.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
