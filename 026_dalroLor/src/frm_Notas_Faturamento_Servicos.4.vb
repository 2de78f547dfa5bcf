' Runs the service-item screen of a billing note. It sets buttons and field access from the
' command state and the user's permission flags, fills price, commission and withheld-tax rates
' from database lookups, and opens the note report or edit mode. Controla_Botoes is the hub:
' Alterar calls it with 3, and its 1 and 4 branches reset or snapshot the screen data vectors used
' for change logging. After any branch it reloads the adjustment-type combo, whose enabled state
' depends on btn_Salvar having just been set. Get_Aliquota_Impostos first runs
' Bloqueia_Aliquota_Impostos to decide which rate boxes are editable, then fills their values.
' Lookups open ADODB recordsets on ConexaoBd.CnBanco with client-side cursors and report progress
' through st_Status.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports nMivorio.Utils.Extensions

Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form


#Region "Controla_Botoes"
    ''' <summary>
    ''' Sets the screen for a command state: 1 prepares a new item, 3 opens the current item for
    ''' editing, and 4 locks the screen after a save. Any other value matches no Case, so it changes
    ''' no buttons, but it still runs HabilitarValorUnitario and CarregarTiposAjustes.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text repaint before the database work below blocks the UI
            ' thread.
            Application.DoEvents()

            Me.Tag = ""
            ' With none of the include, delete or change permissions, fields go to mode 2 and
            ' every editing button is disabled. The Select is skipped, so HabilitarValorUnitario
            ' is not called. CarregarTiposAjustes still runs and keeps the combo disabled because
            ' btn_Salvar is off.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Procedures.Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1   ' Sem Registro
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' Only include permission opens the fields and the save and delete
                            ' buttons for a new item. Without it the fields stay in mode 2.
                            Call Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Procedures.Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' If Set_Registro_Bloqueado returns True the Sub leaves at once.
                        ' Everything after it is skipped, including the combo load and the
                        ' "Pronto." status, so the status bar keeps its "Aguarde..." text.
                        Call Procedures.Configura_Campos(Me)

                        ' Bloqueia a Tabela para a Inclusão do Serviço
                        If Procedures.Set_Registro_Bloqueado(True, 1, TbNotaFaturamentoCabecalho, Me) Then Exit Sub

                        ' Both vectors are reset to one-element arrays. Case 4 writes the change
                        ' log only when the previous vector has more than one element, so the
                        ' first save of a new item logs nothing. For example, after Case 1
                        ' Vetor_Dados_Anterior.Length is 1, the first Case 4 skips
                        ' Grava_Vetor_Dados_Tela, and from then on Anterior holds the loaded
                        ' snapshot.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}
                        ' Clearing the stored adjustment type makes CarregarTiposAjustes select 0
                        ' for a new item unless a caller passes a value.
                        _codigoTipoAjuste = 0

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        lbl_Tabela_Preco.Text = ""
                        lbl_Tabela_Preco_Nome.Text = ""

                        If txt_Servico.Enabled Then txt_Servico.Focus()

                        ' The foreign-currency unit value is editable when either the note form or
                        ' the NFSe form has a numeric currency code.
                        If IsNumeric(frm_Notas_Faturamento.txt_Moeda.Text) Or IsNumeric(frm_Notas_Faturamento_NFSe.txt_Moeda.Text) Then
                            txt_VlUnitario_Moeda.Enabled = True
                            lab_VlUnitario_Moeda.Enabled = True
                        Else
                            txt_VlUnitario_Moeda.Enabled = False
                            lab_VlUnitario_Moeda.Enabled = False
                        End If

                        ' The commission percent and the three CME controls follow per-user flags
                        ' rather than the table permissions.
                        If X_Comissao_NF Then
                            txt_PrComissao.Enabled = True
                        Else
                            txt_PrComissao.Enabled = False
                        End If

                        If X_Altera_CME Then
                            lkb_CME.Enabled = True
                        Else
                            lkb_CME.Enabled = False
                        End If

                        If X_Altera_CME Then
                            txt_CME.Enabled = True
                        Else
                            txt_CME.Enabled = False
                        End If

                        If X_Altera_CME Then
                            btn_CME.Enabled = True
                        Else
                            btn_CME.Enabled = False
                        End If

                        Call Formata_Campos()

                        ' When the user's configuration has an internal seller code above zero,
                        ' frm_Chamou is set to this form first, the seller is loaded, and the
                        ' seller's Validating handler is called directly with a fresh
                        ' CancelEventArgs, as if the user had left that field. Otherwise the
                        ' seller comes from the customer.
                        If CodigoVendedorInternoConfigUsuario > 0 Then
                            frm_Chamou = Me.Name
                            Call ObterVendedorInternoConfiguracaoDoUsuario()
                            Call txt_Vendedor_Validating(Me, New System.ComponentModel.CancelEventArgs)
                        Else
                            Call Get_Vendedor_Cliente()
                        End If
                        ' Header data is loaded last, after the seller has been resolved.
                        Call Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()
                        ' The unit-value reason field starts hidden on every new item.
                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False

                    Case 3 ' Alterando
                        ' Without change permission, Case 3 leaves every button and field as it
                        ' was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Procedures.Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                            If IsNumeric(frm_Notas_Faturamento.txt_Moeda.Text) Or IsNumeric(frm_Notas_Faturamento_NFSe.txt_Moeda.Text) Then
                                txt_VlUnitario_Moeda.Enabled = True
                                lab_VlUnitario_Moeda.Enabled = True
                            Else
                                txt_VlUnitario_Moeda.Enabled = False
                                lab_VlUnitario_Moeda.Enabled = False
                            End If

                            ' Habilita_Campo(1) has just enabled every field, so the tax rate
                            ' boxes are narrowed again to the taxes the current CME withholds. If
                            ' txt_CME is not numeric they stay as Habilita_Campo left them.
                            Call Bloqueia_Aliquota_Impostos()

                            If X_Comissao_NF Then
                                txt_PrComissao.Enabled = True
                            Else
                                txt_PrComissao.Enabled = False
                            End If

                            If X_Altera_CME Then
                                lkb_CME.Enabled = True
                            Else
                                lkb_CME.Enabled = False
                            End If

                            If X_Altera_CME Then
                                txt_CME.Enabled = True
                            Else
                                txt_CME.Enabled = False
                            End If

                            If X_Altera_CME Then
                                btn_CME.Enabled = True
                            Else
                                btn_CME.Enabled = False
                            End If
                        End If

                    Case 4   ' Gravando
                        ' After a save, fields go back to mode 2. Novo and Editar depend only on
                        ' their permissions, and Salvar, Excluir and Cancelar go off.
                        Call Procedures.Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Snapshot of the saved screen values. It is compared with the previous
                        ' snapshot to log what changed for this lbl_ID.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_SERVICOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline, so the next save logs only
                        ' the changes made after this one.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
                ' Runs after whichever Case ran. It overrides whatever Habilita_Campo set for
                ' txt_VlUnitario with the user's own unit-value flag.
                Call HabilitarValorUnitario()
            End If

            ' Must come after the button setup, because the combo's enabled state reads
            ' btn_Salvar.
            Call CarregarTiposAjustes()

            Call Atualizar_Menu_Status("Pronto.")
        Catch ex As Exception
            TratarException(ex, Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Selects the passed code, or else the stored _codigoTipoAjuste, but only on a credit or debit
    ''' note. Any other note shows 0. For example, a regular note with _codigoTipoAjuste = 2 still
    ''' shows 0.
    ''' </summary>
    Private Sub CarregarTiposAjustes(Optional codigoTipoAjuste As ENFSeTipoAjusteBaseCalculo? = Nothing)
        Dim isNotaComTipoAjuste As Boolean = IsNotaFiscalCreditoDebito()
        Dim codigoTipoAjusteSelecionado As ENFSeTipoAjusteBaseCalculo = If(isNotaComTipoAjuste, If(codigoTipoAjuste, _codigoTipoAjuste), 0)

        ' Fills the combo with every ENFSeTipoAjusteBaseCalculo value and selects the chosen code
        ' as an Integer.
        Call Procedures.AtualizarDadosComboBox(cmb_TipoAjuste, UtilitarioEnumerador.ObterTodos(Of ENFSeTipoAjusteBaseCalculo)(), CInt(codigoTipoAjusteSelecionado), False, False, 0)
        ' The adjustment type can be edited only on a credit or debit note, and only while adding
        ' or editing, which is when btn_Salvar is on. For this reason the combo is loaded after
        ' the buttons have been set.
        cmb_TipoAjuste.Enabled = isNotaComTipoAjuste AndAlso btn_Salvar.Enabled
    End Sub

    ''' <summary>
    ''' Looks up the note by the launch number in ed_Lancamento, so a non-numeric value there makes
    ''' CInt throw. A missing note gives finalidade 0 through the null-conditional, and only Debito
    ''' or Credito returns True.
    ''' </summary>
    Private Function IsNotaFiscalCreditoDebito() As Boolean
        Dim notaFiscal As NotaFiscal = _faturamentoServicoBusca.ObterNotaFiscal(CInt(ed_Lancamento.Text))
        Dim numeroFinalidade As Integer = If(notaFiscal?.NumeroFinalidadeNfe, 0)
        Dim codigoFinalidade As ENFSeFinalidade = numeroFinalidade.ToEnum(Of ENFSeFinalidade)(Nothing).Value
        Return {ENFSeFinalidade.Debito, ENFSeFinalidade.Credito}.Contains(codigoFinalidade)
    End Function

#Region "Habilitar Valor Unitario"
    ''' <summary>
    ''' txt_VlUnitario is editable only when the user's database flag allows it. This queries the
    ''' database on every call.
    ''' </summary>
    Private Sub HabilitarValorUnitario()
        If ObterPermissaoValorUnitarioUsuario() Then
            txt_VlUnitario.Enabled = True
        Else
            txt_VlUnitario.Enabled = False
        End If
    End Sub

    Private Function ObterPermissaoValorUnitarioUsuario() As Boolean
        ' Reads X_ALTERA_VALOR_FATURAMENTO for the logged-in Codigo_Usuario from TBL_USUARIOS.
        Return retornarValorConsulta(Of Boolean)($"SELECT X_ALTERA_VALOR_FATURAMENTO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Codigo_Usuario}", False, False)
    End Function
#End Region

#Region "Get_Tabela_Preco"

    ''' <summary>
    ''' Fills the unit value and commission from a price table in stages. It tries the customer's
    ''' own table first, then the table set for this branch and company. Within the chosen table it
    ''' tries an item matching the payment form or wallet, then an item with neither. Nothing is
    ''' touched unless service, customer and payment form are all numeric.
    ''' </summary>
    Private Sub Get_Tabela_Preco()
        Dim TbTabelaPrecos As ADODB.Recordset = Nothing
        Try
            If Not IsNumeric(txt_Servico.Text) Then Exit Sub
            If Not IsNumeric(Dados_Cabecalho.Cod_Entidade.Text) Then Exit Sub
            If Not IsNumeric(Dados_Cabecalho.Cod_Forma_Pagamento.Text) Then Exit Sub

            st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            Application.DoEvents()

            TbTabelaPrecos = New ADODB.Recordset
            Dim StrBusca As String = ""
            Dim CodigoTabela As Long

            With TbTabelaPrecos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Pesquiso primeiro se o Cliente tem Tabela de Preco
                StrBusca = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Dados_Cabecalho.Cod_Entidade.Text
                Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbTabelaPrecos, StrBusca)
                StrBusca = String.Empty

                ' Caso o Cliente não tenha define uma Tabela de Preços pesquisa se tem alguma específica desta Empresa
                If .RecordCount > 0 Then
                    ' The customer row exists but has no numeric table code, for example NULL, so
                    ' the branch and company view is searched instead. When the customer row is
                    ' absent there is no fallback, and the Sub ends with no table.
                    If Not IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        .Close()

                        StrBusca = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_ENTIDADE = " & Dados_Cabecalho.Cod_Entidade.Text
                        Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbTabelaPrecos, StrBusca)
                        StrBusca = String.Empty
                    End If
                End If

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        ' The code is kept in a local because the same recordset is closed and
                        ' reused for the item query.
                        CodigoTabela = CLng(.Fields("CD_TABELA_PRECO").Value)

                        ' The label shows which table supplied the price, and stays blank when
                        ' none is found.
                        lbl_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value

                        st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                        Application.DoEvents()

                        .Close()

                        ' Olha a Tabela de Preco do Cliente Combinação Servico X Produto X CFOP obtida na Empresa
                        StrBusca = "SELECT VL_UNITARIO, PR_COMISSAO, PR_DESCONTO " &
                                   "FROM DBO.SEL_TABELA_PRECOS_ITENS " &
                                   "WHERE CD_TABELA_PRECO = " & CodigoTabela &
                                   " AND CD_MATERIAL = " & txt_Servico.Text &
                                   " AND (CD_FORMA_PAGAMENTO = " & Dados_Cabecalho.Cod_Forma_Pagamento.Text &
                                   " OR CD_CARTEIRA = " & CLng(Val(Dados_Cabecalho.Cod_Carteira.Text)) & ")"
                        ' The wallet code passes through Val and CLng, so an empty or non-numeric
                        ' wallet becomes 0 instead of breaking the SQL. A row matching either the
                        ' payment form or the wallet qualifies, and only the first row returned is
                        ' read.
                        Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbTabelaPrecos, StrBusca)
                        StrBusca = String.Empty

                        ' If a matching row exists but its VL_UNITARIO is 0, nothing is filled and
                        ' the generic row is not tried, because that search runs only when no row
                        ' matched.
                        If .RecordCount > 0 Then
                            ' Confere se para a Combinção de Serviço X CFOP existe um Valor Unitario 
                            If .Fields("VL_UNITARIO").Value > 0 Then
                                ' Values are copied only when positive, so a zero in the table
                                ' never overwrites what the user typed.
                                txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value

                                ' Como a % de Desconto esta informada no Produto eu não mais obtenho da Tabela
                                If .Fields("PR_COMISSAO").Value > 0 Then
                                    txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                                End If
                            End If
                        Else
                            ' Não existindo pesquisa apenas o Produto
                            st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                            Application.DoEvents()

                            .Close()

                            ' Olha a Tabela de Preco do Cliente Combinação Servico X Produto X Sem Forma Pagto para ver se existe
                            StrBusca = "SELECT VL_UNITARIO, PR_COMISSAO, PR_DESCONTO " &
                                       "FROM DBO.SEL_TABELA_PRECOS_ITENS " &
                                       "WHERE CD_TABELA_PRECO = " & CodigoTabela &
                                       " AND CD_MATERIAL = " & txt_Servico.Text &
                                       " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL"
                            ' The fallback takes only rows with both payment form and wallet
                            ' empty, meaning a price valid for any payment.
                            Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbTabelaPrecos, StrBusca)
                            StrBusca = String.Empty

                            If .RecordCount > 0 Then
                                ' Confere se para a Combinção de Serviço X CFOP existe um Valor Unitario 
                                If .Fields("VL_UNITARIO").Value > 0 Then
                                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value

                                    ' Como a % de Desconto esta informada no Produto eu não mais obtenho da Tabela
                                    If .Fields("PR_COMISSAO").Value > 0 Then
                                        txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                .Close()
                TbTabelaPrecos = Nothing
            End With

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' The recordset is closed on error only if it was actually left open, so a failure
            ' before or between queries does not raise a second error.
            If TbTabelaPrecos IsNot Nothing AndAlso TbTabelaPrecos.State = ADODB.ObjectStateEnum.adStateOpen Then TbTabelaPrecos.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Enables each INSS, IRRF and CSLL rate box with its label only when the CME record withholds
    ''' that tax. An unknown CME code disables all three. A non-numeric CME exits before anything
    ''' changes.
    ''' </summary>
    Private Sub Bloqueia_Aliquota_Impostos()
        Try
            If Not IsNumeric(txt_CME.Text) Then Exit Sub

            Dim ImpostoINSS As Boolean = False
            Dim ImpostoCSLL As Boolean = False
            Dim ImpostoIRRF As Boolean = False

            st_Status.Text = "Aguarde... Pesquisando se Calculo Natureza Estoque."
            Application.DoEvents()

            Dim TbCNE As New ADODB.Recordset
            Dim StrBusca As String

            With TbCNE
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Get Impostos Retidos
                StrBusca = "SELECT X_INSS, X_CSLL, X_IRRF FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text
                Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbCNE, StrBusca)
                StrBusca = String.Empty
                If .RecordCount > 0 Then
                    ' The database flag values are converted to Boolean on assignment.
                    ImpostoINSS = .Fields("X_INSS").Value
                    ImpostoCSLL = .Fields("X_CSLL").Value
                    ImpostoIRRF = .Fields("X_IRRF").Value
                Else
                    ImpostoINSS = False
                    ImpostoCSLL = False
                    ImpostoIRRF = False
                End If

                .Close()
                TbCNE = Nothing
            End With

            ' Only enabled state changes here. The rate values are set by Get_Aliquota_Impostos.
            If Not ImpostoINSS Then
                txt_AliquotaINSS.Enabled = False
                lab_AliquotaINSS.Enabled = False
            Else
                txt_AliquotaINSS.Enabled = True
                lab_AliquotaINSS.Enabled = True
            End If

            If Not ImpostoIRRF Then
                txt_AliquotaIRRF.Enabled = False
                lab_AliquotaIRRF.Enabled = False
            Else
                txt_AliquotaIRRF.Enabled = True
                lab_AliquotaIRRF.Enabled = True
            End If

            If Not ImpostoCSLL Then
                txt_AliquotaCSLL.Enabled = False
                lab_AliquotaCSLL.Enabled = False
            Else
                txt_AliquotaCSLL.Enabled = True
                lab_AliquotaCSLL.Enabled = True
            End If

            Call Formata_Campos()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets enabled state through Bloqueia_Aliquota_Impostos, then reads the same CME flags again
    ''' for its own locals. Each withheld tax gets the company's service rate and the others get 0.
    ''' It then fills ISS and reapplies the CME permissions.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos()
        Try
            Dim ImpostoINSS As Boolean = False
            Dim ImpostoCSLL As Boolean = False
            Dim ImpostoIRRF As Boolean = False

            If Not IsNumeric(txt_CME.Text) Then Exit Sub

            ' Verifica os impostos e bloqueio a aliquota
            Call Bloqueia_Aliquota_Impostos()

            st_Status.Text = "Aguarde... Pesquisando se Calculo Natureza Estoque."
            Application.DoEvents()

            Dim TbCNE As New ADODB.Recordset
            Dim StrBusca As String

            With TbCNE
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Get Impostos Retidos
                StrBusca = "SELECT X_INSS, X_CSLL, X_IRRF FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text
                Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbCNE, StrBusca)
                StrBusca = String.Empty
                If .RecordCount > 0 Then
                    ImpostoINSS = .Fields("X_INSS").Value
                    ImpostoCSLL = .Fields("X_CSLL").Value
                    ImpostoIRRF = .Fields("X_IRRF").Value
                Else
                    ImpostoINSS = False
                    ImpostoCSLL = False
                    ImpostoIRRF = False
                End If

                .Close()
                TbCNE = Nothing
            End With

            st_Status.Text = "Aguarde... Pesquisando Aliquotas dos Impostos."
            Application.DoEvents()

            Dim TbImposto As New ADODB.Recordset

            With TbImposto
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Verifica os impostos se recolhe ou não
                StrBusca = "SELECT PR_INSS_SERVICO, PR_IRRF_SERVICO, PR_CSSL_SERVICO FROM DBO.TBL_IMPOSTOS WHERE CD_EMPRESA = " & Codigo_Empresa
                ' The company's rates come from TBL_IMPOSTOS for Codigo_Empresa. If there is no
                ' row, all three rates become 0 whatever the CME flags say.
                Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbImposto, StrBusca)
                StrBusca = String.Empty

                If .RecordCount > 0 Then
                    Dim ds_Produtos_Configuracoes As New DataSet

                    ' Carrega as Alterações que para este serviço de Materiais_Servicos
                    ds_Produtos_Configuracoes = Get_Configuracoes_Materiais_Servicos(txt_Servico.Text)

                    ' Verifica o valor do INSS
                    If Not ImpostoINSS Then
                        txt_AliquotaINSS.Text = 0
                    Else
                        txt_AliquotaINSS.Text = .Fields("PR_INSS_SERVICO").Value

                        If ds_Produtos_Configuracoes.Tables.Count > 0 Then
                            If ds_Produtos_Configuracoes.Tables(0).Rows.Count > 0 Then
                                ' The override applies only when the service value is numeric and
                                ' above zero, with the text compared numerically. For example, a
                                ' company INSS of 11 with a service PR_INSS of 3.5 gives 3.5,
                                ' while an empty or 0 PR_INSS keeps 11.
                                If IsNumeric(ds_Produtos_Configuracoes.Tables.Item(0).Rows(0)("PR_INSS").ToString) AndAlso ds_Produtos_Configuracoes.Tables.Item(0).Rows(0)("PR_INSS").ToString > 0 Then
                                    txt_AliquotaINSS.Text = ds_Produtos_Configuracoes.Tables.Item(0).Rows(0)("PR_INSS").ToString
                                End If
                            End If
                        End If
                    End If

                    ' Verifica o valor do IRRF
                    If Not ImpostoIRRF Then
                        txt_AliquotaIRRF.Text = 0
                    Else
                        txt_AliquotaIRRF.Text = .Fields("PR_IRRF_SERVICO").Value

                        If ds_Produtos_Configuracoes.Tables.Count > 0 Then
                            If ds_Produtos_Configuracoes.Tables(0).Rows.Count > 0 Then
                                If IsNumeric(ds_Produtos_Configuracoes.Tables.Item(0).Rows(0)("PR_IRRF").ToString) AndAlso ds_Produtos_Configuracoes.Tables.Item(0).Rows(0)("PR_IRRF").ToString > 0 Then
                                    txt_AliquotaIRRF.Text = ds_Produtos_Configuracoes.Tables.Item(0).Rows(0)("PR_IRRF").ToString
                                End If
                            End If
                        End If
                    End If

                    ' Verifica o valor do CSLL
                    If Not ImpostoCSLL Then
                        txt_AliquotaCSLL.Text = 0
                    Else
                        ' The company column is named PR_CSSL_SERVICO and is read under that name
                        ' for the CSLL rate.
                        txt_AliquotaCSLL.Text = .Fields("PR_CSSL_SERVICO").Value
                    End If
                Else
                    txt_AliquotaINSS.Text = 0
                    txt_AliquotaIRRF.Text = 0
                    txt_AliquotaCSLL.Text = 0
                End If

                .Close()
                TbImposto = Nothing
            End With

            ' ISS is resolved separately from the service, the customer and the city typed on the
            ' NFSe form.
            Call Get_Aliquota_ISS(txt_AliquotaISS, txt_Servico.Text, Dados_Cabecalho.Cod_Entidade.Text, frm_Notas_Faturamento_NFSe.txt_Cidade.Text)

            Call Formata_Campos()

            ' Reapplied here because this Sub can run outside Controla_Botoes, and the CME
            ' controls must still follow X_Altera_CME.
            If X_Altera_CME Then
                lkb_CME.Enabled = True
            Else
                lkb_CME.Enabled = False
            End If

            If X_Altera_CME Then
                txt_CME.Enabled = True
            Else
                txt_CME.Enabled = False
            End If

            If X_Altera_CME Then
                btn_CME.Enabled = True
            Else
                btn_CME.Enabled = False
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Relatório"

    ''' <summary>
    ''' Prints the current note. The item is saved first when it has no ID yet, and the report is
    ''' skipped if the save did not produce one.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' Caso o Cliente não grave a Nota e passe direto para o botão imprimir
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                ' A disabled Editar button with change permission means the screen is already in
                ' add or edit mode, so the user is offered a save before printing possibly unsaved
                ' changes.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' The print-settings form is centred before the report is built.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The shared report filter is set before Centra_Relatorio, limiting the report to this
            ' note's launch number.
            Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & ed_Lancamento.Text
            Call Procedures.Centra_Relatorio("rel_NotaFaturamento.lay", "DADOS DA NOTA FISCAL DE VENDA.", "Relatório de Nota Fiscal de Venda", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Alterar"

    ''' <summary>
    ''' Enters edit mode after three guards in order: the general edit permission, the Editar
    ''' button, and the allowed number of days since ed_DtCadastro. Only then does it call
    ''' Controla_Botoes(3).
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not IsPermitirAlterar() Then Exit Sub
            ' Editar is enabled only after a save (Case 4) with change permission, so this refuses
            ' to run while the item is already being added or edited.
            If Not btn_Editar.Enabled Then Exit Sub

            ' Records older than the allowed number of days since registration cannot be edited.
            If Not Procedures.Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then Exit Sub

            Call Controla_Botoes(3)
            ' Focus is set only if Habilita_Campo left the service field enabled, because Focus on
            ' a disabled control does nothing useful.
            If txt_Servico.Enabled Then txt_Servico.Focus()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
