' Checks sale prices against minimum prices before a sale is accepted. Verifica_Valor_Minimo
' decides for one material: it looks in the price table first, falls back to the material's own
' minimum, and can let a special-condition unit price replace the limit. The order, quote and
' service-order functions each load their items into a client-side ADODB recordset on CnBanco and
' pass it to one shared private routine. That routine checks every item silently, then asks once
' for a release that covers all failing materials. Each recordset is handed to Fechar_Recordset in
' a Finally block.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows.Forms

Imports System.Data.OleDb
Imports System.Math
Imports System.Net.Mail
Imports System.Reflection

Imports System

Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Imports System.Security.Cryptography
Imports System.Security.Permissions
Imports System.Security.Principal


Imports ADODB
Imports Mivorio.Empresarial.Negocios
Imports System.Windows.Controls

Partial Public Module Funcoes

    ''' <summary>
    ''' Returns True when Vl_Venda meets the applicable minimum, and False when it is below it or an
    ''' error occurs. With mostrarMensagens False, the caller is left to report the failure.
    ''' </summary>
    Public Function Verifica_Valor_Minimo(ByVal Cd_Material As Long, ByVal Vl_Venda As String, ByVal Cod_Tabela_Preco As String, ByVal Cod_Carteira As String, ByVal Cod_FrPagto As String, ByVal X_Produto_Condicao_Especial As Boolean, ByVal Vl_Unitario_Condicao_Especial As String, Optional ByVal mostrarMensagens As Boolean = True) As Boolean

        Dim tb_Produto As New ADODB.Recordset

        Try

            ' Non-numeric text becomes "0", so the CType/CDbl conversions below do not throw. An
            ' empty price-table code also becomes "0", which skips the table lookup entirely.
            If Not IsNumeric(Vl_Venda) Then Vl_Venda = "0"
            If Not IsNumeric(Cod_FrPagto) Then Cod_FrPagto = "0"
            If Not IsNumeric(Cod_Carteira) Then Cod_Carteira = "0"
            If Not IsNumeric(Cod_Tabela_Preco) Then Cod_Tabela_Preco = "0"
            If Not IsNumeric(Vl_Unitario_Condicao_Especial) Then Vl_Unitario_Condicao_Especial = "0"

            'Se o valor do produto for menor que o valor minimo exibe a mensagem
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Mínimo."
            ' Lets the status label repaint before the blocking database queries run.
            Application.DoEvents()

            Dim SQL As String = String.Empty
            Dim mValorMinimo As Double = 0.0

            tb_Produto.ActiveConnection = CnBanco
            tb_Produto.CursorLocation = CursorLocationEnum.adUseClient

            ' The string is compared numerically here. A code of "0" goes straight to the
            ' material's own minimum.
            If Cod_Tabela_Preco > 0 Then

                If tb_Produto.State = 1 Then tb_Produto.Close()
                ' The first lookup takes a table row that matches either the payment form or the
                ' wallet. If several rows match, only the first row's VL_MINIMO is used.
                SQL = String.Format("SELECT VL_MINIMO FROM DBO.TBL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = {0} AND CD_MATERIAL = {1} AND (CD_FORMA_PAGAMENTO = {2} OR CD_CARTEIRA = {3})", Cod_Tabela_Preco, Cd_Material, Cod_FrPagto, Cod_Carteira)
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, tb_Produto, SQL)
                SQL = String.Empty
                If tb_Produto.RecordCount > 0 Then
                    mValorMinimo = tb_Produto.Fields("VL_MINIMO").Value
                Else
                    If tb_Produto.State = 1 Then tb_Produto.Close()
                    ' The fallback is the generic row for the table and material, with neither
                    ' payment form nor wallet set.
                    SQL = String.Format("SELECT VL_MINIMO FROM DBO.TBL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = {0} AND CD_MATERIAL = {1} AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL", Cod_Tabela_Preco, Cd_Material)
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, tb_Produto, SQL)
                    SQL = String.Empty
                    If tb_Produto.RecordCount > 0 Then
                        mValorMinimo = tb_Produto.Fields("VL_MINIMO").Value
                    End If
                End If

                ' A zero minimum counts as "no table minimum". It leaves mValorMinimo at 0, so the
                ' material check further down still runs.
                If mValorMinimo > 0 Then

                    If CType(Vl_Venda, Double) < mValorMinimo Then
                        ' When both the global permission and the product's special-condition flag
                        ' are set, the special unit price becomes the floor. Example: table
                        ' minimum 10 and special price 7. A sale at 8 passes, while a sale at 6 is
                        ' rejected.
                        If (X_Permitir_Venda_Abaixo_Minimo_Condicoes_Especiais And X_Produto_Condicao_Especial) Then
                            If CType(Vl_Venda, Double) < CType(Vl_Unitario_Condicao_Especial, Double) Then
                                If mostrarMensagens Then
                                    MsgBox("VALOR DE VENDA MENOR QUE O MÍNIMO PERMITIDO DE ACORDO COM CONDIÇÃO ESPECIAL DE VENDA!" & vbCrLf & vbCrLf & "Valor Mínimo Condição Especial: " & Format(CType(Vl_Unitario_Condicao_Especial, Double), "Standard"), vbExclamation + vbOKOnly, My.Application.Info.Title)
                                End If
                                Return False
                            End If
                        Else
                            If mostrarMensagens Then
                                MsgBox("VALOR DE VENDA MENOR QUE O MÍNIMO PERMITIDO NA TABELA DE PREÇO!" & vbCrLf & vbCrLf & "Valor Mínimo de Venda: " & Format(mValorMinimo, "Standard"), vbExclamation + vbOKOnly, My.Application.Info.Title)
                            End If
                            Return False
                        End If
                    End If

                End If

            End If

            ' This runs when no table was given, when no table row was found, or when the row's
            ' minimum was zero. A failing table minimum has already returned, so it never reaches
            ' here.
            If mValorMinimo = 0 Then
                If tb_Produto.State = 1 Then tb_Produto.Close()
                SQL = String.Format("SELECT VL_MINIMO_VENDA FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = {0}", Cd_Material)
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, tb_Produto, SQL)
                SQL = String.Empty
                If tb_Produto.RecordCount > 0 Then
                    'Se o valor do produto for menor que o mínimo exibe a mensagem
                    If CType(Vl_Venda, Double) < CDbl(tb_Produto.Fields("VL_MINIMO_VENDA").Value) Then
                        ' This applies the same special-condition override as the table branch,
                        ' but against VL_MINIMO_VENDA.
                        If (X_Permitir_Venda_Abaixo_Minimo_Condicoes_Especiais And X_Produto_Condicao_Especial) Then
                            If CType(Vl_Venda, Double) < CType(Vl_Unitario_Condicao_Especial, Double) Then
                                If mostrarMensagens Then
                                    MsgBox("VALOR DE VENDA MENOR QUE O MÍNIMO PERMITIDO DE ACORDO COM CONDIÇÃO ESPECIAL DE VENDA!" & vbCrLf & vbCrLf & "Valor Mínimo Condição Especial: " & Format(CType(Vl_Unitario_Condicao_Especial, Double), "Standard"), vbExclamation + vbOKOnly, My.Application.Info.Title)
                                End If
                                Return False
                            End If
                        Else
                            If mostrarMensagens Then
                                MsgBox("VALOR DE VENDA MENOR QUE O MÍNIMO PERMITIDO!" & vbCrLf & vbCrLf & "Valor Mínimo de Venda: " & tb_Produto.Fields("VL_MINIMO_VENDA").Value, vbExclamation + vbOKOnly, My.Application.Info.Title)
                            End If
                            Return False
                        End If
                    End If
                End If
            End If

            ' This line is reached only when no rule rejected the price.
            tb_Produto.Close()
            tb_Produto = Nothing

            ' frm_Chamou is cleared only on this success path. The failure returns leave it
            ' untouched.
            frm_Chamou = ""
            frm_Principal.st_Status.Text = "Pronto."

            Return True

        Catch ex As Exception

            ' Errors are reported through Trata_Erros and counted as a failed check, so the sale
            ' is not allowed to pass.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)

            Return False

        Finally
            ' This runs on every exit, including the early Return False paths above.
            Fechar_Recordset(tb_Produto)
        End Try

    End Function

    ''' <summary>
    ''' Loads the order's items, renaming VL_DESCONTO_ITEM to VL_DESCONTO so the shared routine can
    ''' read the same column names for every source. If an exception occurs, the function falls off
    ''' the end and returns False.
    ''' </summary>
    Public Function verificaValorMinimoVendaPedido(codigoPedido As Integer, codigoCarteira As Integer, codigoFormaPagamento As Integer, frameChamou As String) As Boolean

        Dim tbProdutos As New ADODB.Recordset

        Try

            Dim CmdSQL As String

            tbProdutos.ActiveConnection = CnBanco
            tbProdutos.CursorLocation = CursorLocationEnum.adUseClient

            'se o valor do produto for menor que o valor minimo exibe a mensagem
            CmdSQL = String.Format("SELECT CD_MATERIAL, VL_UNITARIO, NR_QUANTIDADE, VL_DESCONTO_ITEM AS VL_DESCONTO, CD_TABELA_PRECO FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {0} ", codigoPedido)

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, tbProdutos, CmdSQL)

            Return verificaValorMinimoVendaProdutos(tbProdutos, codigoCarteira, codigoFormaPagamento, frameChamou)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, frameChamou, Nothing)
        Finally
            Fechar_Recordset(tbProdutos)
        End Try

    End Function

    ''' <summary>
    ''' Does the same as the order version, but for quote items. The quote table already names its
    ''' discount column VL_DESCONTO.
    ''' </summary>
    Public Function verificaValorMinimoVendaOrcamento(codigoOrcamento As Integer, codigoCarteira As Integer, codigoFormaPagamento As Integer, frameChamou As String) As Boolean

        Dim tbProdutos As New ADODB.Recordset

        Try

            Dim CmdSQL As String

            tbProdutos.ActiveConnection = CnBanco
            tbProdutos.CursorLocation = CursorLocationEnum.adUseClient

            'se o valor do produto for menor que o valor minimo exibe a mensagem
            CmdSQL = String.Format("SELECT CD_MATERIAL, VL_UNITARIO, NR_QUANTIDADE, VL_DESCONTO, CD_TABELA_PRECO FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = {0} ", codigoOrcamento)

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, tbProdutos, CmdSQL)

            Return verificaValorMinimoVendaProdutos(tbProdutos, codigoCarteira, codigoFormaPagamento, frameChamou)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, frameChamou, Nothing)
        Finally
            Fechar_Recordset(tbProdutos)
        End Try

    End Function

    ''' <summary>
    ''' Does the same for service-order items, keyed by CD_ORDEM.
    ''' </summary>
    Public Function verificaValorMinimoVendaOrdemServico(codigoOrdemServico As Integer, codigoCarteira As Integer, codigoFormaPagamento As Integer, frameChamou As String) As Boolean

        Dim tbProdutos As New ADODB.Recordset

        Try

            Dim CmdSQL As String

            tbProdutos.ActiveConnection = CnBanco
            tbProdutos.CursorLocation = CursorLocationEnum.adUseClient

            'se o valor do produto for menor que o valor minimo exibe a mensagem
            CmdSQL = String.Format("SELECT CD_MATERIAL, VL_UNITARIO, NR_QUANTIDADE, VL_DESCONTO, CD_TABELA_PRECO FROM TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = {0} ", codigoOrdemServico)

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, tbProdutos, CmdSQL)

            Return verificaValorMinimoVendaProdutos(tbProdutos, codigoCarteira, codigoFormaPagamento, frameChamou)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, frameChamou, Nothing)
        Finally
            Fechar_Recordset(tbProdutos)
        End Try

    End Function

    ''' <summary>
    ''' Expects a recordset with CD_MATERIAL, VL_UNITARIO, NR_QUANTIDADE, VL_DESCONTO and
    ''' CD_TABELA_PRECO, positioned at its first row. It returns True when no item fails, or when
    ''' the user releases the failing items and X_Autorizou_Credito is set.
    ''' </summary>
    Private Function verificaValorMinimoVendaProdutos(tbProdutos As ADODB.Recordset, codigoCarteira As Integer, codigoFormaPagamento As Integer, frameChamou As String) As Boolean

        'se tem produtos, passa por cada produto chamando a funcao que verifica o valor minimo
        Dim produtosValorMinimo As New List(Of String)
        If tbProdutos.RecordCount > 0 Then
            While Not tbProdutos.EOF
                ' Each item is checked with special conditions off and messages suppressed, so
                ' only the standard minimums apply and failures are collected instead of shown one
                ' by one.
                If Verifica_Valor_Minimo(tbProdutos.Fields("CD_MATERIAL").Value,
                                         CDbl(tbProdutos.Fields("VL_UNITARIO").Value) - CDbl(tbProdutos.Fields("VL_DESCONTO").Value) / CDbl(tbProdutos.Fields("NR_QUANTIDADE").Value),
                                         CType(If(Not IsDBNull(tbProdutos.Fields("CD_TABELA_PRECO").Value), tbProdutos.Fields("CD_TABELA_PRECO").Value, ""), String),
                                         codigoCarteira, codigoFormaPagamento, False, 0, False) = False Then
                    ' A material can appear more than once if it occupies several item rows.
                    produtosValorMinimo.Add(tbProdutos.Fields("CD_MATERIAL").Value)
                End If
                ' Advancing the cursor here is what ends the loop at EOF.
                tbProdutos.MoveNext()
            End While
        End If

        'se a tabela de precos tem algum produto abaixo do valor minimo. pergunta ao usuario se quer liberar e concatena os produtos a serem liberados
        If produtosValorMinimo.Count > 0 Then
            ' A single prompt lists every failing material. Answering No rejects the whole
            ' document.
            If MsgBox("VALOR DE VENDA MENOR QUE O MÍNIMO PERMITIDO!" & vbCrLf & "Produtos: " & String.Join(", ", produtosValorMinimo) & vbCrLf & "Deseja Efetuar Liberação?", vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' The suffix tells the authorization form which caller and which check it is
                ' releasing.
                frm_Chamou = frameChamou & "_Valor_Minimo_Venda"
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                ' The result depends on X_Autorizou_Credito as it stands after the authorization
                ' form call returns.
                Return If(X_Autorizou_Credito, True, False)
            Else
                Return False
            End If
        End If

        Return True

    End Function

End Module
