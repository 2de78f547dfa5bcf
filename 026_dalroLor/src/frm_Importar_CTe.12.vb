' Closes an imported purchase entry by reading its header, marking it finished, posting the money
' side, running rounding and cost procedures, and updating supplier, item and stock data. It also
' validates the wallet code box that sits beside it on the form. The entry routine works in three
' separate transactions: financial, item cost, then stock. Each transaction is committed before
' the next one opens. Follow-up updates and the optional web-service call run after the last
' commit. The wallet box handlers share the status bar and error provider on frm_Principal. Its
' lookup blocks leaving the field only when a numeric code matches no active wallet.
Imports System.ComponentModel
Imports System.Data.Odbc

Imports Mivorio.Empresarial.Entities.Repositorios
Imports Mivorio.Empresarial.Entities
Imports System.Linq
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Base
Imports Mivorio.Empresarial.UI.Impl
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.cwkFuncoes
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI


Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the entry code as text because it is concatenated directly into every WHERE clause and
    ''' procedure call below. Any exception goes to the single handler at the end, which tries a
    ''' rollback.
    ''' </summary>
    Private Sub Finaliza_Lancamento_Entrada(ByVal Cod_Entrada As String)
        Try
            ' A non-numeric code exits silently before any query or transaction starts, so nothing
            ' is changed and no message is shown.
            If Not IsNumeric(Cod_Entrada) Then
                Exit Sub
            End If

            ' Header values are kept as strings as returned by Busca_Campo_Tabela. They are
            ' converted with CDbl or CDate only where they are used in arithmetic or dates.
            Dim X_Vl_Total As String = "0",
                X_Data_Entrada As String = "",
                Cod_Forma_Pagamento As String = "",
                Cod_Filial As String = "",
                Cod_Fornecedor As String = "",
                X_Documento As String = "",
                Rotina As String = "",
                X_Data_Emissao As String = ""

            ' Each header column is read with its own lookup against the same row, always filtered
            ' by CD_ENTRADA. All reads happen before the first transaction opens.
            X_Vl_Total = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_TOTAL", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & Cod_Entrada, "", "")
            X_Data_Entrada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DT_ENTRADA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & Cod_Entrada, "", "")
            Cod_Forma_Pagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & Cod_Entrada, "", "")
            Cod_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FILIAL", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & Cod_Entrada, "", "")
            Cod_Fornecedor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORNECEDOR", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & Cod_Entrada, "", "")
            X_Documento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_DOCUMENTO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & Cod_Entrada, "", "")
            X_Data_Emissao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DT_EMISSAO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & Cod_Entrada, "", "")
            Cod_Fornecedor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORNECEDOR", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & Cod_Entrada, "", "")

            ' Each status text is followed by DoEvents so the bar repaints during the long
            ' synchronous steps.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            Application.DoEvents()

            Loading_Inicia(False)

            ' The first transaction covers the status change, installments, cash or payables,
            ' retained payables, cost apportioning, rounding, supplier update and the cost split.
            ' If it cannot start, the entry stays unchanged.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' Status 2 is written inside the transaction, so any later cancel in this block also
            ' reverts it.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET CD_STATUS = 2 WHERE CD_ENTRADA = " & Cod_Entrada)

            Atualiza_ChaveNFe_Entrada(Cod_Entrada)

            Rotina = ""
            ' Installments are generated only when the entry has none, so installments already
            ' stored for the entry are kept. On failure the transaction is cancelled and the
            ' loading indicator closed before exiting.
            If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & Cod_Entrada) <= 0 Then
                If Not Documento_Gera_Parcelas(Cod_Entrada, X_Vl_Total, Cod_Forma_Pagamento, X_Data_Emissao) Then
                    Transacao_Cancelar(Me)
                    Loading_Fim(False)
                    Exit Sub
                End If
            End If

            'Lançamentos Financeiros
            If CDbl(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento, "", "")) = 0 Then
                ' Payment type 0 posts to cash through Gera_Caixa. Every other type posts
                ' payables, but only when installment rows exist.
                If Not Gera_Caixa(Cod_Entrada, Cod_Forma_Pagamento, Cod_Filial) Then
                    Transacao_Cancelar(Me)
                    Loading_Fim(False)
                    Exit Sub
                End If
            Else
                If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & Cod_Entrada) > 0 Then
                    If Not Gera_Contas_APagar(Cod_Entrada, Cod_Forma_Pagamento) Then
                        Transacao_Cancelar(Me)
                        Loading_Fim(False)
                        Exit Sub
                    End If
                End If
            End If

            ' Retained-value payables are generated for every payment type, and the result of this
            ' call is not checked.
            Gera_Contas_APagar_Retidos(Cod_Entrada, X_Documento, X_Data_Entrada, Cod_Filial)

            ' For payment type 1, the entry must have installments by this point. If the count is
            ' still zero, the whole first transaction is rolled back and the user is told which
            ' document failed.
            If CDbl(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento, "", "")) = 1 AndAlso Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & Cod_Entrada) <= 0 Then
                Transacao_Cancelar(Me)
                MsgBox("Parcelas Financeiras não foram Geradas!" & vbNewLine & "Verifique o detalhamento de Parcelas. Processo não Pode Continuar para o Documento " & X_Documento & ".", vbExclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If

            'Rateio do Custo
            frm_Principal.st_Status.Text = "Aguarde... Rateando Custo Compras."
            Application.DoEvents()
            ' Cost apportioning runs before the tax-rule check and the rounding procedures, inside
            ' the same transaction.
            ConexaoBd.CnBanco.Execute(String.Format("SP_RATEIO_CUSTO_COMPRAS_NOTAFISCAL_ENTRADA {0}, -1 ", Cod_Entrada))

            Verifica_Regra_Impostos(Me, Cod_Entrada, 0)

            frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Descontos."
            Application.DoEvents()
            ' The four rounding procedures run in a fixed sequence: discount, other charges,
            ' freight, then insurance. Each takes only the entry code.
            ConexaoBd.CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_DESCONTO " & Cod_Entrada)

            frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Outras."
            Application.DoEvents()
            ConexaoBd.CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_OUTRAS " & Cod_Entrada)

            frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Frete."
            Application.DoEvents()
            ConexaoBd.CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_FRETE " & Cod_Entrada)

            frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Seguro."
            Application.DoEvents()
            ConexaoBd.CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_SEGURO " & Cod_Entrada)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados Última Compra Fornecedor."
            Application.DoEvents()
            ' The total is converted with CDbl and back to text, then commas are replaced by dots
            ' for SQL. For example, 1234,56 under a comma-decimal culture becomes 1234.56. The
            ' entry date is written as a yyMMdd string.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET VL_ULTIMA_COMPRA = " & Replace(CDbl(X_Vl_Total), ",", ".") & ", DT_ULTIMA_COMPRA = '" & Format(CDate(X_Data_Entrada), "yyMMdd") & "' WHERE CD_ENTIDADE = " & Cod_Fornecedor)

            ' The automatic cost split runs only when the cost-centre panel is visible and the
            ' centre is numeric. A non-numeric account or work code is passed as 0.
            If pnl_CentrodeCusto.Visible AndAlso IsNumeric(txt_Centro_Custo.Text) Then
                Gera_Desdobramento_Custos_Automatico(2, Cod_Entrada, If(IsNumeric(txt_Conta_Gerencial.Text), txt_Conta_Gerencial.Text, 0), If(IsNumeric(txt_Centro_Custo.Text), txt_Centro_Custo.Text, 0), If(IsNumeric(txtObra.Text), txtObra.Text, 0))
            End If

            ' Commits the financial block. Accounting below runs outside any transaction, so its
            ' failure cannot undo the commit.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            If Variaveis.X_Contabilizar = True Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento."
                Application.DoEvents()
                ' Accounting is skipped for payment type 0, the cash path, even when accounting is
                ' enabled.
                If CDbl(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento, "", "")) <> 0 Then
                    ConexaoBd.CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & Cod_Entrada & ", 30," & Cod_Filial & ", 1, 1")
                End If
            End If

            ' The second transaction updates final cost and last purchase date per item.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' A client-side cursor is used so RecordCount is filled before the loop; the stock
            ' recordset below does the same.
            Dim Rst_Itens As ADODB.Recordset = New ADODB.Recordset
            Rotina = ""
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens NF - Custo Final."
            Application.DoEvents()
            With Rst_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Rotina = "SELECT CD_ID, CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_CME, VL_UNITARIO, VL_UNITARIO_CONVERTIDO, DS_REGRA_CUSTO_FINAL, X_ATUALIZA_VALOR_REPOSICAO, X_ATUALIZA_DT_ULTIMA_COMPRA FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & Cod_Entrada
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens, Rotina)
                Rotina = String.Empty
                If .RecordCount > 0 Then
                    While Not .EOF
                        ' Items with a null cost rule keep their cost. Others are recalculated
                        ' from the converted unit price, not VL_UNITARIO.
                        If Not IsDBNull(.Fields("DS_REGRA_CUSTO_FINAL").Value) Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Custo Final"
                            Application.DoEvents()
                            Atualiza_Custo_Final(.Fields("DS_REGRA_CUSTO_FINAL").Value, Cod_Entrada, .Fields("CD_MATERIAL").Value, .Fields("CD_ID").Value, .Fields("VL_UNITARIO_CONVERTIDO").Value, 1)
                        End If

                        ' When flagged, the material gets the entry date as its last purchase
                        ' date. GravarMD5 is then called for that same material row.
                        If .Fields("X_ATUALIZA_DT_ULTIMA_COMPRA").Value = True Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Data Última Compra."
                            Application.DoEvents()
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET DT_ULTIMA_COMPRA = '" & Format(CDate(X_Data_Entrada), "yyMMdd") & "' WHERE CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)
                            GravarMD5(String.Format("CD_MATERIAL = {0}", Rst_Itens.Fields("CD_MATERIAL").Value), "TBL_MATERIAIS", "")
                        End If
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            Rst_Itens = Nothing

            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            ' The third transaction recalculates stock for each item row of the entry. Lot and
            ' warehouse balances are recalculated only when those codes are numeric on the row.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            Dim Rst_Itens_NF As ADODB.Recordset = New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Gerando Entrada."
            Application.DoEvents()
            With Rst_Itens_NF
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Rotina = "SELECT DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ID, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ALMOXARIFADO, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_LOTE, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.DT_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_EMPRESA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA INNER JOIN DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ON DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA WHERE(DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = " & Cod_Entrada & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens_NF, Rotina)
                Rotina = String.Empty
                If .RecordCount > 0 Then
                    While Not .EOF
                        ' The stock procedure receives company, entry, item id, entry date as
                        ' yyMMdd, branch and material, taken from the joined header and item rows.
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 1," & .Fields("CD_ENTRADA").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)
                        If IsNumeric(.Fields("CD_LOTE").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If
                        If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            Rst_Itens_NF = Nothing

            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            ' The steps from here on run after the last commit and outside any transaction. If one
            ' throws, the handler's cancel fails and is swallowed, and the committed work stays.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Ficha Técnica."
            Application.DoEvents()
            ' The technical-sheet update depends on a flag stored per company and branch, not per
            ' entry.
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_ATUALIZA_FICHA_TECNICA_NFENTRADA", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Cod_Filial, "", "")) = True Then
                Atualiza_Ficha_Tecnica(4, Cod_Entrada, Cod_Fornecedor, X_Documento)
            End If

            Atualiza_Valor_Reposicao(Cod_Entrada)

            ' CLng on the CME box throws when it is empty or non-numeric. That skips the remaining
            ' steps through the exception handler.
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_CALC_PRECO_VENDA_MARKUP", "TBL_CME", "CD_CME = " & CLng(txt_CME.Text), "", "")) = True Then
                Atualiza_Valores_Markup(Cod_Entrada, Cod_Fornecedor, X_Documento, Cod_Filial)
            End If

            ' The complementary entry and advance write-off run for every entry, whatever its
            ' payment type.
            Gera_Complementar_Entrada_Automatico(Me, CInt(Cod_Entrada))

            Documento_Baixa_Adiantamento(Cod_Fornecedor, Cod_Entrada, X_Data_Emissao, X_Documento)

            ' When web-service integration is enabled, export settings for the tax integration
            ' form are loaded first. The fiscal entry is then sent using the entry code.
            If Variaveis.X_WebService = True Then
                Dim Integracao_WS_Mivorio_Tributario As Mivorio_Tributario = New Mivorio_Tributario

                Dim Conexao_WebServices As jalneMex.Conexao = New jalneMex.Conexao
                Conexao_WebServices.CnBanco_Principal = ConexaoBd.CnBanco
                Conexao_WebServices.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                Conexao_WebServices.X_Database_Log_Principal = Variaveis.X_Database_Log

                Get_Exportacao_Arquivos("frm_Integracao_WS_Mivorio_Tributario", False)

                Integracao_WS_Mivorio_Tributario.LctoFisEnt_Compras(CInt(Cod_Entrada), True, True)
            End If

        Catch EX As Exception
            ' The nested Try keeps a failing cancel, such as when no transaction is open, from
            ' replacing the original error in the report.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ' Shows the hint for this box when it gains focus. SemFocus on leaving undoes it with the
        ' same mode 1.
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Every typed character is passed through Numeros by its code, and the returned code
        ' replaces the keystroke, filtering the box to numeric input.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try

            ' The configured search key opens the wallet lookup by calling the button handler
            ' directly.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only a numeric code that matches no row sets e.Cancel. Empty or non-numeric text shows an
    ''' error but still lets focus leave.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' An empty box clears the description label and flags the field as required.
            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If

            ' Text equal to the shared placeholder value is accepted without lookup or error.
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim rst As ADODB.Recordset = New ADODB.Recordset
                Dim Rotina As String
                With rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' With branch validation on, the SQL text comes from
                    ' Funcoes.ValidarFiliaisCarteira. It must return a DS_CARTEIRA column, like
                    ' the plain query for active wallets.
                    If validarFiliaisCarteiraPagamento Then
                        Rotina = Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                    Else
                        Rotina = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, Rotina)
                    Rotina = String.Empty
                    ' No row keeps focus in the box. A match fills the label and clears the error
                    ' icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rst = Nothing
            Else
                ' Non-numeric text clears the label and shows the required-field error without a
                ' lookup.
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
