' Drives a Windows Forms screen for fixed-value contract entries. The load handler binds the
' shared ADODB recordset to CnBanco, builds the contracts service and starts a blank record.
' Keyboard shortcuts then dispatch to new, save, search, print, edit, delete, cancel, table-info
' and exit actions. Localizar reads one row of SEL_CONTRATOS_GESTAO_VALORES_FIXOS by the key in
' Codigo_Pesquisado, copies its columns into the controls, ticks the month boxes and reformats the
' numeric fields. TbContratos_Gestao_Valores_Variaveis and TbPermissoes are shared by these
' methods, and both are closed and released when the form closes.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento.Contratos

Partial Public Class frm_Contratos_Gestao_Valores_Fixos
    Inherits Form

#Region " MÉTODOS PRIVADOS "

    ''' <summary>
    ''' Loads the record whose key is in Codigo_Pesquisado into the form. It exits at once when that
    ''' key is 0. The key is reset to 0 right after the query opens, so a second call without a new
    ''' value does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            ' The flag is set for the whole fill and cleared on both the success path and the
            ' Catch path, so an exception cannot leave it set.
            estaPesquisando = True

            ' Unticks every month first, because the flag checks below only ever tick. Without
            ' this, months from the previously shown record would stay ticked.
            For i As Integer = 0 To clb_Periodo.Items.Count - 1
                clb_Periodo.SetItemChecked(i, False)
            Next

            With TbContratos_Gestao_Valores_Variaveis
                ' State 1 is adStateOpen. An ADODB Recordset must be closed before it can be
                ' opened again with a new query.
                If .State = 1 Then .Close()

                Dim Strsql As String = "SELECT * " &
                                   "FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_FIXOS " &
                                   "WHERE (CD_VALOR_FIXO = " & Codigo_Pesquisado & ")"

                ' Uses the connection and client-side cursor set in the Load handler. Only the
                ' current row is read, which is the row matching CD_VALOR_FIXO.
                .Open(Strsql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0

                Strsql = String.Empty

                ' Numeric and date columns are copied only when IsNumeric or IsDate accepts them.
                ' A DBNull leaves the control with whatever text it already had.
                If IsNumeric(.Fields("CD_VALOR_FIXO").Value) Then lbl_Cod.Text = .Fields("CD_VALOR_FIXO").Value
                If IsNumeric(.Fields("CD_CONTRATO").Value) Then txt_Contrato.Text = .Fields("CD_CONTRATO").Value
                If IsNumeric(.Fields("VL_VALOR").Value) Then txt_VlUnitario.Text = .Fields("VL_VALOR").Value
                If IsNumeric(.Fields("VL_CONVERTIDO").Value) Then txtValorConvertido.Text = .Fields("VL_CONVERTIDO").Value
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("CD_SERVICO").Value) Then txt_Servico.Text = .Fields("CD_SERVICO").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("DS_COMPLEMENTO_SERVICO").Value) Then txt_Complemento_Servico.Text = .Fields("DS_COMPLEMENTO_SERVICO").Value
                If IsDate(.Fields("DT_REAJUSTE").Value) Then txt_DtLancamento.Text = .Fields("DT_REAJUSTE").Value
                If IsDate(.Fields("DT_INICIO").Value) Then txt_DtInicial.Text = .Fields("DT_INICIO").Value
                If IsDate(.Fields("DT_FIM").Value) Then txt_DtFinal.Text = .Fields("DT_FIM").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' Prefers the stored total when it is numeric and not zero. Otherwise it
                ' multiplies the unit value by the quantity, both taken from the text boxes just
                ' filled, and falls back to 0 when either is not numeric. For example, a stored
                ' total of 0 with unit 12.5 and quantity 4 gives 50.
                txtVlTotalServico.Text = If(IsNumeric(.Fields("VL_TOTAL_SERVICO").Value) AndAlso CDbl(.Fields("VL_TOTAL_SERVICO").Value) <> 0, .Fields("VL_TOTAL_SERVICO").Value, If(IsNumeric(txt_VlUnitario.Text) AndAlso IsNumeric(txt_NrQuantidade.Text), CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text), 0))

                ' Maps each month flag column to a list index, January at 0 through December at
                ' 11. This relies on clb_Periodo holding the months in that order.
                If .Fields("X_PERIODO_JANEIRO").Value = True Then clb_Periodo.SetItemChecked(0, True)
                If .Fields("X_PERIODO_FEVEREIRO").Value = True Then clb_Periodo.SetItemChecked(1, True)
                If .Fields("X_PERIODO_MARCO").Value = True Then clb_Periodo.SetItemChecked(2, True)
                If .Fields("X_PERIODO_ABRIL").Value = True Then clb_Periodo.SetItemChecked(3, True)
                If .Fields("X_PERIODO_MAIO").Value = True Then clb_Periodo.SetItemChecked(4, True)
                If .Fields("X_PERIODO_JUNHO").Value = True Then clb_Periodo.SetItemChecked(5, True)
                If .Fields("X_PERIODO_JULHO").Value = True Then clb_Periodo.SetItemChecked(6, True)
                If .Fields("X_PERIODO_AGOSTO").Value = True Then clb_Periodo.SetItemChecked(7, True)
                If .Fields("X_PERIODO_SETEMBRO").Value = True Then clb_Periodo.SetItemChecked(8, True)
                If .Fields("X_PERIODO_OUTUBRO").Value = True Then clb_Periodo.SetItemChecked(9, True)
                If .Fields("X_PERIODO_NOVEMBRO").Value = True Then clb_Periodo.SetItemChecked(10, True)
                If .Fields("X_PERIODO_DEZEMBRO").Value = True Then clb_Periodo.SetItemChecked(11, True)

                If Not IsDBNull(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                ' The seller description is shown only when both the seller code and its
                ' description are present.
                If Not IsDBNull(.Fields("CD_VENDEDOR").Value) AndAlso Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value

                If Not IsDBNull(.Fields("DS_CODIGO_AUXILIAR").Value) Then txt_Codigo_Auxiliar.Text = .Fields("DS_CODIGO_AUXILIAR").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Contrato.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("DS_SERVICO").Value) Then lbl_Servico.Text = .Fields("DS_SERVICO").Value

            End With

            ' Taken after the fill, so txt_DescCampo holds the focused control's loaded text
            ' rather than its text from before the search.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Carrega_Grid_Valores_Fixos()

            Controla_Botoes(4)
            ' Runs after every field and the computed total are set, so the loaded values are
            ' shown with numeroCasasDecimais decimals.
            Formata_Campos()

            ' Depends on txt_Contrato having been filled above, since the currency label comes
            ' from that contract's default currency.
            Label11.Text = Funcoes.BuscarDescricaoMoeda(BuscarMoedaPadrao(txt_Contrato.Text))

            frm_Principal.st_Status.Text = "Pronto."
            estaPesquisando = False
        Catch Ex As Exception
            estaPesquisando = False

            ' Passes the exception message together with the current method's name to Trata_Erros.
            ' Every handler in this form reports errors the same way.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With Comando 0, it returns if btn_Novo is disabled, and when btn_Editar is disabled it
    ''' offers to save through Gravar(False). With Comando 2, it closes the open recordset instead.
    ''' Any other value skips both steps and only resets the form.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(False)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbContratos_Gestao_Valores_Variaveis.State = 1 Then TbContratos_Gestao_Valores_Variaveis.Close()
            End If

            ' Type_Cast, the button reset and the converted-value control all run in this order on
            ' every path that reaches here.
            Type_Cast(Me)

            Controla_Botoes(1)

            ControlarUsoCampoValorConvertido()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any non-numeric text is first replaced by zero, so the CDbl and CDec conversions below
    ''' cannot fail on empty or invalid input.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 0
            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = ConverterValorCasasDecimais(numeroCasasDecimais, 0D)
            If Not IsNumeric(txtVlTotalServico.Text) Then txtVlTotalServico.Text = ConverterValorCasasDecimais(numeroCasasDecimais, 0D)
            If Not IsNumeric(txtValorConvertido.Text) Then txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, 0D)

            ' The "Standard" format adds thousands separators and two decimals under the current
            ' culture. With en-US settings, for example, 1234.5 becomes 1,234.50.
            txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "Standard")

            txt_VlUnitario.Text = ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txt_VlUnitario.Text))
            txtVlTotalServico.Text = ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txtVlTotalServico.Text))
            txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txtValorConvertido.Text))

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each recordset only if it is open, before dropping the reference, and then hands the
    ''' form to Libera_Form.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Valores_Fixos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbContratos_Gestao_Valores_Variaveis.State = 1 Then TbContratos_Gestao_Valores_Variaveis.Close()
            TbContratos_Gestao_Valores_Variaveis = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the X_Alterar field of TbPermissoes is true. A disabled btn_Editar is treated
    ''' as an unsaved record, as the prompt text says. Cancel keeps the form open, Yes saves, and No
    ''' clears the error provider, disposing the form when its MDI parent is closing.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Valores_Fixos_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(False)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                ' Closing is cancelled whenever Verifica_ErrorProvider returns True. This can
                ' happen after a Yes or a No answer as well.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut fires only without Shift, since e.Shift is compared with 0 (False). Each
    ''' branch exits after its action, so one key press runs at most one action.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Valores_Fixos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                Novo(0)

                If txt_Contrato.Enabled Then txt_Contrato.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Gravar(True)

                Exit Sub
            End If

            ' The search shortcut is ignored while btn_Pesquisar is hidden.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                If Not btn_Pesquisar.Visible Then Exit Sub

                e.Handled = False

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' Offers to save only when the record is being edited and Verifica_Localizar
                    ' accepts the current code. Declining the save clears the error provider.
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONTRATOS_GESTAO_VALORES_FIXOS", "CD_VALOR_FIXO", 0) Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(True)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Stops before opening the search form while the error provider still reports
                ' errors.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                frm_Nome = Me.Name

                ' The search form is opened before Localizar runs. Localizar then loads whatever
                ' Codigo_Pesquisado holds, and does nothing when it is 0.
                Centra_Pesquisa(frm_PesqContratos_Gestao_Valores_Fixos, "frm_Contratos_Gestao_Valores_Fixos", False, False)

                Localizar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False

                Relatorio(0)

                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False

                Alterar()

                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False

                Excluir()

                Exit Sub
            End If

            ' Focus moves to txt_Contrato before Cancelar runs, whereas the new-record shortcut
            ' moves it afterwards.
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                If txt_Contrato.Enabled Then txt_Contrato.Focus()

                Cancelar()

                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Informacao_Tabelas(Me, "TBL_CONTRATOS_GESTAO_VALORES_FIXOS", "SEL_CONTRATOS_GESTAO_VALORES_FIXOS")

                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Valores_Fixos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab.
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Valores_Fixos_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim oTabOrder As New nMivorio.TabOrder.TabOrderManager(Me)
        Dim scheme As nMivorio.TabOrder.TabOrderManager.TabScheme

        Try
            ' Tab order is assigned across rows first, before the configuration and focus helpers
            ' run.
            scheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            oTabOrder.SetTabOrder(scheme)

            ' Loads TbPermissoes first, because the closing and key handlers read its X_ALTERAR
            ' field.
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' The connection and client-side cursor location are set once here. Localizar only
            ' closes and reopens the same recordset.
            With TbContratos_Gestao_Valores_Variaveis
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The service is built with a BancoContexto resolved from the Ninject kernel.
            _contratosServico = New ContratosServico(IoC.Kernel.Get(Of BancoContexto)())

            Alinha_Header()
            ' Starts in new-record state through the same path as the new-record shortcut,
            ' including its save prompt checks.
            Novo(0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub frm_Contratos_Gestao_Valores_Fixos_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' On every activation, the converted-value box is enabled or disabled for the current
        ' contract code, and Label9 follows its state.
        txtValorConvertido.Enabled = ControlarBloqueioValorConvertidoContrato("", txt_Contrato.Text)

        Label9.Enabled = txtValorConvertido.Enabled

        ControlarUsoCampoValorConvertido()
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ' Shows the notes hint while the box has focus. The LostFocus handler below undoes it.
        ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBS.KeyPress
        ' Every character typed in the notes box is replaced by the value that Letras returns for
        ' it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
End Class
