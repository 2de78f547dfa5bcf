' Prepares the form for settling one receivable (CR) or payable (CP) title when it loads. It first
' reads user, filial and financial configuration rows into form-level flags and account codes. It
' then branches on Variaveis.frm_Chamou to load the header, reset the entry with Novo(0) and list
' earlier receipts or payments. Still in that branch, it checks the entity's open advances and
' offers to use their balance as the paid value. Afterwards the first two letters of lab_Origem
' drive pending-title alerts and the defaults for payment form and accounting accounts, which are
' filled by calling the field Validating handlers directly. Last come the currency quotation, the
' totalizer and field formatting.
Imports System.Reflection
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Enumeradores.NotaFiscal
Imports Mivorio.Empresarial.Bibliotecas.ExtensoesGarvizo
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade
Imports Mivorio.Empresarial.UI.Seletores
Imports Mivorio.Empresarial.Negocios.Cadastros.Fornecedores
Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits Form

    ''' <summary>
    ''' All setup runs inside one Try, so an exception at any step skips every later step and is
    ''' reported through Trata_Erros, leaving the form only partly prepared.
    ''' </summary>
    Private Sub frm_Financeiro_Baixa_Titulos_Baixa_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The tab order is applied to the form's controls with the AcrossFirst scheme before any
        ' data is loaded.
        Dim obj = New nMivorio.TabOrder.TabOrderManager(Me)
        Dim aScheme As nMivorio.TabOrder.TabOrderManager.TabScheme
        Try
            aScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst

            obj.SetTabOrder(aScheme)


            ' The BancoContexto from the Ninject kernel is shared by AdequacaoRamoAtividadeServico
            ' here and BuscaFilialServico below, both scoped to the current company.
            _contextoIoC = Mivorio.Empresarial.Negocios.IoC.Kernel.[Get](Of BancoContexto)()
            _adequacaoRamoAtividadeServico = New AdequacaoRamoAtividadeServico(_contextoIoC, Variaveis.Codigo_Empresa)

            ' The advance totals are Strings that receive numbers. VB converts the 0 to "0" here,
            ' and converts the text back to Double when the totals are subtracted and compared
            ' further down.
            Dim Vl_Saida_Adto As String = 0
            Dim Vl_Entrada_Adto As String = 0
            Dim Saldo_Adto As String = 0
            ' Historic and account codes start empty, so the IsNumeric checks made before filling
            ' txt_Historico fail when the filial row does not supply them.
            Dim Cd_Historico_Adto_Cliente As String = String.Empty
            Dim Cd_Historico_Adto_Fornecedor As String = String.Empty
            Dim Cd_Conta_Outros_Acrescimos_CP As String = String.Empty
            Dim Cd_Conta_Outras_Deducoes_CP As String = String.Empty
            Dim Cd_Conta_Outros_Acrescimos_CR As String = String.Empty
            Dim Cd_Conta_Outras_Deducoes_CR As String = String.Empty
            ' The unit-value decimal places come from the current filial of the current company.
            casasDecimaisValorUnitario = New BuscaFilialServico(_contextoIoC).BuscarFilial(Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa).CasasDecimaisValorUnitario
            Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, nav_Bar)

            Alinha_Header()

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)  '<= Carrega Configuração salva do usuário

            Carrega_Configuracoes_Usuario()

            Procedures.Cria_TxtFoco(Me)

            Dim DS_Configuracao_Usuario As New Data.DataSet
            DS_Configuracao_Usuario = Get_Configuracoes_Usuario()

            ' Only the first row of the first table is read. With no table or no row, the flags
            ' keep whatever values they already had.
            If DS_Configuracao_Usuario.Tables.Count > 0 Then
                If DS_Configuracao_Usuario.Tables(0).Rows.Count > 0 Then

                    ' CBool on the column text accepts "True"/"False" or numeric text such as "1".
                    ' Empty or null text raises, which jumps to the outer Catch and aborts the
                    ' load.
                    X_Baixa_Remessa = CBool(DS_Configuracao_Usuario.Tables(0).Rows(0)("X_BAIXA_FINANCEIRO_COM_REMESSA").ToString())
                    X_Autoriza_Desconto_Titulo_Vencido = CBool(DS_Configuracao_Usuario.Tables(0).Rows(0)("X_AUTORIZA_DESCONTO_TITULO_VENCIDO").ToString())
                    ' Only this flag has its own guard: any failure reading or converting
                    ' X_PERMITE_LIBERAR_VENDA_APRAZO, including a missing column, leaves it True.
                    Try
                        X_Permite_Venda_APrazo = CBool(DS_Configuracao_Usuario.Tables(0).Rows(0)("X_PERMITE_LIBERAR_VENDA_APRAZO").ToString())
                    Catch ex As Exception
                        X_Permite_Venda_APrazo = True
                    End Try

                End If
            End If

            Dim DS_Configuracao_Filial As New Data.DataSet
            DS_Configuracao_Filial = Get_Configuracoes_Filial()

            If DS_Configuracao_Filial.Tables.Count > 0 Then

                If DS_Configuracao_Filial.Tables(0).Rows.Count > 0 Then

                    ' The cost regime is stored as text and compared numerically when the costs
                    ' button is checked.
                    Nr_Regime_Apuracao_Custo = DS_Configuracao_Filial.Tables(0).Rows(0)("NR_REGIME_APURACAO_CUSTOS").ToString()

                    ' The CR other-additions and other-deductions accounts are taken only when the
                    ' client advance historic is numeric. Without that historic, both CR accounts
                    ' stay empty even if the filial row has them.
                    If IsNumeric(DS_Configuracao_Filial.Tables(0).Rows(0)("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString) Then
                        Cd_Historico_Adto_Cliente = DS_Configuracao_Filial.Tables(0).Rows(0)("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString
                        Cd_Conta_Outros_Acrescimos_CR = DS_Configuracao_Filial.Tables(0).Rows(0)("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").ToString()
                        Cd_Conta_Outras_Deducoes_CR = DS_Configuracao_Filial.Tables(0).Rows(0)("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").ToString()
                    End If

                    ' The supplier side follows the same rule: both CP accounts depend on the
                    ' supplier advance historic being numeric.
                    If IsNumeric(DS_Configuracao_Filial.Tables(0).Rows(0)("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").ToString) Then
                        Cd_Historico_Adto_Fornecedor = DS_Configuracao_Filial.Tables(0).Rows(0)("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").ToString
                        Cd_Conta_Outros_Acrescimos_CP = DS_Configuracao_Filial.Tables(0).Rows(0)("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").ToString()
                        Cd_Conta_Outras_Deducoes_CP = DS_Configuracao_Filial.Tables(0).Rows(0)("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").ToString()
                    End If

                End If

            End If

            ' Or evaluates both comparisons. A regime value of 0 or 1 disables btn_Custos; any
            ' other value leaves the button's enabled state untouched.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 1 Then btn_Custos.Enabled = False

            ' DoEvents lets the status bar repaint before the access-count queries run.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()

            ' A numeric group code makes the group's account access table decide; otherwise the
            ' user's own access rows decide. One or more rows sets Usa_Controle_Conta_Corrente to
            ' 1, and none sets it to 0.
            If IsNumeric(Cod_Grupo_Usuario) Then
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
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

            ' These financial flags use the same CBool rule as the user flags, with no per-field
            ' fallback, so any empty value aborts the load.
            Ds_Configuracao_Financeira = Get_Configuracoes_Financeiras()

            If Ds_Configuracao_Financeira.Tables.Count > 0 Then

                If Ds_Configuracao_Financeira.Tables(0).Rows.Count > 0 Then

                    X_Regra_Pagamento_Maior = CBool(Ds_Configuracao_Financeira.Tables(0).Rows(0)("X_REGRA_PAGAMENTO_RECEBIMENTO_MAIOR").ToString())
                    X_Alerta_CP_Pendente = CBool(Ds_Configuracao_Financeira.Tables(0).Rows(0)("X_ALERTA_CP_PENDENTE_BAIXAR_CR").ToString())
                    X_Alerta_CR_Pendente = CBool(Ds_Configuracao_Financeira.Tables(0).Rows(0)("X_ALERTA_CR_PENDENTE_BAIXAR_CP").ToString())
                    X_Exibe_Situacao_Baixa_Titulo = CBool(Ds_Configuracao_Financeira.Tables(0).Rows(0)("X_EXIBE_SITUACAO_BAIXA_TITULO").ToString())
                    X_Gerar_Multa_Separado = CBool(Ds_Configuracao_Financeira.Tables(0).Rows(0)("X_CONTABLIZA_MULTA_SEPARADO_BAIXA").ToString())
                    X_Permite_Baixa_Titulo_Cheque_Valor_Diferente = CBool(Ds_Configuracao_Financeira.Tables(0).Rows(0)("X_PERMITE_BAIXA_TITULO_CHEQUE_VALOR_DIFERENTE").ToString())
                    X_Solicita_Impressao_Recibo = CBool(Ds_Configuracao_Financeira.Tables(0).Rows(0)("X_SOLICITA_IMPRESSAO_RECIBO").ToString())
                    X_Abrir_Custos_CR = CBool(Ds_Configuracao_Financeira.Tables(0).Rows(0)("X_ABRIR_CUSTOS_AUTOMATICAMENTE_CR").ToString())
                    X_Abrir_Custos_CP = CBool(Ds_Configuracao_Financeira.Tables(0).Rows(0)("X_ABRIR_CUSTOS_AUTOMATICAMENTE_CP").ToString())

                End If

            End If

            ' Both recordsets share the global connection and use a client-side cursor. ADO then
            ' gives a reliable RecordCount once they are opened elsewhere.
            TbFinanceiroBaixaTitulos.ActiveConnection = CnBanco
            TbFinanceiroBaixaTitulos.CursorLocation = CursorLocationEnum.adUseClient

            TbFinanceiroBaixaTitulos_Total.ActiveConnection = CnBanco
            TbFinanceiroBaixaTitulos_Total.CursorLocation = CursorLocationEnum.adUseClient

            ' With no detail rows, the paid value starts as the full outstanding balance. The
            ' advance logic below may overwrite it.
            If Me.dgv_Detalhamento.RowCount <= 0 Then

                txt_VlRecebido.Text = ed_VlSaldo.Text

            End If

            Dim SQL As String = ""
            ' The filial-validation flag comes from the single system default configuration row.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' The caller's form name selects the mode. Any other name leaves X_Baixa_CR and
            ' X_Baixa_CP untouched and skips the header, reset and advance steps.
            Select Case Variaveis.frm_Chamou

                Case "frm_Financeiro_Baixa_Titulos_Contas_AReceber"

                    X_Baixa_CR = True

                    lab_Origem.Text = "CR - CONTAS A RECEBER"
                    label12.text = "Valor Recebido"
                    label13.text = "Data Recebimento"

                    ' Header, reset and receipt loading run before the advance check, which reads
                    ' ed_Entidade and ed_VlSaldo.
                    Carrega_Dados_Cabecalho()

                    Novo(0)

                    Carrega_Recebimentos()

                    ' The advance and currency steps run only when the current row of the calling
                    ' form's receivables grid has a positive VL_SALDO. A grid with no current row
                    ' raises into the Catch.
                    If frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("VL_SALDO").Value > 0 Then
                        ' Lista os Adiantamentos do Cliente
                        If IsNumeric(ed_Entidade.Text) AndAlso Variaveis.X_Permitir_Baixar_Adto = True Then
                            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Cliente atual tem Adiantamentos."
                            Application.DoEvents()

                            Dim TbAdtos As New ADODB.Recordset
                            SQL = ""
                            With TbAdtos
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                            End With

                            ' Each query groups by current account, entity and the client flag.
                            ' HAVING keeps this entity's client advances, and the filial filter is
                            ' dropped when advances of all filiais are shown. With advances in
                            ' several accounts, one row per account comes back and only the first
                            ' row is read.
                            If Not Variaveis.X_Exibir_Adiantamentos_Todas_Filiais Then
                                SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
         "HAVING CD_ENTIDADE = " & ed_Entidade.Text & " AND X_ADTO_CLIENTE = 1 "
                            Else
                                SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
       "HAVING CD_ENTIDADE = " & ed_Entidade.Text & " AND X_ADTO_CLIENTE = 1 "
                            End If
                            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAdtos, SQL)
                            SQL = ""

                            If TbAdtos.RecordCount > 0 Then Vl_Saida_Adto = TbAdtos.Fields("VL_SAIDA").Value

                            ' The same recordset is reused for the entry total, so it is closed
                            ' before the second query opens it.
                            If TbAdtos.State = 1 Then TbAdtos.Close()
                            If Not Variaveis.X_Exibir_Adiantamentos_Todas_Filiais Then
                                SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
         "HAVING CD_ENTIDADE = " & ed_Entidade.Text & " AND X_ADTO_CLIENTE = 1"
                            Else
                                SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE " &
         "HAVING CD_ENTIDADE = " & ed_Entidade.Text & " AND X_ADTO_CLIENTE = 1 "
                            End If
                            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAdtos, SQL)
                            SQL = ""

                            If TbAdtos.RecordCount > 0 Then Vl_Entrada_Adto = TbAdtos.Fields("VL_ENTRADA").Value

                            ' A client's open advance is entries minus exits, the reverse of the
                            ' supplier case. For example, entries 500 and exits 200 give 300,
                            ' which "Standard" formatting turns into text such as "300.00" in the
                            ' current culture's format.
                            Saldo_Adto = Vl_Entrada_Adto - Vl_Saida_Adto
                            Saldo_Adto = Format(Saldo_Adto, "Standard")

                            ' Only a positive balance prompts. The question defaults to No through
                            ' vbDefaultButton2.
                            If Saldo_Adto > 0 Then

                                If MsgBox("Atenção! O Cliente Atual possui adiantamento em aberto." & Chr(13) & "Saldo de Adiantamentos em Aberto: " & Saldo_Adto & Chr(13) & "Deseja usar o saldo de adiantamento?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then

                                    ' The account code is read from the current row of the
                                    ' entry-total query, which is still open.
                                    txt_Conta_Corrente.Text = TbAdtos.Fields("CD_CONTA_CORRENTE_SAIDA").Value

                                    ' Calling the Validating handler with a fresh CancelEventArgs
                                    ' runs the same lookup as leaving the field. Any Cancel it
                                    ' sets is ignored.
                                    Dim e1 As New System.ComponentModel.CancelEventArgs
                                    Me.txt_Conta_Corrente_Validating(Me, e1)

                                    If IsNumeric(Cd_Historico_Adto_Cliente) Then
                                        txt_Historico.Text = Cd_Historico_Adto_Cliente
                                        Dim e2 As New System.ComponentModel.CancelEventArgs
                                        Me.txt_Historico_Validating(Me, e2)
                                    End If

                                    ' The paid value is capped at the title balance, but the whole
                                    ' advance balance is recorded as used. With balance 300 and
                                    ' title 250, the paid value is 250 and Valor_Saldo_Adto_Usado
                                    ' is "300.00". With balance 200 and title 250, both are 200.
                                    If CDbl(Saldo_Adto) > CDbl(ed_VlSaldo.Text) Then

                                        txt_VlRecebido.Text = ed_VlSaldo.Text
                                        Valor_Saldo_Adto_Usado = Saldo_Adto

                                    Else

                                        txt_VlRecebido.Text = Saldo_Adto
                                        Valor_Saldo_Adto_Usado = Saldo_Adto

                                    End If

                                Else

                                    txt_VlRecebido.Text = ed_VlSaldo.Text

                                End If

                            Else

                                txt_VlRecebido.Text = ed_VlSaldo.Text

                            End If

                            ' The recordset still open from the entry query is closed here; the
                            ' reference is then released.
                            TbAdtos.Close()

                            TbAdtos = Nothing

                            TbAdtos = Nothing

                        End If

                        ' The currency code comes from the grid cell only when it is numeric, and
                        ' its description is looked up in SEL_FINANCEIRO_MOEDAS. Because this sits
                        ' inside the positive-balance check, a zero-balance title does not set
                        ' txt_Moeda here.
                        If IsNumeric(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_MOEDA").Value) Then
                            txt_Moeda.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_MOEDA").Value

                            lbl_Moeda.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Name, "DS_MOEDA", "SEL_FINANCEIRO_MOEDAS", "CD_MOEDA = " & txt_Moeda.Text, "", "")
                        End If

                    End If

                    ' When discounts on overdue titles are not authorized, both the receivables
                    ' view and the received-cheques view are searched for this launch and
                    ' installment with NR_ATRASO above zero. Any hit disables the discount value,
                    ' the discount percentage and their labels.
                    If IsNumeric(ed_Lancamento.Text) AndAlso IsNumeric(ed_NrParcela.Text) Then
                        If X_Autoriza_Desconto_Titulo_Vencido = False Then

                            Dim TbTitDesc As New ADODB.Recordset
                            SQL = ""
                            With TbTitDesc
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                            End With
                            If TbTitDesc.State = 1 Then TbTitDesc.Close()

                            SQL = "SELECT CD_LANCAMENTO, NR_ATRASO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS " &
                                  " WHERE CD_LANCAMENTO = " & ed_Lancamento.Text & " AND NR_PARCELA = " & ed_NrParcela.Text & " AND NR_ATRASO > 0" &
                                  " UNION SELECT CD_LANCAMENTO, NR_ATRASO FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA" &
                                  " WHERE CD_LANCAMENTO = " & ed_Lancamento.Text & " AND NR_PARCELA = " & ed_NrParcela.Text & " AND NR_ATRASO > 0"
                            ' UNION merges hits from both views, so one row is enough to lock the
                            ' discount fields, whichever view it came from.
                            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTitDesc, SQL)
                            SQL = ""
                            If TbTitDesc.RecordCount > 0 Then
                                If TbTitDesc.Fields("NR_ATRASO").Value > 0 Then

                                    txt_VlDesconto.Enabled = False

                                    lab_VlDesconto.Enabled = False

                                    txt_PrDesconto.Enabled = False

                                    Label25.Enabled = False

                                End If
                            End If

                            TbTitDesc.Close()

                            TbTitDesc = Nothing

                            TbTitDesc = Nothing

                        End If

                    End If

                ' VB names are case-insensitive, so label12 and Label12 are the same control: its
                ' text and position are both changed here.
                Case "frm_Financeiro_Baixa_Titulos_Contas_APagar"

                    X_Baixa_CP = True


                    lab_Origem.Text = "CP - CONTAS A PAGAR"

                    label12.text = "Valor Pagamento"
                    label13.text = "Data Pagamento"
                    Label12.Location = New Point(73, 7)

                    Carrega_Dados_Cabecalho()
                    ' The withheld-tax configuration for the entity is loaded before Novo(0), and
                    ' only when xOrigemGeradaViaImpostoRetidoNfCompra returns True.
                    If xOrigemGeradaViaImpostoRetidoNfCompra() Then
                        Ds_Configuracao_Imposto_Retido = Get_Configuracoes_Imposto_Retido_Contas_APagar(ed_Entidade.Text)
                    End If

                    Novo(0)

                    Carrega_Pagamentos()

                    ' The payable grid uses its own column names, VL_SALDO_CP and _CD_MOEDA_CP,
                    ' for the same checks as the receivable side.
                    If frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("VL_SALDO_CP").Value > 0 Then
                        ' The filial's X_PERMITIR_SELECAO_CC_ADIANTAMENTO setting picks the path.
                        ' When it is off, a single balance is taken from the first account row, as
                        ' for clients. When it is on, per-account balances are queried and more
                        ' than one account leads to a selection form. An empty setting makes CBool
                        ' raise.
                        If Not CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Name, "X_PERMITIR_SELECAO_CC_ADIANTAMENTO", "TBL_FINANCEIRO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")) Then
                            ' Lista os Adiantamentos do Fornecedor
                            If IsNumeric(ed_Entidade.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se o Fornecedor atual tem Adiantamentos."
                                Application.DoEvents()

                                Dim TbAdtos As New ADODB.Recordset
                                SQL = ""
                                With TbAdtos
                                    .ActiveConnection = CnBanco
                                    .CursorLocation = CursorLocationEnum.adUseClient
                                End With

                                If Not Variaveis.X_Exibir_Adiantamentos_Todas_Filiais Then
                                    ' These queries mirror the client ones, but use the entry
                                    ' account and the supplier flag.
                                    SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " &
             "HAVING CD_ENTIDADE = " & ed_Entidade.Text & " AND X_ADTO_FORNECEDOR = 1 "
                                Else
                                    SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " &
             "HAVING CD_ENTIDADE = " & ed_Entidade.Text & " AND X_ADTO_FORNECEDOR = 1 "
                                End If
                                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAdtos, SQL)
                                SQL = ""

                                If TbAdtos.RecordCount > 0 Then Vl_Saida_Adto = TbAdtos.Fields("VL_SAIDA").Value

                                If TbAdtos.State = 1 Then TbAdtos.Close()
                                If Not Variaveis.X_Exibir_Adiantamentos_Todas_Filiais Then
                                    SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " &
            "HAVING CD_ENTIDADE = " & ed_Entidade.Text & " AND X_ADTO_FORNECEDOR = 1"
                                Else
                                    SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " &
             "HAVING CD_ENTIDADE = " & ed_Entidade.Text & " AND X_ADTO_FORNECEDOR = 1"
                                End If
                                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAdtos, SQL)
                                SQL = ""

                                If TbAdtos.RecordCount > 0 Then Vl_Entrada_Adto = TbAdtos.Fields("VL_ENTRADA").Value

                                ' A supplier's open advance is exits minus entries. For example,
                                ' exits 800 and entries 300 give 500, shown as "500.00".
                                Saldo_Adto = Vl_Saida_Adto - Vl_Entrada_Adto
                                Saldo_Adto = Format(Saldo_Adto, "Standard")

                                If Saldo_Adto > 0 Then

                                    If MsgBox("Atenção! O Fornecedor Atual possui adiantamento em aberto." & Chr(13) & "Saldo de Adiantamentos em Aberto: " & Saldo_Adto & Chr(13) & "Deseja usar o saldo de adiantamento?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then

                                        txt_Conta_Corrente.Text = TbAdtos.Fields("CD_CONTA_CORRENTE_ENTRADA").Value

                                        Dim e1 As New System.ComponentModel.CancelEventArgs
                                        Me.txt_Conta_Corrente_Validating(Me, e1)

                                        If IsNumeric(Cd_Historico_Adto_Fornecedor) Then
                                            txt_Historico.Text = Cd_Historico_Adto_Fornecedor
                                            Dim e2 As New System.ComponentModel.CancelEventArgs
                                            Me.txt_Historico_Validating(Me, e2)
                                        End If

                                        ' The same cap on the title balance applies here, but this
                                        ' path does not set Valor_Saldo_Adto_Usado.
                                        If CDbl(Saldo_Adto) > CDbl(ed_VlSaldo.Text) Then

                                            txt_VlRecebido.Text = ed_VlSaldo.Text

                                        Else

                                            txt_VlRecebido.Text = Saldo_Adto

                                        End If

                                    Else

                                        txt_VlRecebido.Text = ed_VlSaldo.Text

                                    End If

                                Else

                                    txt_VlRecebido.Text = ed_VlSaldo.Text

                                End If

                                TbAdtos.Close()

                                TbAdtos = Nothing

                                TbAdtos = Nothing

                            End If
                        Else
                            ' Lista os Adiantamentos do Fornecedor
                            If IsNumeric(ed_Entidade.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se o Fornecedor atual tem Adiantamentos em mais de uma conta."
                                Application.DoEvents()

                                Dim TbAdtos As New ADODB.Recordset
                                SQL = ""
                                With TbAdtos
                                    .ActiveConnection = CnBanco
                                    .CursorLocation = CursorLocationEnum.adUseClient
                                End With

                                If Not Variaveis.X_Exibir_Adiantamentos_Todas_Filiais Then

                                    ' One query per account returns both totals and VL_SALDO as
                                    ' the absolute difference. HAVING drops accounts whose net is
                                    ' zero. Exits 100 and entries 150 give VL_SALDO 50, so an
                                    ' account with more entries than exits also counts as open.
                                    SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA,  ISNULL(SUM(VL_ENTRADA),0) as VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA ,  " & vbCrLf &
                        " CASE WHEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) < 0 " & vbCrLf &
                        " THEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) * (-1) " & vbCrLf &
                        " ELSE (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) " & vbCrLf &
                        " END VL_SALDO " & vbCrLf &
                        " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & vbCrLf &
                        " WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") " &
                        " GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR HAVING CD_ENTIDADE = " & ed_Entidade.Text & " AND X_ADTO_FORNECEDOR = 1" & vbCrLf &
                        " AND " & " (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) <>0 "
                                Else

                                    SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA,  ISNULL(SUM(VL_ENTRADA),0) as VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA ,  " & vbCrLf &
                        " CASE WHEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) < 0 " & vbCrLf &
                        " THEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) * (-1) " & vbCrLf &
                        " ELSE (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) " & vbCrLf &
                        " END VL_SALDO " & vbCrLf &
                        " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & vbCrLf &
                        " WHERE (CD_EMPRESA = " & Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR HAVING CD_ENTIDADE = " & ed_Entidade.Text & " AND X_ADTO_FORNECEDOR = 1" & vbCrLf &
                        " AND " & " (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) <>0 "
                                End If

                                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAdtos, SQL)
                                SQL = ""

                                ' With more than one account, the user may open the account
                                ' selection form. frm_Chamou is set to this form's name first,
                                ' after the outer Select has already been evaluated, so the
                                ' current branch is unaffected. txt_VlRecebido is not changed on
                                ' this path.
                                If TbAdtos.RecordCount > 1 Then

                                    If MsgBox("Atenção! O fornecedor atual possui adiantamento em aberto em várias contas." & vbCrLf & "Deseja efetuar a seleção da conta corrente?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then

                                        Dim frm As New frm_PesqFinanceiro_Conta_Corrente_Adiantamento
                                        frm.cdEntidade = ed_Entidade.Text
                                        Variaveis.frm_Chamou = Name

                                        Centra_Pesquisa_Sem_Maximizar(frm)
                                    End If
                                ElseIf TbAdtos.RecordCount > 0 Then
                                    Saldo_Adto = CStr(TbAdtos.Fields("VL_SALDO").Value)

                                    If MsgBox("Atenção! O Fornecedor Atual possui adiantamento em aberto." & Chr(13) & "Saldo de Adiantamentos em Aberto: " & Saldo_Adto & Chr(13) & "Deseja usar saldos de adiantamento?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then

                                        txt_Conta_Corrente.Text = TbAdtos.Fields("CD_CONTA_CORRENTE_ENTRADA").Value

                                        Dim e1 As New System.ComponentModel.CancelEventArgs
                                        Me.txt_Conta_Corrente_Validating(Me, e1)

                                        If IsNumeric(Cd_Historico_Adto_Fornecedor) Then
                                            txt_Historico.Text = Cd_Historico_Adto_Fornecedor
                                            Dim e2 As New System.ComponentModel.CancelEventArgs
                                            Me.txt_Historico_Validating(Me, e2)
                                        End If

                                        If CDbl(Saldo_Adto) > CDbl(ed_VlSaldo.Text) Then

                                            txt_VlRecebido.Text = ed_VlSaldo.Text

                                        Else

                                            txt_VlRecebido.Text = Saldo_Adto

                                        End If

                                    Else

                                        txt_VlRecebido.Text = ed_VlSaldo.Text

                                    End If

                                Else

                                    txt_VlRecebido.Text = ed_VlSaldo.Text

                                End If

                                ' Every path that opened the per-account recordset closes it here,
                                ' whichever answer the user gave.
                                TbAdtos.Close()

                                TbAdtos = Nothing

                                TbAdtos = Nothing

                            End If

                        End If

                        If IsNumeric(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_MOEDA_CP").Value) Then
                            txt_Moeda.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_MOEDA_CP").Value

                            lbl_Moeda.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Name, "DS_MOEDA", "SEL_FINANCEIRO_MOEDAS", "CD_MOEDA = " & txt_Moeda.Text, "", "")
                        End If

                    End If
            End Select

            ' The first two characters of lab_Origem pick the mode here. A CR settlement can warn
            ' about the entity's pending payables (False argument); a CP settlement can warn about
            ' its pending receivables (True argument).
            Select Case Mid(lab_Origem.Text, 1, 2)

                Case "CR"

                    If X_Alerta_CP_Pendente = True Then

                        Get_Titulos_Receber_Pagar_Pendente(ed_Entidade.Text, Me, False)

                    End If

                    If X_Exibe_Situacao_Baixa_Titulo = True Then

                        Dim SITX As String
                        ' Only CR titles are checked for a linked situation, and a message appears
                        ' only when the returned text is non-empty.
                        SITX = Get_Situacao_Titulo_Financeiro(Me, ed_Lancamento.Text, ed_NrParcela.Text)
                        If SITX <> "" Then

                            MsgBox("ATENÇÃO! " & vbCrLf & "ESTE TÍTULO POSSUI SITUAÇÃO VINCULADA: " & SITX, MsgBoxStyle.Information, My.Application.Info.Title)

                        End If

                    End If

                Case "CP"

                    If X_Alerta_CR_Pendente = True Then

                        Get_Titulos_Receber_Pagar_Pendente(ed_Entidade.Text, Me, True)

                    End If

            End Select

            ' The payment form is copied from the title's own table. The filial's other-additions
            ' and other-deductions accounts are then filled in and validated one at a time, with
            ' Variaveis.txt_DescCampo cleared after each.
            Select Case Mid(lab_Origem.Text, 1, 2)

                Case "CR"
                    'ATRIBUI O MESMO FORMA DE PAGAMENTO DO TITULO DAS DISPONIBILIDADES, DANDO BAIXA OU NÃO
                    If IsNumeric(ed_Lancamento.Text) Then txt_FrPagto.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_LANCAMENTO = " & ed_Lancamento.Text, "", "")
                    Application.DoEvents()
                    txt_Conta_Contabil_OutrosAcrescimos.Text = Cd_Conta_Outros_Acrescimos_CR
                    Dim ea As New System.ComponentModel.CancelEventArgs
                    txt_Conta_Contabil_OutrosAcrescimos_Validating(Me, ea)
                    Variaveis.txt_DescCampo = ""
                    Application.DoEvents()
                    txt_Conta_Contabil_OutrasDeducoes.Text = Cd_Conta_Outras_Deducoes_CR
                    Dim es As New System.ComponentModel.CancelEventArgs
                    txt_Conta_Contabil_OutrasDeducoes_Validating(Me, es)
                    Variaveis.txt_DescCampo = ""
                Case "CP"
                    'ATRIBUI A MESMA FORMA DE PAGAMENTO DO TITULO DAS DISPONIBILIDADES, DANDO BAIXA OU NÃO
                    If IsNumeric(ed_Lancamento.Text) Then txt_FrPagto.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_FINANCEIRO_TITULOS_APAGAR", "CD_LANCAMENTO = " & ed_Lancamento.Text, "", "")
                    Application.DoEvents()
                    txt_Conta_Contabil_OutrosAcrescimos.Text = Cd_Conta_Outros_Acrescimos_CP
                    Dim ea As New System.ComponentModel.CancelEventArgs
                    txt_Conta_Contabil_OutrosAcrescimos_Validating(Me, ea)
                    Variaveis.txt_DescCampo = ""
                    Application.DoEvents()
                    txt_Conta_Contabil_OutrasDeducoes.Text = Cd_Conta_Outras_Deducoes_CP
                    Dim es As New System.ComponentModel.CancelEventArgs
                    txt_Conta_Contabil_OutrasDeducoes_Validating(Me, es)
                    Variaveis.txt_DescCampo = ""

            End Select


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cotação Moeda."
            Application.DoEvents()
            ' The quotation is searched only when a currency code was set. When the currency step
            ' was skipped above, this lookup is skipped too.
            If txt_Moeda.Text <> "" Then BuscarCotacaoMoeda(txt_Moeda.Text)

            Dim Evento As New System.ComponentModel.CancelEventArgs
            ' The payment-form validation runs only when a numeric code was found, so an empty
            ' payment form leaves its dependent fields untouched.
            If IsNumeric(txt_FrPagto.Text) Then Call txt_FrPagto_Validating(Me, Evento)

            ExibirCampoCaixa()
            CarregarTotalizador()

            Formata_Campos()


        Catch ex As Exception

            ' Inside the Catch, GetCurrentMethod returns this Load handler's name, which is
            ' appended to the exception message before it is passed to Trata_Erros with the form
            ' name.
            Dim Rotina As String = ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name
            Trata_Erros(Rotina, Me.Name, Nothing)

        End Try

    End Sub

End Class
