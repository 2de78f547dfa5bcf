' Handles the issued-cheque entry form: when it is shown, it loads permissions, images and layout,
' reads the financial cheque defaults into shared variables, calls Novo(0), then prefills fields
' from whichever form is named in frm_Nome. It then sets Usa_Controle_Conta_Corrente from the
' access tables. Each input field has focus handlers (ComFocus/SemFocus), a key filter and, for
' code fields, a Validating handler that looks the code up through an ADODB recordset on CnBanco
' and fills the matching label. F3 and the lookup buttons reuse the same search path. Closing, or
' Enter in the notes field, can trigger Gravar(0).
Imports ADODB
Imports Mivorio.Empresarial.BD.ConexaoBd

Partial Public Class frm_Financeiro_Cheques_Emitidos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs once, after the form is first displayed. The defaults are read before Novo(0) and
    ''' before the caller prefill, so X_Copiar_Observacoes_Titulo_Baixa_Cheque is already set when
    ''' the single-settlement case tests it.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Emitidos_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            'Carregando as permissões do Usuário
            Get_Permissao_Usuario(TbPermissoes, Me) 'Carrega as permissoes para o Formulario

            'Carregando as Dicas
            Dicas_BarraMenu(Me, bar_Menu)

            ' Carrega Imagens
            Carrega_Imagens()
            ' Carrega_Configuracoes_Formulario
            Carrega_Configuracoes_Formulario(Me)

            'Criando TxtFoco - Metodo Automatizado
            Cria_TxtFoco(Me)

            ' The form's main recordset shares the global connection CnBanco and uses a
            ' client-side cursor, which lets ADO report RecordCount for it.
            TbChequeEmitidos.ActiveConnection = CnBanco
            TbChequeEmitidos.CursorLocation = CursorLocationEnum.adUseClient

            Dim Ds As New DataSet

            ' If Get_Configuracoes_Financeiras returns something other than a DataSet, DirectCast
            ' throws and the Catch below skips every remaining step, including Novo(0) and the
            ' prefill.
            Ds = DirectCast(Get_Configuracoes_Financeiras(), DataSet)

            ' With no table or no row, every default below keeps whatever value it already had.
            ' Only the first row is read, and ToString turns a DBNull column into empty text.
            If Ds.Tables.Count > 0 Then
                If Ds.Tables(0).Rows.Count > 0 Then
                    Ds_Impressora_Padrao_Cheque = Ds.Tables(0).Rows(0)("DS_IMPRESSORA_PADRAO_CHEQUE").ToString()
                    X_Obrigatorio_CC_TRF = Ds.Tables(0).Rows(0)("X_OBRIGATORIO_CONTA_CORRENTE_TRANSFERENCIA_CHEQUES").ToString()
                    Cod_Conta_Corrente_Padrao = Ds.Tables(0).Rows(0)("CD_CONTA_CORRENTE_PADRAO_CHQ_EMITIDO").ToString()
                    Ds_Conta_Corrente_Padrao = Ds.Tables(0).Rows(0)("DS_CONTA_CORRENTE_PADRAO_CHQ_EMITIDO").ToString()
                    Cod_Conta_Corrente_TRF_Padrao = Ds.Tables(0).Rows(0)("CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_EMITIDO").ToString()
                    Ds_Conta_Corrente_TRF_Padrao = Ds.Tables(0).Rows(0)("DS_CONTA_CORRENTE_TRF_PADRAO_CHQ_EMITIDO").ToString()
                    Cod_Historio_Padrao = Ds.Tables(0).Rows(0)("CD_HISTORICO_CTB_PADRAO_CHQ_EMITIDO").ToString()
                    Ds_Historio_Padrao = Ds.Tables(0).Rows(0)("DS_HISTORICO_CTB_PADRAO_CHQ_EMITIDO").ToString()
                    X_Copiar_Observacoes_Titulo_Baixa_Cheque = Ds.Tables(0).Rows(0)("X_COPIAR_OBSERVACOES_TITULO_BAIXA_CHEQUE").ToString()
                    X_Permite_Exclusao_Cheque_Vinculado_Baixa = Ds.Tables(0).Rows(0)("X_PERMITE_EXCLUSAO_CHEQUES_VINCULADOS_BAIXA").ToString()
                End If
            End If

            ' Novo(0) runs before the Select, so the prefill below overwrites what Novo sets, not
            ' the reverse.
            Novo(0)

            ' frm_Nome names the form that opened this one. Any name not matched here gets no
            ' prefill.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO" 'Você Chamou o Cadastro de Cheques

                    ' With Codigo_Pesquisado at zero or below, the form stays as Novo(0) left it.
                    If Codigo_Pesquisado > 0 Then
                        ' Exit Select leaves only the prefill, so the account-permission check and
                        ' the printer-name trimming still run on this path.
                        Localizar()
                        Exit Select
                    End If
                Case "frm_Financeiro_Baixa_Titulos_Baixa"
                    ' frm_Detalhamento keeps the caller's name, because frm_Nome is overwritten
                    ' later, for example when a lookup button sets it to this form's name.
                    frm_Detalhamento = frm_Nome
                    ' For example, document 123 and entry 45 give "Referente a Baixa do Título Nr.
                    ' 123 Lancamento Contas a Pagar Nr: 45".
                    txt_OBS.Text = "Referente a Baixa do Título Nr. " + frm_Financeiro_Baixa_Titulos_Baixa.ed_Documento.Text + " " + _
                                                                        "Lancamento Contas a Pagar Nr: " + frm_Financeiro_Baixa_Titulos_Baixa.ed_Lancamento.Text
                    If X_Copiar_Observacoes_Titulo_Baixa_Cheque = True Then
                        ' Appends the DS_OBS_CP of the current row in the payables grid on another
                        ' form. If that grid has no current row, the exception goes to the Catch
                        ' and the rest of Shown is skipped.
                        txt_OBS.Text = Trim(txt_OBS.Text) + " " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("DS_OBS_CP").Value
                    End If
                    ' Entity code, entity name and cheque amount are copied as text from the
                    ' settlement form's controls, without going through this form's Validating
                    ' handlers.
                    txt_Entidade.Text = frm_Financeiro_Baixa_Titulos_Baixa.ed_Entidade.Text
                    lbl_Entidade.Text = frm_Financeiro_Baixa_Titulos_Baixa.lbl_Entidade.Text
                    txt_VlCheque.Text = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlRecebido.Text
                Case "frm_Financeiro_Baixa_Titulos_Baixa_Multipla"
                    frm_Detalhamento = frm_Nome
                    ' The cheque amount becomes the total balance of the titles selected on the
                    ' multiple-settlement form.
                    txt_VlCheque.Text = frm_Financeiro_Baixa_Titulos_Baixa_Multipla.lbl_VlSaldo_Total_Selecionado.Text

                    txt_OBS.Text = "Docs: "

                    ' Rows with a null NR_DOCUMENTO are skipped, and " / " is added only between
                    ' two documents. For example, documents 10, null and 12 give "Docs: 10 /
                    ' 12".
                    For i_Row As Integer = 0 To frm_Financeiro_Baixa_Titulos_Baixa_Multipla.dgv_Titulos.RowCount - 1
                        If Not IsDBNull(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.dgv_Titulos.Rows(i_Row).Cells("NR_DOCUMENTO").Value) Then
                            If txt_OBS.Text <> "Docs: " Then
                                txt_OBS.Text = txt_OBS.Text + " / "
                            End If
                            txt_OBS.Text = txt_OBS.Text & frm_Financeiro_Baixa_Titulos_Baixa_Multipla.dgv_Titulos.Rows(i_Row).Cells("NR_DOCUMENTO").Value
                        End If
                    Next

            End Select
            ' DoEvents lets the status bar repaint before the count queries run.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()

            ' A numeric group code switches the check to group access rows. Otherwise the user's
            ' own rows are counted. For example, group 5 counts rows with CD_GRUPO = 5, and one or
            ' more rows sets the flag to 1.
            If IsNumeric(Cod_Grupo_Usuario) Then
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " + Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

            ' Strips the first two and the last two characters of the configured printer name. For
            ' example, "xxHP01yy" becomes "HP01yy" after the first Mid and "HP01" after the
            ' second.
            If Trim(Ds_Impressora_Padrao_Cheque) <> "" Then
                Ds_Impressora_Padrao_Cheque = Mid(Ds_Impressora_Padrao_Cheque, 3, Len(Ds_Impressora_Padrao_Cheque))
                Ds_Impressora_Padrao_Cheque = Mid(Ds_Impressora_Padrao_Cheque, 1, Len(Ds_Impressora_Padrao_Cheque) - 2)
            End If
        Catch ex As Exception
            ' Any failure is reported with the handler name appended, and the steps after the
            ' failing one do not run.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Setup is done in Shown instead, so nothing here depends on the form's controls being
    ''' visible.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Emitidos_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ' The hint text is passed to ComFocus. The Validating handlers below skip their work when
        ' the field's text equals txt_DescCampo.
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress

        ' The typed character is replaced by whatever character code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))   ''Chamada da Rotina que aceita somente números.
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' Cd_Campo_Pesq, the search key, opens the same lookup as the button next to the
            ' field.
            If e.KeyCode = Cd_Campo_Pesq Then 'Código do F3 no Vizual 5
                btn_Entidade_Click(sender, e) ' Chamar o Botão pra Pesquisa
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Outcomes: empty text shows an error and clears the label but lets focus leave; non-numeric
    ''' text does the same; an unknown code sets e.Cancel, so focus stays; a known code fills the
    ''' label and the payee and clears the error.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "O Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Entidade.Text = ""
            Else

                ' When the text equals txt_DescCampo, no lookup is made and the label is left
                ' unchanged.
                If txt_Entidade.Text <> txt_DescCampo Then '  'Alguma Letra foi digitada no Campo
                    If IsNumeric(txt_Entidade.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                        Application.DoEvents()
                        Dim Rst_Consulta As New ADODB.Recordset
                        Dim Ds_Sql As String
                        With Rst_Consulta
                            .ActiveConnection = CnBanco
                            ' 3 is adUseClient, which makes RecordCount valid after the open.
                            .CursorLocation = 3
                            Ds_Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " + txt_Entidade.Text + ""
                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Consulta, Ds_Sql)
                            Try
                            'Alterando  o Sql para Reutilização
                            Ds_Sql = String.Empty
                            If .RecordCount = 0 Then
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código", ErrorIconAlignment.MiddleLeft) 'Método q Exibe o Erro
                                e.Cancel = True
                            Else
                                lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                                ' Every successful validation overwrites the payee with the entity
                                ' name, so a payee typed earlier is replaced.
                                txt_Nominal.Text = .Fields("DS_ENTIDADE").Value
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                                ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
                            End If
                            Finally
                            ' The Finally closes the recordset even if reading DS_ENTIDADE throws,
                            ' before the outer Catch reports the error.
                            Fechar_Recordset(Rst_Consulta)
                            End Try
                            Rst_Consulta = Nothing
                        End With
                    Else
                        lbl_Entidade.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Try
            ComFocus(Me, txt_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Try
            SemFocus(Me, txt_Filial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))   ''Chamada da Rotina que aceita somente números.
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then 'Código do F3 no Vizual 5
                btn_Filial_Click(sender, e) ' Chamar o Botão pra Pesquisa
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the entity field, but the query is limited to the current company
    ''' (Codigo_Empresa), and an empty code does not clear lbl_Filial.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else

                If txt_Filial.Text <> txt_DescCampo Then '  'Alguma Letra foi digitada no Campo
                    If IsNumeric(txt_Filial.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                        Application.DoEvents()
                        Dim Rst_Consulta As New ADODB.Recordset
                        Dim Ds_Sql As String
                        With Rst_Consulta
                            .ActiveConnection = CnBanco
                            .CursorLocation = 3
                            ' The branch code is concatenated into the SQL. It has already passed
                            ' IsNumeric.
                            Ds_Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " + txt_Filial.Text + " And CD_EMPRESA = " & Codigo_Empresa
                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Consulta, Ds_Sql)
                            Try
                            'Alterando  o Sql para Reutilização
                            Ds_Sql = String.Empty
                            If .RecordCount = 0 Then
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft) 'Método q Exibe o Erro
                                e.Cancel = True
                            Else
                                lbl_Filial.Text = .Fields("DS_FILIAL").Value
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            End If
                            Finally
                            Fechar_Recordset(Rst_Consulta)
                            End Try
                            Rst_Consulta = Nothing
                        End With

                        ' Runs for every numeric code, including one that was not found. It is not
                        ' limited to a successful lookup.
                        Busca_Numero_Cheque()

                    Else
                        lbl_Filial.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_Documento.GotFocus
        Try
            ' Unlike the code fields, the document number has no Validating handler, so only the
            ' key filter restricts its content.
            ComFocus(Me, txt_Documento, "Número do Documento.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Documento_LostFocus(sender As Object, e As EventArgs) Handles txt_Documento.LostFocus
        Try
            SemFocus(Me, txt_Documento, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Documento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Documento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))   ''Chamada da Rotina que aceita somente números.
    End Sub

    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        SemFocus(Me, txt_DtLancamento, 1)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))   ''Chamada da Rotina que aceita somente números.
    End Sub

    ''' <summary>
    ''' An empty date shows an error but does not cancel, so focus can leave. A non-empty date that
    ''' Format_Data rejects sets e.Cancel, which keeps focus in the field.
    ''' </summary>
    Private Sub txt_DtLancamento_Validating(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            If txt_DtLancamento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text that is only spaces passes the empty check above but fails this one, so it gets
            ' neither an error nor formatting.
            If Trim(txt_DtLancamento.Text) <> "" Then
                If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        ' frm_Nome is set to this form so the lookup knows where to return the chosen code. This
        ' overwrites the caller name read in Shown.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False) ' Pesquisa de Clientes.
        ' The entity observation is shown only when a record was actually chosen in the lookup.
        If SelecionouRegistroPesquisa = True Then
            ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
        End If
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False) ' Passando para o Navegador o Control onde deve Retornar o Código Retornado do Form Pesquisado.
    End Sub

    Private Sub frm_Financeiro_Cheques_Emitidos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt appears only for users with change permission. A disabled btn_Editar
            ' is taken to mean the record is being edited.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button, so pressing Enter keeps the form open.
                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear() 'Limpa o Erro
                            If e.CloseReason = CloseReason.MdiFormClosing Then 'Não Funciona
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' After Yes or No, closing proceeds only if Verifica_ErrorProvider reports no
                ' pending error. On the No path the errors were just cleared, so that check runs
                ' against an empty provider.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCheque_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCheque.GotFocus
        Try
            ComFocus(Me, txt_VlCheque, "Valor do Cheque.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCheque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCheque.KeyPress
        ''Atribuímos o controle que chamou a validação a Variável CampoNumerico 
        ''para avaliar a quantidade de Decimais, para este campo.
        '  (Campo, Decimais) 
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text)) 'Chamada da Rotina que aceita somente números.
    End Sub

    Private Sub txt_VlCheque_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCheque.LostFocus
        Try
            SemFocus(Me, txt_VlCheque, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCheque_Validating(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCheque.Validating
        Try
            ' Skipped when the field still holds txt_DescCampo.
            If txt_VlCheque.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Formata_Campos runs first so that CDec below converts the formatted amount.
            Formata_Campos() 'Chamada do Procedimento que Formata os Campos.

            ' Non-numeric text makes CDec throw. The Catch then reports the error, and the error
            ' provider for this field is not cleared. This handler never cancels validation.
            lbl_ValorExtenso.Text = NumeroToExtenso(CDec(txt_VlCheque.Text))

            Provider_Erro(frm_Principal.ErrorProvider, txt_VlCheque, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' SuppressKeyPress stops Enter from adding a line break to the notes.
                e.SuppressKeyPress = True

                ' A non-numeric lbl_Cod means a new record. Enter saves it directly, without a
                ' confirmation prompt.
                If Not IsNumeric(lbl_Cod.Text) Then 'Representa a inclusão
                    Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then 'Verifica se realmente Inclui o Registro
                        Exit Sub ' Se não Inclui o Registro, Não Define os Campos para Somente Leitura
                    End If
                Else  'Representa Edição 'OK
                    ' For an existing record, Enter saves only with change permission, while
                    ' editing, and after the user confirms.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nominal_GotFocus(sender As Object, e As EventArgs) Handles txt_Nominal.GotFocus
        ComFocus(Me, txt_Nominal, "Cheque Nominal.", 0)
    End Sub

    Private Sub txt_Nominal_LostFocus(sender As Object, e As EventArgs) Handles txt_Nominal.LostFocus
        SemFocus(Me, txt_Nominal, 1)
    End Sub

    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        ' ComFocus gets the same last argument here (1) as for the entity and branch code fields.
        ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 1)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' Unlike the numeric code fields, this one is filtered through Letras rather than Numeros,
        ' and has no Validating handler.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
End Class
