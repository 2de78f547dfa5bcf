' Loads, resets and closes the financial and billing settings of one client record on this form.
' Localizar reads the code left in Variaveis.Codigo_Pesquisado, opens the shared TbClientes
' recordset on the SEL_CLIENTES view, and copies its columns into text boxes, labels and yes/no
' combos. It then runs two short lookups for the seller and carrier names. Novo clears the form
' for a new record, and Formata_Campos normalises the percentage boxes. The close handlers ask
' about unsaved edits while btn_Editar is disabled, then release TbClientes and TbPermissoes.
Imports ADODB
Imports System.Data.SqlClient
Imports nMivorio.Utilitarios.Controles

Partial Public Class frm_Clientes_Configuracao_Financeira
    Inherits System.Windows.Forms.Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum TButtons As Byte
        btn_Novo = 1
        btn_Desfazer = 4
    End Enum

    ''' <summary>
    ''' Fills the form from the client whose code is in Variaveis.Codigo_Pesquisado, leaving button
    ''' state to Controla_Botoes with command 4 whether or not a row is found.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' A zero code means nothing was chosen in the search, so the form is left untouched.
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbClientes
                Dim Sql As String = ""

                ' State 1 is adStateOpen, and Open raises an error on a recordset that is already
                ' open.
                If .State = 1 Then .Close()

                Sql = "SELECT * FROM DBO.SEL_CLIENTES WHERE (CD_ENTIDADE = " & Variaveis.Codigo_Pesquisado & ")"

                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Clearing the shared code to 0 makes a second call without a new search exit at
                ' the guard above.
                Variaveis.Codigo_Pesquisado = Nothing

                Sql = String.Empty

                ' With no matching row, the status text stays at the search message and
                ' X_Localizou is not set.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(TButtons.btn_Desfazer)

                    Exit Sub
                End If

                X_Localizou = True

                ' Numeric and date columns are copied only when they hold a usable value, so a
                ' NULL leaves the control as Type_Cast left it.
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Codigo.Text = .Fields("CD_ENTIDADE").Value

                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then lbl_Cod.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_Forma_Pagamento.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                If IsNumeric(.Fields("CD_FRETE").Value) Then txt_Frete.Text = .Fields("CD_FRETE").Value
                If IsNumeric(.Fields("CD_MOEDA").Value) Then txt_Moeda.Text = .Fields("CD_MOEDA").Value
                If IsNumeric(.Fields("NR_MELHOR_DIA").Value) Then txt_NrMelhor_Dia.Text = .Fields("NR_MELHOR_DIA").Value
                If IsNumeric(.Fields("PR_MULTA_BOLETO").Value) Then txt_PrMulta.Text = .Fields("PR_MULTA_BOLETO").Value
                If IsNumeric(.Fields("PR_JUROS_BOLETO").Value) Then txt_PrJuros.Text = .Fields("PR_JUROS_BOLETO").Value
                If IsNumeric(.Fields("PR_DESC_BOLETO").Value) Then txt_PrDesconto_Boleto.Text = .Fields("PR_DESC_BOLETO").Value
                If IsNumeric(.Fields("PR_COTA_CAPITAL_FUNRURAL").Value) Then txt_PrCota_Capital_Funrural.Text = .Fields("PR_COTA_CAPITAL_FUNRURAL").Value

                If IsNumeric(.Fields("NR_DIAS_DESCONTO_BOLETO").Value) Then txt_NrDias_Desconto_Boleto.Text = .Fields("NR_DIAS_DESCONTO_BOLETO").Value
                If IsNumeric(.Fields("NR_DIAS_PROTESTO").Value) Then txt_NrProtesto.Text = .Fields("NR_DIAS_PROTESTO").Value
                If IsNumeric(.Fields("NR_DIAS_LIBERAR_VENDAS").Value) Then txt_NrDiasLibera_Venda.Text = .Fields("NR_DIAS_LIBERAR_VENDAS").Value
                If IsNumeric(.Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value) Then txt_NrDias_Validade_Orcamento.Text = .Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then ed_Entidade.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("NR_CPFCNPJ").Value) Then ed_NrCNPJ.Text = .Fields("NR_CPFCNPJ").Value
                If Not IsDBNull(.Fields("DS_FANTASIA").Value) Then ed_Fantasia.Text = .Fields("DS_FANTASIA").Value

                ' Each flag column becomes a combo index: 0 or False selects the first item, 1 or
                ' True the second. A NULL flag makes Convert.ToInt32 throw, which jumps to the
                ' Catch and leaves every later field unfilled.
                cmb_FaturamentoBloqueado.SelectedIndex = Convert.ToInt32(.Fields("X_FATURAMENTO_BLOQUEADO").Value)
                cmb_ExigeOC.SelectedIndex = Convert.ToInt32(.Fields("X_EXIGE_ORDEM_COMPRA").Value)
                cmb_Vender_Preco_Custo_Medio.SelectedIndex = Convert.ToInt32(.Fields("X_PRECO_VENDA_CUSTO_MEDIO").Value)

                'Area de Servico
                cmb_Retem_ISS.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_ISS").Value)
                cmb_Retem_INSS.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_INSS").Value)
                cmb_Retem_IRRF.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_IRRF").Value)
                cmb_Retem_PIS.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_PIS").Value)
                cmb_Retem_Cofins.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_COFINS").Value)
                cmb_Retem_CSLL.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_CSLL").Value)

                cmb_ContruinteICMSRegimeEspecial.SelectedIndex = Convert.ToInt32(.Fields("X_CONTRIBUINTE_REGIME_ESPECIAL").Value)

                If IsNumeric(.Fields("PR_DESCONTO_FINANCEIRO").Value) Then txt_PrDesconto_Financeiro.Text = .Fields("PR_DESCONTO_FINANCEIRO").Value
                cmb_Enviar_Danfe_PDF.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIAR_DANFE_PDF").Value)
                cmb_Enviar_Boleto_PDF.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIAR_BOLETO_PDF").Value)
                cmb_IsentoPISCOFINS.SelectedIndex = Convert.ToInt32(.Fields("X_ISENTO_PIS_COFINS").Value)
                cmb_IsentoICMS.SelectedIndex = Convert.ToInt32(.Fields("X_ISENTO_ICMS").Value)
                cmb_Desconta_RetencaoNF.SelectedIndex = Convert.ToInt32(.Fields("X_DESCONTA_RETENCAO_TOTAL_NF").Value)
                cmb_Exibir_Historico_Movimentacao.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_HISTORICO_MOVIMENTACAO").Value)

                ' The seller name comes from TBL_ENTIDADES on its own recordset rather than from
                ' the view. It runs only when the code box received a number above.
                If IsNumeric(txt_Vendedor.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor."
                    Application.DoEvents()

                    ' A local recordset on the shared connection keeps TbClientes open on the
                    ' client row while the name is read.
                    Dim TbVendedor As Recordset = New Recordset
                    With TbVendedor
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseServer

                        Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Vendedor.Text & ")"

                        Try
                            ' Abrir_RecordSet receives the calling method and form names together
                            ' with the query.
                            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbVendedor, Sql)

                            Sql = String.Empty

                            ' The EOF check leaves the label unchanged when the seller code has no
                            ' entity row.
                            If Not .EOF AndAlso Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Finally
                            ' The Finally closes the lookup recordset even when the open or the
                            ' read throws. The outer Catch then reports the error.
                            Fechar_Recordset(TbVendedor)
                        End Try

                        TbVendedor = Nothing
                    End With
                End If

                ' The carrier lookup repeats the seller lookup against the same table, keyed by
                ' txt_Transportador.
                If IsNumeric(txt_Transportador.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Transportador."
                    Application.DoEvents()

                    Dim TbTransportador As Recordset = New Recordset
                    With TbTransportador
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseServer

                        Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Transportador.Text & ")"

                        Try
                            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbTransportador, Sql)

                            Sql = String.Empty

                            If Not .EOF AndAlso Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                        Finally
                            Fechar_Recordset(TbTransportador)
                        End Try

                        TbTransportador = Nothing
                    End With
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()


                ' These descriptions and the two login names come straight from the view, so they
                ' need no extra query.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_Forma_Pagamento.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                If Not IsDBNull(.Fields("DS_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                If Not IsDBNull(.Fields("DS_FRETE").Value) Then lbl_Frete.Text = .Fields("DS_FRETE").Value
                If Not IsDBNull(.Fields("DS_MOEDA").Value) Then lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                ' Ds_UF keeps the client's state for other code of this form.
                If Not IsDBNull(.Fields("DS_UF").Value) Then Ds_UF = .Fields("DS_UF").Value
            End With

            ' Stores the text of the focused control in Variaveis.txt_DescCampo.
            If Not Me.ActiveControl Is Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text

            Call Controla_Botoes(TButtons.btn_Desfazer)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the interactive path: it checks the button and offers to save first. Comando 2
    ''' drops the loaded client row. Any other value goes straight to clearing the form and setting
    ''' the new-record buttons.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' Keeps the New shortcut from acting while the button itself is disabled.
                If Not btn_Novo.Enabled Then Exit Sub

                ' A disabled Edit button marks a record open for editing, so the user may save it
                ' with Gravar(0) before it is cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?",
                           MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing TbClientes here means no client row stays bound while the new record is
                ' typed.
                If TbClientes.State = 1 Then TbClientes.Close()
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(TButtons.btn_Novo)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces any non-numeric percentage with 0 before formatting, so the formatting calls always
    ''' get a number.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_PrJuros.Text) Then txt_PrJuros.Text = 0
            If Not IsNumeric(txt_PrMulta.Text) Then txt_PrMulta.Text = 0
            If Not IsNumeric(txt_PrDesconto_Financeiro.Text) Then txt_PrDesconto_Financeiro.Text = 0
            If Not IsNumeric(txt_PrDesconto_Boleto.Text) Then txt_PrDesconto_Boleto.Text = 0
            If Not IsNumeric(txt_PrCota_Capital_Funrural.Text) Then txt_PrCota_Capital_Funrural.Text = 0


            ' The "Standard" named format gives two decimals with digit grouping.
            txt_PrJuros.Text = Format(txt_PrJuros.Text, "Standard")
            txt_PrMulta.Text = Format(txt_PrMulta.Text, "Standard")
            txt_PrDesconto_Financeiro.Text = Format(txt_PrDesconto_Financeiro.Text, "Standard")
            txt_PrDesconto_Boleto.Text = Format(txt_PrDesconto_Boleto.Text, "Standard")
            ' The Funrural share keeps five decimals. For example, 1234.5 becomes "1,234.50000" in
            ' a culture that groups with commas.
            txt_PrCota_Capital_Funrural.Text = Format(CDbl(txt_PrCota_Capital_Funrural.Text), "#,#####0.00000")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the close is final and releases both form-level recordsets. A recordset is closed
    ''' only while its State is 1.
    ''' </summary>
    Private Sub frm_Clientes_Configuracao_Financeira_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbClientes.State = 1 Then TbClientes.Close()
            TbClientes = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' Libera_Form receives the form once its recordsets are released.
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The save prompt runs only for users whose TbPermissoes row allows changes, and only while an
    ''' edit is pending (btn_Editar disabled).
    ''' </summary>
    Private Sub frm_Clientes_Configuracao_Financeira_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                       MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.AbortRetryIgnore, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and skips the ErrorProvider check below.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' Yes saves through the same Gravar(0) path that Novo uses.
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' No discards the edit. It clears the main form's ErrorProvider, and
                            ' when the MDI parent is closing it disposes this form at once.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                ' Whether the close goes ahead depends on what Verifica_ErrorProvider returns for
                ' this form. After a No answer, the provider has just been cleared.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
