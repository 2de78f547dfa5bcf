' Loads one contract record from the SEL_CONTRATOS_GESTAO view into the form's controls, and
' resets the form for a new record. Localizar takes its key from Codigo_Pesquisado and opens
' TbContratos_Gestao on that key. It copies each field into its text box, label or combo box when
' the value passes a numeric, date or null check, then keeps the loaded converted value in
' valorSalvo and sets the buttons to mode 4. Novo may offer to save pending edits through Gravar,
' closes the recordset when Comando is 2, clears the employee search control and sets the buttons
' to mode 1. Both report progress on the main form's status bar and pass any exception to
' Trata_Erros with the method name.
Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller must set Codigo_Pesquisado first; a value of zero means there is nothing to load,
    ''' and the method returns before touching the form or the recordset.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' =================================================================================
            ' VERIFICA SE O CODIGO FOI PASSADO
            ' =================================================================================

            If Codigo_Pesquisado = 0 Then Exit Sub

            ' ==================================================================================
            ' CONVERTENDO OS CAMPOS SE NECESSARIO PARA GRAVAHAÇÃO
            ' ==================================================================================

            Type_Cast(Me)
            ' The flag is raised before any control is filled and lowered either at the end or in
            ' the catch block, so it covers every assignment below.
            estaPesquisando = True

            ' =================================================================================
            ' PESQUISA OS DADOS NO BANCO DE DADOS
            ' =================================================================================

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            With TbContratos_Gestao
                Dim sSQL As String = ""

                ' State 1 is the ADO open state; a recordset left open by an earlier search has to
                ' be closed before Open can run again.
                If .State = 1 Then .Close()

                sSQL = "SELECT * FROM DBO.SEL_CONTRATOS_GESTAO WHERE (CD_CONTRATO = " & Codigo_Pesquisado & ")"

                ' The recordset stays open after this method returns, because valorSalvo is read
                ' from it further down and Novo closes it later when Comando is 2.
                .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The key is cleared as soon as the query has run, so a second call without a new
                ' code stops at the zero check.
                Codigo_Pesquisado = 0
                sSQL = String.Empty

                ' ==================================================================================
                ' PREECHENDO CAMPOS DO FORMULARIO
                ' ==================================================================================

                If IsNumeric(.Fields!CD_MOEDA.Value) Then txtMoeda.Text = .Fields!CD_MOEDA.Value
                ' Each IsNumeric guard skips NULL or non-numeric fields, which leaves that control
                ' as it was.
                If IsNumeric(.Fields!CD_CONTRATO.Value) Then txt_Codigo.Text = .Fields!CD_CONTRATO.Value

                If IsNumeric(.Fields!CD_CONTRATO.Value) Then lbl_Cod.Text = .Fields!CD_CONTRATO.Value
                If IsNumeric(.Fields!CD_ENTIDADE.Value) Then txt_Entidade.Text = .Fields!CD_ENTIDADE.Value
                If IsNumeric(.Fields!CD_SERVICO.Value) Then txt_Servico.Text = .Fields!CD_SERVICO.Value
                If IsNumeric(.Fields!CD_INDICE.Value) Then txt_Indice.Text = .Fields!CD_INDICE.Value
                If IsNumeric(.Fields!CD_CARTEIRA.Value) Then txt_Carteira.Text = .Fields!CD_CARTEIRA.Value
                If IsNumeric(.Fields!CD_FORMA_PAGAMENTO.Value) Then txt_FrPagto.Text = .Fields!CD_FORMA_PAGAMENTO.Value
                If IsNumeric(.Fields!CD_EQUIPAMENTO.Value) Then txt_Equipamento.Text = .Fields!CD_EQUIPAMENTO.Value
                If IsNumeric(.Fields!CD_OBRA.Value) Then txt_Obra.Text = .Fields!CD_OBRA.Value
                ' Money values are formatted to numeroCasasDecimais places, while the exchange
                ' rate below always uses 4 places.
                If IsNumeric(.Fields!VL_CONTRATO.Value) Then txt_VlContrato.Text = ConverterValorCasasDecimais(numeroCasasDecimais, .Fields!VL_CONTRATO.Value)
                If IsNumeric(.Fields!VL_CONVERTIDO.Value) Then txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, .Fields!VL_CONVERTIDO.Value)

                If IsNumeric(.Fields!NR_ANO_REAJUSTE.Value) Then txt_Ano_Reajuste.Text = .Fields!NR_ANO_REAJUSTE.Value
                ' The month is padded to two digits, so a stored 3 appears as 03.
                If IsNumeric(.Fields!NR_MES_REAJUSTE.Value) Then cmb_Mes_Reajuste.Text = Format$(CDbl(.Fields!NR_MES_REAJUSTE.Value), "00")
                If IsNumeric(.Fields!CD_TABELA_CONTABIL.Value) Then txt_tabelaContabil.Text = .Fields!CD_TABELA_CONTABIL.Value

                If IsNumeric(.Fields!VL_CONVERTIDO.Value) Then txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, .Fields!VL_CONVERTIDO.Value)
                If IsNumeric(TbContratos_Gestao.Fields!VL_COTACAO.Value) Then txtValorCotacao.Text = ConverterValorCasasDecimais(4, TbContratos_Gestao.Fields!VL_COTACAO.Value)

                ' Text fields are checked with IsDBNull instead, so any non-null value is copied,
                ' including an empty string.
                If IsDBNull(.Fields!NR_CONTRATO.Value) = False Then txt_NrContrato.Text = .Fields!NR_CONTRATO.Value
                If IsDBNull(.Fields!CD_CIDADE.Value) = False Then txtCodigoCidade.Text = .Fields!CD_CIDADE.Value
                If IsDBNull(.Fields!DS_CIDADE.Value) = False Then lblCidade.Text = .Fields!DS_CIDADE.Value
                If IsDBNull(.Fields!DS_OBS.Value) = False Then txt_OBS.Text = .Fields!DS_OBS.Value
                If IsDBNull(.Fields!DS_OBS_INTERNA.Value) = False Then txt_OBS_Interna.Text = .Fields!DS_OBS_INTERNA.Value
                If IsDBNull(.Fields!DS_LOCAL_PRESTACAO.Value) = False Then txt_Local_Prestacao_Servico.Text = .Fields!DS_LOCAL_PRESTACAO.Value
                If IsDBNull(.Fields!DS_COMENTARIOS.Value) = False Then txt_Comentarios.Text = .Fields!DS_COMENTARIOS.Value
                ' IsDate skips both NULL values and values that cannot be read as dates.
                If IsDate(.Fields!DT_INICIO.Value) Then txt_DtInicial.Text = .Fields!DT_INICIO.Value
                If IsDate(.Fields!DT_FIM.Value) Then txt_DtFinal.Text = .Fields!DT_FIM.Value
                If IsDate(.Fields!DT_CADASTRO.Value) Then lbl_DtCadastro.Text = .Fields!DT_CADASTRO.Value
                If IsDate(.Fields!DT_ATUALIZACAO.Value) Then lbl_DtAtualizacao.Text = .Fields!DT_ATUALIZACAO.Value

                ' These three fields have no guard: the stored number becomes the item index, so 0
                ' selects the first item, and a NULL raises an exception that ends in the catch
                ' block.
                cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields!X_ATIVO.Value)
                cmb_Forma_Faturamento.SelectedIndex = .Fields!NR_FORMA_FATURAMENTO.Value
                cmbRenovarContrato.SelectedIndex = Convert.ToInt32(.Fields!X_RENOVAR_CONTRATO.Value)

                ' ==================================================================================
                ' PREECHENDO CAMPOS DE RECORDSET QUE SAO RELACIONAMENTOS
                ' ==================================================================================

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Description columns from the view fill the labels beside the matching code
                ' boxes.
                If IsDBNull(.Fields!DS_LOGIN.Value) = False Then lbl_Usuario.Text = .Fields!DS_LOGIN.Value
                If IsDBNull(.Fields!DS_LOGINAT.Value) = False Then lbl_UsuarioAt.Text = .Fields!DS_LOGINAT.Value
                If IsDBNull(.Fields!DS_ENTIDADE.Value) = False Then lbl_Entidade.Text = .Fields!DS_ENTIDADE.Value
                If IsDBNull(.Fields!DS_SERVICO.Value) = False Then lbl_Servico.Text = .Fields!DS_SERVICO.Value
                If IsDBNull(.Fields!DS_INDICE.Value) = False Then lbl_Indice.Text = .Fields!DS_INDICE.Value
                If IsDBNull(.Fields!DS_CARTEIRA.Value) = False Then lbl_Carteira.Text = .Fields!DS_CARTEIRA.Value
                If IsDBNull(.Fields!DS_FORMA_PAGAMENTO.Value) = False Then lbl_FrPagto.Text = .Fields!DS_FORMA_PAGAMENTO.Value
                If IsDBNull(.Fields!DS_EQUIPAMENTO.Value) = False Then lbl_Equipamento.Text = .Fields!DS_EQUIPAMENTO.Value
                If IsDBNull(.Fields!DS_OBRA.Value) = False Then lbl_Obra.Text = .Fields!DS_OBRA.Value
                If IsDBNull(.Fields!DS_TABELA_CONTABIL.Value) = False Then lbl_tabelaContabil.Text = .Fields!DS_TABELA_CONTABIL.Value

                ' The hosted employee control is cleared first, so a contract with no employee
                ' does not keep showing the previous one.
                Dim pesquisa As ucPesquisaFuncionario = ehtFuncionario.Child

                pesquisa.txtCodFuncionario.Text = ""
                pesquisa.txbDescFuncionario.Text = ""

                If IsNumeric(.Fields("CD_ENTIDADE_FUNCIONARIO").Value) Then

                    CType(ehtFuncionario.Child, ucPesquisaFuncionario).txtCodFuncionario.Text = .Fields("CD_ENTIDADE_FUNCIONARIO").Value
                    With CType(ehtFuncionario.Child, ucPesquisaFuncionario).txtCodFuncionario
                        ' The employee name comes from a separate query on TBL_ENTIDADES, using
                        ' the code just placed in the text box; CLng turns text such as 42 into
                        ' the number in the WHERE clause.
                        CType(ehtFuncionario.Child, ucPesquisaFuncionario).txbDescFuncionario.Text = retornarValorConsulta(Of String)("SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(.Text) & "", "", False)
                    End With

                End If

            End With

            ' Ends the loading indication that Loading_Inicia started before the query.
            Loading_Fim(False)

            ' Keeps the converted value exactly as it was loaded; a NULL value is kept as zero.
            If IsNumeric(TbContratos_Gestao.Fields!VL_CONVERTIDO.Value) Then
                ' CDec reads the stored value at full precision, while the text box only holds the
                ' copy rounded to numeroCasasDecimais places.
                valorSalvo = CDec(TbContratos_Gestao.Fields!VL_CONVERTIDO.Value)
            Else
                valorSalvo = 0D
            End If

            ' Records the text of whichever control has focus once loading is done.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' Mode 4 is the button state for a loaded record, whereas Novo uses mode 1.
            Controla_Botoes(4)
            Formata_Campos()

            btn_Horas_Contrato.Enabled = True

            ' The currency description is looked up from the currency code loaded into txtMoeda.
            Label15.Text = BuscarDescricaoMoeda(txtMoeda.Text)
            frm_Principal.st_Status.Text = "Pronto."

            estaPesquisando = False

        Catch ex As Exception
            estaPesquisando = False

            ' The method name is added to the error text so the message shows which routine
            ' failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the New-button path, which may prompt to save; Comando 2 closes the recordset;
    ''' every other value skips both steps and only resets the form.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            ' ==================================================================================
            ' MOSTRA O QUE FOI PASSADO NA BARRA DE STATUS
            ' ==================================================================================

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' ==================================================================================
            ' VERIFICA SE FOI CLICADO EM NOVO E GRAVA SE NECESSARIO
            ' ==================================================================================

            If Comando = 0 Then

                ' If New is disabled, the request is ignored and the status bar is set back to
                ' ready.
                If btn_Novo.Enabled = False Then
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                ' The save prompt appears only when the Edit button is disabled; answering Yes
                ' calls Gravar(0) before the form is cleared, and answering No lets the clear go
                ' ahead without saving.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                              My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)

                End If

            End If

            ' ==================================================================================
            ' FECHA OS BANCOS DE DADOS ABERTO PARA RECEBER NOVOS
            ' ==================================================================================

            If Comando = 2 Then
                ' Closing the recordset drops the loaded record, so the next Localizar starts from
                ' a closed recordset and skips its own close step.
                If TbContratos_Gestao.State = 1 Then TbContratos_Gestao.Close()
            End If

            ' The hosted employee search control is cleared through its own limpar method before
            ' the rest of the form is reset.
            CType(ehtFuncionario.Child, ucPesquisaFuncionario).limpar()

            Type_Cast(Me)

            ' ==================================================================================
            ' CONTROLA OS BOTOES
            ' ==================================================================================

            Controla_Botoes(1)

            ' Runs after the buttons are set to mode 1, once the form is in the new-record state.
            ControlarUsoCampoValorConvertido()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)

        End Try

    End Sub

End Class
