' Event handlers for the lot form: per-field focus hints, keystroke filters, checks of typed codes
' against lookup tables, search pop-ups and the jump to the chemical characteristics detail form.
' A code field reports problems through the shared frm_Principal.ErrorProvider, and
' Verifica_ErrorProvider later reads those markers. Lookups run ad hoc SQL on the shared CnBanco
' connection through Abrir_RecordSet and copy the description into the label beside the field.
' Search buttons set the shared frm_Nome before calling Centra_Pesquisa.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Lotes
    Inherits System.Windows.Forms.Form

#Region "SubGrupo"
    ''' <summary>
    ''' Pressing the key stored in Cd_Campo_Pesq opens the sub-group search, as if the button had
    ''' been clicked; the KeyEventArgs passes as plain EventArgs.
    ''' </summary>
    Private Sub txt_SubGrupo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed sub-group code against TBL_MATERIAIS_SUBGRUPO. A miss flags the field and
    ''' cancels, so focus stays. A hit copies DS_SUBGRUPO into lbl_SubGrupo and clears the flag.
    ''' Non-numeric text clears the label and flags the field as required, but does not cancel.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try

            ' When the text equals txt_DescCampo the handler returns at once, leaving the label
            ' and the error marker as they were.
            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SubGrupo.Text) Then
                ' DoEvents lets the status bar repaint before the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                System.Windows.Forms.Application.DoEvents()

                Rst = New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count; a
                    ' server-side forward-only cursor would report -1 and break the zero check
                    ' below.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The numeric text is concatenated into the SQL as is, so a code of 12 gives
                    ' "... WHERE CD_SUBGRUPO = 12".
                    Sql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = .Fields!DS_SUBGRUPO.Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    ' Setting Rst to Nothing after closing means the catch block below skips this
                    ' recordset if a later line throws.
                    Rst = Nothing
                End With
            Else
                lbl_SubGrupo.Text = ""
                ' No e.Cancel here, so the user can leave an empty field. The error marker stays
                ' set, and the button handler's Verifica_ErrorProvider check catches it later.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Código do Sub-Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' The recordset is closed only when its State includes adStateOpen, because closing an
            ' ADO recordset that is already closed raises an error.
            If Rst IsNot Nothing AndAlso (Rst.State And ObjectStateEnum.adStateOpen) <> 0 Then Rst.Close()
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As System.Object, e As System.EventArgs) Handles btn_SubGrupo.Click
        Try

            ' frm_Nome is set to the bare form name before the search opens. Other searches on
            ' this form add a suffix to it.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Nome Tecnico"
    Private Sub txt_NomeTecnico_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NomeTecnico.GotFocus
        Call ComFocus(Me, txt_NomeTecnico, "Nome Técnico para Laudo de Análise.", 0)
    End Sub

    Private Sub txt_NomeTecnico_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NomeTecnico.LostFocus
        Call SemFocus(Me, txt_NomeTecnico, 1)
    End Sub

    Private Sub txt_NomeTecnico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NomeTecnico.KeyPress
        ' Letras is called with False, and whatever character it returns replaces the typed one.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' This handler only clears the error once text is present. The "required" error itself is
    ''' raised by btn_Detalhamento_CaracteristicasFisicas_Click.
    ''' </summary>
    Private Sub txt_NomeTecnico_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NomeTecnico.Validating
        If Trim(txt_NomeTecnico.Text) <> "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NomeTecnico, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
#End Region

#Region "Botões Caracteristicas Quimicas"
    ''' <summary>
    ''' Opens the chemical characteristics detail for the current lot. An unsaved lot is saved
    ''' first. A saved lot may be saved again after the user confirms. All outstanding field errors
    ''' must be resolved before the detail form opens. Afterwards the lot is reloaded by its code.
    ''' </summary>
    Private Sub btn_Detalhamento_CaracteristicasFisicas_Click(sender As System.Object, e As System.EventArgs) Handles btn_Detalhamento_CaracteristicasFisicas.Click
        Try

            ' A non-numeric lbl_Cod means the lot has no stored code yet. If Gravar(0) still
            ' leaves it non-numeric, the handler stops without opening anything.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' The save prompt appears only when the permission row's X_ALTERAR is True and
                ' btn_Editar is disabled. Otherwise the detail opens without saving.
                If TbPermissoes.Fields!X_ALTERAR.Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' The technical name becomes mandatory only here. This marker is added before
            ' Verifica_ErrorProvider, so an empty name blocks the detail form.
            If Trim(txt_NomeTecnico.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NomeTecnico, "Nome do Técnico para Laudo Análise é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' If any control still carries an error marker, the user gets a message and focus
            ' moves to the first flagged field instead.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Else
                Call Centra_Detalhamento(frm_Laudo_Analise_Caracteristicas_Quimicas, 0)

                ' Localizar runs after Centra_Detalhamento returns. Codigo_Pesquisado is set to
                ' the lot's code so the form reloads the same record.
                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Nr. Data de Entrada e Vencimento Suspensão de Tributos"
    Private Sub txt_DtEntrada_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEntrada.GotFocus
        Call ComFocus(Me, txt_DtEntrada, "Data de Entrada.", 0)
    End Sub

    Private Sub txt_DtEntrada_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEntrada.LostFocus
        Call SemFocus(Me, txt_DtEntrada, 1)
    End Sub

    ''' <summary>
    ''' Shared by both date fields; each typed character is replaced by what Numeros returns for its
    ''' character code.
    ''' </summary>
    Private Sub txt_DtEntrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEntrada.KeyPress, txtVencimentoSuspensaoTributos.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date is accepted. Otherwise Format_Data must return True, or the event is cancelled
    ''' and focus stays on the field.
    ''' </summary>
    Private Sub txt_DtEntrada_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrada.Validating
        Try

            If Trim(txt_DtEntrada.Text) <> "" Then
                If Not Format_Data(txt_DtEntrada, txt_DtEntrada.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as the entry date: blank passes, and text that Format_Data rejects keeps the
    ''' focus.
    ''' </summary>
    Private Sub txtVencimentoSuspensaoTributos_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtVencimentoSuspensaoTributos.Validating
        If Trim(txtVencimentoSuspensaoTributos.Text) <> "" Then
            If Not Format_Data(txtVencimentoSuspensaoTributos, txtVencimentoSuspensaoTributos.Text) Then
                e.Cancel = True
            End If
        End If
    End Sub
#End Region

#Region "Nr. Quantidade Total"
    Private Sub txt_NrQuantidade_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Informe a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, txt_NrQuantidade, 1)
    End Sub
#End Region

#Region "Nr. Quantidade de Produtos"
    Private Sub txt_NrQuantidade_Produto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrQuantidade_Produto.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Produto, "Informe de Produtos.", 0)
    End Sub

    Private Sub txt_NrQuantidade_Produto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrQuantidade_Produto.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Produto, 1)
    End Sub
#End Region

#Region "Perdas"
    ''' <summary>
    ''' One handler for the four decimal fields. NumerosD receives the key's character code plus the
    ''' text of Me.ActiveControl, not sender, and its result replaces the typed character.
    ''' </summary>
    Private Sub CamposValorDecimal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress,
                                                                                                                    txt_PesoBrutoUnitario.KeyPress,
                                                                                                                    txt_PesoLiquidoUnitario.KeyPress,
                                                                                                                    txt_NrQuantidade_Produto.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Leaving any of the four decimal fields reformats its text through FormatarValorDecimal. The
    ''' event is never cancelled here.
    ''' </summary>
    Private Sub CamposValorDecimal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating,
                                                                                                                    txt_PesoBrutoUnitario.Validating,
                                                                                                                    txt_PesoLiquidoUnitario.Validating,
                                                                                                                    txt_NrQuantidade_Produto.Validating
        FormatarValorDecimal(CType(sender, TextBox))
    End Sub
#End Region

#Region "Nr. Lote Original"
    Private Sub txt_NrLote_Original_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrLote_Original.GotFocus
        Call ComFocus(Me, txt_NrLote_Original, "Informe a Quantidade.", 0)
    End Sub

    Private Sub txt_NrLote_Original_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrLote_Original.LostFocus
        Call SemFocus(Me, txt_NrLote_Original, 1)
    End Sub

    Private Sub txt_NrLote_Original_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrLote_Original.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
#End Region

#Region "Nr. Registro"
    Private Sub txt_NrRegistro_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrRegistro.GotFocus
        Call ComFocus(Me, txt_NrRegistro, "Número de Registro no Conselho Técnico.", 0)
    End Sub

    Private Sub txt_NrRegistro_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrRegistro.LostFocus
        Call SemFocus(Me, txt_NrRegistro, 1)
    End Sub

    Private Sub txt_NrRegistro_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrRegistro.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
#End Region

#Region "Fornecedor"
    Private Sub txt_Fornecedor_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Fornecedor.GotFocus
        ' The last argument to ComFocus is 1 here, while most fields on this form pass 0.
        Call ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Fornecedor_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Fornecedor.LostFocus
        Call SemFocus(Me, txt_Fornecedor, 1)
    End Sub

    Private Sub txt_Fornecedor_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the supplier search just as btn_Fornecedor does.
    ''' </summary>
    Private Sub txt_Fornecedor_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Fornecedor_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a supplier code against SEL_FORNECEDORES and fills lbl_Fornecedor. Unlike the
    ''' sub-group and manufacturer checks, non-numeric or empty text clears both the label and the
    ''' error, so the field can stay blank.
    ''' </summary>
    Private Sub txt_Fornecedor_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try

            If txt_Fornecedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Fornecedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                System.Windows.Forms.Application.DoEvents()

                Rst = New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The text returned by Get_Filtro_Entidade_Filial(Me) is appended straight
                    ' after the WHERE condition, so it narrows the match further. The manufacturer
                    ' query below omits it.
                    Sql = "SELECT DS_ENTIDADE FROM DBO.SEL_FORNECEDORES WHERE CD_ENTIDADE = " & txt_Fornecedor.Text &
                                            Get_Filtro_Entidade_Filial(Me)
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    ' No row means the code does not exist or the appended filter excluded it.
                    ' Either way the field is flagged and focus stays.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Fornecedor.Text = .Fields!DS_ENTIDADE.Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Fornecedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            If Rst IsNot Nothing AndAlso (Rst.State And ObjectStateEnum.adStateOpen) <> 0 Then Rst.Close()
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Supplier and manufacturer both open frm_PesqEntidades with the key "frm_Fornecedor". The
    ''' suffix in frm_Nome is the only thing that differs between the two calls.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(sender As System.Object, e As System.EventArgs) Handles btn_Fornecedor.Click
        Try

            frm_Nome = Me.Name & "_Fornecedor"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Fabricante"
    Private Sub txt_Fabricante_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Fabricante.GotFocus
        Call ComFocus(Me, txt_Fabricante, "Código do Fabricante.", 1)
    End Sub

    Private Sub txt_Fabricante_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Fabricante.LostFocus
        Call SemFocus(Me, txt_Fabricante, 1)
    End Sub

    Private Sub txt_Fabricante_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fabricante.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the manufacturer search just as btn_Fabricante does.
    ''' </summary>
    Private Sub txt_Fabricante_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Fabricante.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Fabricante_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the manufacturer in the same SEL_FORNECEDORES view as the supplier, but without the
    ''' Get_Filtro_Entidade_Filial condition. Non-numeric text is flagged as required without
    ''' cancelling.
    ''' </summary>
    Private Sub txt_Fabricante_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fabricante.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try

            If txt_Fabricante.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Fabricante.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fabricante."
                System.Windows.Forms.Application.DoEvents()

                Rst = New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_ENTIDADE FROM DBO.SEL_FORNECEDORES WHERE CD_ENTIDADE = " & txt_Fabricante.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fabricante, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The first returned row supplies the description; any further rows are
                        ' ignored.
                        lbl_Fabricante.Text = .Fields!DS_ENTIDADE.Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fabricante, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Fabricante.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fabricante, "Código do Fabricante é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            If Rst IsNot Nothing AndAlso (Rst.State And ObjectStateEnum.adStateOpen) <> 0 Then Rst.Close()
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Fabricante_Click(sender As System.Object, e As System.EventArgs) Handles btn_Fabricante.Click
        Try

            ' The "_Fabricante" suffix distinguishes this request from the supplier search, which
            ' opens the same search form.
            frm_Nome = Me.Name & "_Fabricante"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Unidade"
    Private Sub txt_Unidade_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Unidade.GotFocus
        Call ComFocus(Me, txt_Unidade, "Código da Unidade.", 0)
    End Sub

    Private Sub txt_Unidade_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Unidade.LostFocus
        Call SemFocus(Me, txt_Unidade, 1)
    End Sub

    Private Sub txt_Unidade_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Unidade.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Unidade_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Unidade_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Unidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the unit code against TBL_MATERIAIS_UNIDADE. Like the supplier field, a non-numeric
    ''' or empty entry clears the label and error rather than marking the field required.
    ''' </summary>
    Private Sub txt_Unidade_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try

            If txt_Unidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Unidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
                System.Windows.Forms.Application.DoEvents()

                Rst = New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = " & txt_Unidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    ' An unknown unit code is flagged and the event cancelled. Focus stays until
                    ' the code is corrected or matches txt_DescCampo.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Nenhuma Unidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Unidade.Text = .Fields!DS_UNIDADE.Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Unidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            If Rst IsNot Nothing AndAlso (Rst.State And ObjectStateEnum.adStateOpen) <> 0 Then Rst.Close()
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Unidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Unidade.Click
        Try

            ' This search uses frm_PesqPadrao_Tres_Colunas with the key "frm_Materiais_Unidade",
            ' and frm_Nome carries the "_Unidade" suffix.
            frm_Nome = Me.Name & "_Unidade"

            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botões e Menus"
    ''' <summary>
    ''' Prints the analysis report indirectly. Busca_Descricao_Tecla turns the Cd_Imprimir key code
    ''' into a key name, and SendKeys sends it wrapped in braces. The form's print shortcut then
    ''' runs as if pressed.
    ''' </summary>
    Private Sub btn_LaudoDeAnalise_Click(sender As System.Object, e As System.EventArgs) Handles btn_LaudoDeAnalise.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the label printing form without maximizing. frm_Nome is set first, as for the other
    ''' pop-ups.
    ''' </summary>
    Private Sub btn_Etiqueta_Click(sender As Object, e As EventArgs) Handles btn_Etiqueta.Click
        frm_Nome = Me.Name
        Call Centra_Pesquisa_Sem_Maximizar(frm_Lotes_Impressao_Etiquetas)
    End Sub

    Private Sub btn_LaudoDeAnalisePreImpresso_Click(sender As System.Object, e As System.EventArgs) Handles btn_LaudoDeAnalisePreImpresso.Click
        ' The pre-printed report goes through Relatorio_PreImpresso directly, not through the
        ' print shortcut.
        Call Relatorio_PreImpresso()
    End Sub
#End Region

#Region "Código"
    Private Sub txt_Codigo_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código da Unidade.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Only what Numeros returns for the typed character code reaches txt_Codigo.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
#End Region


End Class
