' Loads, resets and formats one received-cheque record on the form, and turns the configured
' function keys into record commands. Localizar reads the record whose key is in Codigo_Pesquisado
' from the SEL_FINANCEIRO_CHEQUES_RECEBIDOS view into TbChequeRecebidos and copies its columns
' into the controls. It then sets the button state and calls Formata_Campos. Novo clears the form
' for a new entry and can offer to save first. The toolbar buttons send their command key, so
' clicks and keystrokes both go through the KeyDown handler. Progress is shown on frm_Principal's
' status bar, with Application.DoEvents so the text repaints during the work.
Imports System.Drawing.Printing
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Financeiro_Cheques_Recebidos
    Inherits Form

    ''' <summary>
    ''' Fills the form from the record chosen by a search, which leaves its key in
    ''' Codigo_Pesquisado, and ends by switching the buttons to the state used after a successful
    ''' load.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A key of zero means no record was chosen, so the form is left untouched.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbChequeRecebidos

                ' ADO raises an error when Open is called on a recordset that is already open, so
                ' any earlier result is closed first.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                Loading_Principal(True)

                Dim sSQL As String = "SELECT * FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"
                .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The key is cleared right after the query so that a later call with no new search
                ' stops at the zero check instead of reloading this record.
                Codigo_Pesquisado = 0
                sSQL = String.Empty

                ' Each column is copied only if it passes its IsNumeric, IsDate or DBNull check. A
                ' column that fails keeps whatever text the control already had.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then txt_Codigo.Text = TbChequeRecebidos.Fields("CD_LANCAMENTO").Value
                    If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then lbl_Cod.Text = .Fields("CD_LANCAMENTO").Value
                    If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                    If IsNumeric(.Fields("CD_CLIENTE").Value) Then txt_Entidade.Text = .Fields("CD_CLIENTE").Value
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    If IsNumeric(.Fields("CD_BACEN").Value) Then txt_Bacen.Text = .Fields("CD_BACEN").Value
                    If IsNumeric(.Fields("CD_PRACA").Value) Then txt_Praca.Text = .Fields("CD_PRACA").Value
                    If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                    If IsNumeric(.Fields("CD_CONTA_CORRENTE").Value) Then txt_Conta_Corrente_Transferencia.Text = .Fields("CD_CONTA_CORRENTE").Value
                    If IsNumeric(.Fields("NR_NOTA_FISCAL").Value) Then txt_Nota_Fiscal.Text = .Fields("NR_NOTA_FISCAL").Value

                    If IsNumeric(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                        txt_NFVenda.Text = .Fields("CD_NOTA_FATURAMENTO").Value

                        ' This label is set only when CD_NOTA_FATURAMENTO is numeric. For example,
                        ' document 1234 shows "Nota Fiscal Nr.: 0001234", and a null document
                        ' shows seven zeros.
                        If Not IsDBNull(.Fields("NR_DOCUMENTO_FATURAMENTO").Value) Then lbl_NFVenda.Text = "Nota Fiscal Nr.: " & Format(CDbl(.Fields("NR_DOCUMENTO_FATURAMENTO").Value), "0000000") Else lbl_NFVenda.Text = "Nota Fiscal Nr.: 0000000"
                    End If

                    If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                    If Not IsDBNull(.Fields("DS_EMISSOR_CHEQUE").Value) Then txt_Emissor.Text = .Fields("DS_EMISSOR_CHEQUE").Value
                    If Not IsDBNull(.Fields("NR_AGENCIA").Value) Then txt_NrAgencia.Text = .Fields("NR_AGENCIA").Value
                    If Not IsDBNull(.Fields("NR_AGENCIA_DV").Value) Then txt_NrAgencia_DV.Text = .Fields("NR_AGENCIA_DV").Value
                    If Not IsDBNull(.Fields("NR_CONTACORRENTE").Value) Then txt_NrConta.Text = .Fields("NR_CONTACORRENTE").Value
                    If Not IsDBNull(.Fields("NR_CONTACORRENTE_DV").Value) Then txt_NrConta_DV.Text = .Fields("NR_CONTACORRENTE_DV").Value
                    If Not IsDBNull(.Fields("NR_CPFCNPJ_EMISSOR").Value) Then txt_NrCNPJ.Text = .Fields("NR_CPFCNPJ_EMISSOR").Value

                    If IsDate(.Fields("DT_EMISSAO").Value) Then txt_DtLancamento.Text = .Fields("DT_EMISSAO").Value
                    If IsDate(.Fields("DT_BOMPARA").Value) Then txt_DtBomPara.Text = .Fields("DT_BOMPARA").Value
                    If IsDate(.Fields("DT_BAIXA").Value) Then txt_DtBaixa.Text = .Fields("DT_BAIXA").Value
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    If IsNumeric(.Fields("VL_CHEQUE").Value) Then txt_VlCheque.Text = .Fields("VL_CHEQUE").Value
                    If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then txt_Documento.Text = .Fields("NR_DOCUMENTO").Value

                    ' The stored flag is used directly as the list index, so 0 selects the first
                    ' item and 1 the second. A null here makes Convert.ToInt32 throw, and the
                    ' Catch block then reports it.
                    cmb_Baixado.SelectedIndex = Convert.ToInt32(.Fields("X_BAIXADO").Value)
                    cmb_Movimenta_Credito.SelectedIndex = Convert.ToInt32(.Fields("X_LIMITE_CREDITO").Value)

                    ' Uses the amount text as it was loaded, before Formata_Campos reformats it
                    ' further down.
                    lbl_ValorExtenso.Text = NumeroToExtenso(txt_VlCheque.Text)

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then lbl_Entidade.Text = .Fields("DS_CLIENTE").Value
                    If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                    ' Only DS_BACEN is tested, but NR_BANCO is also joined into the label as
                    ' "number - name".
                    If Not IsDBNull(.Fields("DS_BACEN").Value) Then lbl_Bacen.Text = .Fields("NR_BANCO").Value & " - " & .Fields("DS_BACEN").Value
                    If Not IsDBNull(.Fields("DS_PRACA").Value) Then lbl_Praca.Text = .Fields("DS_PRACA").Value
                    If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                    If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    If Not IsDBNull(.Fields("DS_CONTA_CORRENTE").Value) Then lbl_Conta_Corrente_Transferencia.Text = .Fields("DS_CONTA_CORRENTE").Value

                    Loading_Principal(False)
                Else
                    ' When no row matches, the method ends the loading display and returns before
                    ' the buttons or field formatting change.
                    Loading_Fim(False)
                    Exit Sub
                End If
            End With

            ' Saves the focused control's text in txt_DescCampo, which GetVendedorPadraoEntidade
            ' also resets.
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text

            Controla_Botoes(4)

            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the interactive path: it does nothing while btn_Novo is disabled and offers to
    ''' save while editing. Comando 2 closes both recordsets. Any other value skips both steps and
    ''' only clears and formats the form.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub

                'Se Desbloqueado e não estiver Editando ou Incluindo, pergunta se deseja salvar registro
                If Not btn_Editar.Enabled Then
                    ' Here the default button is Yes, unlike the save prompt in the search
                    ' command, which defaults to No.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If
            End If

            If Comando = 2 Then
                If TbChequeRecebidos.State = ADODB.ObjectStateEnum.adStateOpen Then TbChequeRecebidos.Close()
                If TbPesquisaChequeRecebidos.State = ADODB.ObjectStateEnum.adStateOpen Then TbPesquisaChequeRecebidos.Close()
            End If

            Type_Cast(Me)
            Formata_Campos()
            ' State 1 is the new-record button layout, in contrast to state 4 used after
            ' Localizar.
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Ensures the cheque amount is always a formatted number. Text that is not a number becomes 0,
    ''' and "Standard" then adds group separators and two decimals in the current culture, so 1234.5
    ''' becomes "1,234.50" in an en-US culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlCheque.Text) Then txt_VlCheque.Text = 0
            txt_VlCheque.Text = Format(txt_VlCheque.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when the client code is numeric. It reads that client's default seller from
    ''' TBL_ENTIDADES, then reads the seller's name from the same table using the seller code. If no
    ''' numeric seller comes back, the seller label is blanked.
    ''' </summary>
    Private Sub GetVendedorPadraoEntidade()
        If IsNumeric(txt_Entidade.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Padrão."
            Application.DoEvents()

            txt_Vendedor.Text = retornarValorConsulta(Of String)(String.Format("SELECT CD_VENDEDOR FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = {0}", txt_Entidade.Text), "", False)
            If IsNumeric(txt_Vendedor.Text) Then
                ' An empty message clears any error mark left on the seller field.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                lbl_Vendedor.Text = retornarValorConsulta(Of String)(String.Format("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = {0}", txt_Vendedor.Text), "", False)
            Else
                lbl_Vendedor.Text = ""
            End If

            txt_DescCampo = ""
        End If
    End Sub

    ''' <summary>
    ''' Closes and releases all three recordsets, including the permissions one, before Libera_Form
    ''' runs, so no cursor stays open after the form is gone.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbChequeRecebidos.State = ObjectStateEnum.adStateOpen Then TbChequeRecebidos.Close()
            TbChequeRecebidos = Nothing

            If TbPesquisaChequeRecebidos.State = ObjectStateEnum.adStateOpen Then TbPesquisaChequeRecebidos.Close()
            TbPesquisaChequeRecebidos = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each branch compares the key with a code configured in Variaveis and runs only when Shift is
    ''' not held. Because Handled stays False, the key also continues to its normal processing.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' INSERE NOVO REGISTRO
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then
                e.Handled = False

                Novo(0)
                If txt_Entidade.Enabled Then txt_Entidade.Focus()

            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                ' SALVAR REGISTRO
                e.Handled = False

                Gravar(0)

            ElseIf e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                ' CONSULTAR REGISTRO
                e.Handled = False

                ' With edit permission and an edit in progress, the user is offered a save, but
                ' only if the current code exists in TBL_FINANCEIRO_CHEQUES_RECEBIDOS. Declining
                ' clears the pending error marks so they do not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' Salvar Registro Atual
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "CD_LANCAMENTO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' If any control still carries an error mark, for example after a failed save, the
                ' search is abandoned.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                frm_Nome = Me.Name
                ' The search form leaves the chosen key in Codigo_Pesquisado for Localizar. If
                ' nothing is chosen, the key stays zero and Localizar does nothing.
                Centra_Pesquisa(frm_PesqFinanceiro_Cheques_Recebidos, "frm_Financeiro_Cheques_Recebidos", False, False)
                Localizar()

            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                ' IMPRIMIR REGISTRO
                e.Handled = False

                Relatorio()

            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                ' EDITAR REGISTRO
                e.Handled = False

                Alterar()

            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                ' EXCLUIR REGISTRO
                e.Handled = False

                Excluir()

            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                ' Focus goes back to the client field before Cancelar runs.
                If txt_Entidade.Enabled Then txt_Entidade.Focus()
                Cancelar()

            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                ' MOSTRA INFORMAÇÕES DAS TABELAS
                e.Handled = False

                Informacao_Tabelas(Me, "TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "SEL_FINANCEIRO_CHEQUES_RECEBIDOS")

            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                ' SAIR
                e.Handled = False

                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Recebidos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press is passed to Enter_Tab together with this form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' The click is turned into the configured key, written in braces as SendKeys expects,
            ' so it follows the same KeyDown path, Shift check included, as pressing the key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            ' Editing from the button goes through the same key path, which calls Alterar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            ' Deleting from the button goes through the same key path, which calls Excluir.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
