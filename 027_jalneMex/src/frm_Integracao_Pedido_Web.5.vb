' Integrar_Pedido imports web orders that are not yet integrated into local sales entries. It
' reads the order lines through CnBanco_PedidosWeb, collapsed to one row per order, and writes
' through CnBanco a header in Cad_Lancamentos and one row per order line in Cad_Lancamentos_Itens.
' Each order follows a fixed sequence: save the header, fetch its identity, insert the items, run
' the tax-rule check, and then flag the web rows as 'S'. The four recordsets are declared outside
' the Try so the Finally block can close them on both success and failure. Texto_Sql and
' Numero_Sql prepare every value that is concatenated into the SQL text.
Imports jalneMex.SqlConnection
Imports jalneMex.Versoes
Imports jalneMex.Procedures
Imports jalneMex.DetailReport
Imports jalneMex.Conversoes
Imports jalneMex.Funcoes

Partial Public Class frm_Integracao_Pedido_Web
    Inherits Form

    ''' <summary>
    ''' Processes the orders one at a time and reports progress through the form caption,
    ''' txt_Processados, ProgressBar and the shared status label. It does not roll back on failure:
    ''' orders finished before an exception stay written and flagged.
    ''' </summary>
    Public Function Integrar_Pedido()
        Dim Rst_Lcto As New ADODB.Recordset

        Dim Rst_Loja_WEB As New ADODB.Recordset

        Dim Rst_Lcto_WEB As New ADODB.Recordset

        Dim Rst_Itens_WEB As New ADODB.Recordset

        Try
            Dim sql As String

            Dim Cod_Vendedor, Cod_Parceiro As String

            Dim Parceiro As String

            sql = String.Empty
            Cod_Vendedor = String.Empty

            ' Every new header receives this partner code. When the company or branch text is
            ' blank or not numeric, Numero_Sql puts the literal NULL into the condition.
            Cod_Parceiro = Funcoes.Busca_Campo_Tabela(Me.Name, "Cod_Parceiro", "Cod_Empresa", "Cod_Empresa=" & Numero_Sql(txt_Empresa.Text) & " And Cod_Filial=" & Numero_Sql(txt_Filial.Text), "")

            Dim ICMS_Substituicao As String = String.Empty

            Rst_Lcto.ActiveConnection = CnBanco

            ' A client-side cursor is needed so RecordCount returns the real row count, which
            ' drives the progress bar and the existence checks below.
            Rst_Lcto.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Rst_Lcto_WEB.ActiveConnection = CnBanco

            Rst_Lcto_WEB.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' The item and web recordsets use the web-order connection, while the header and
            ' entry-item recordsets use the main database.
            Rst_Itens_WEB.ActiveConnection = CnBanco_PedidosWeb

            Rst_Itens_WEB.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Rst_Loja_WEB.ActiveConnection = CnBanco_PedidosWeb

            Rst_Loja_WEB.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Variaveis.st_Status.Text = "Localizando Pedidos"

            Application.DoEvents()
            ' A State of 1 means the recordset is open. Opening a recordset that is already open
            ' raises an error, so the code closes it first.
            If Rst_Itens_WEB.State = 1 Then Rst_Itens_WEB.Close()

            Variaveis.st_Status.Text = "Localizando Pedidos - Grade"

            Application.DoEvents()

            ' Grouping on every header column produces one row per order. Max picks a single value
            ' for the columns that can differ between that order's lines. CDate throws on invalid
            ' date text, which sends control to the Catch block. The dates are formatted as
            ' MM/dd/yyyy for the query.
            sql = "Select Numero_Pedido,ID_Empresa,Nome_Cliente,CNPJ_CPF," &
            "End_Entrega,End_Numero,End_Complemento, " &
            "End_Bairro,End_Cidade,End_Estado,End_CEP, " &
            "Forma_Pagto,Email_NF, " &
            "Cond_Pagto,Obs_NF,Obs_Pedido,Dt_Entrega,ID_Pedido_WEB, " &
            "Max(Codigo_Cliente) As Codigo_Cliente,Max(Data_Pedido) As Data_Pedido,Max(Cod_Vendedor) As Cod_Vendedor, " &
            "Max(Data_Processamento) As Data_Processamento,Max(Hr_Aprovacao) As Hr_Aprovacao " &
            "From Tabela_Itens_Pedido_Web " &
            "Where Status_Integracao='N' And ID_Empresa='" & Cod_Empresa_Pedido_Web & "' And " &
            "Data_Pedido>='" & Format(CDate(txt_DtInicial.Text), "MM/dd/yyyy") & "' And " &
            "Data_Pedido<='" & Format(CDate(txt_DtFinal.Text), "MM/dd/yyyy") & "' And " &
            "Tipo_Registro='S' Group By Numero_Pedido,Nome_Cliente,ID_Empresa,CNPJ_CPF,End_Entrega,End_Numero,End_Complemento," &
            "End_Bairro,End_Cidade,End_Estado,End_CEP,Forma_Pagto,Email_NF,Cond_Pagto," &
            "Obs_NF,Obs_Pedido,Dt_Entrega,ID_Pedido_WEB Order By Nome_Cliente"

            Rst_Itens_WEB.Open(sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

            sql = String.Empty

            ' Nr_Registro and Nr_Registro_Atual are form-level counters, so the caption and the
            ' progress text reflect the most recent run.
            Nr_Registro = Rst_Itens_WEB.RecordCount

            Nr_Registro_Atual = 1

            ProgressBar.Value = 0

            ProgressBar.Maximum = Nr_Registro

            ' These tax variables are declared once for the whole run. They keep their previous
            ' values between items and orders unless the lookups below overwrite them.
            Dim Cod_Lancamento As String = "0"

            Dim Ds As New DataSet

            Dim Cod_Natureza As String = ""

            Dim Cod_Tributacao As String = ""

            Dim Aliquota_ICMS As String = "0"

            Dim Aliquota_IPI As String = "0"

            Dim Perc_Reducao As String = "0"

            Dim Perc_Reducao_IPI As String = "0"

            ' Cont_Prod is a string that starts at "0001". After the first insert, CDbl("0001") +
            ' 1 gives 2, which is stored as "2". Sequences therefore go 0001, 2, 3, and so on, and
            ' each value is used as a numeric literal in the item query.
            Dim Cont_Prod As String = "0001"

            If Nr_Registro > 0 Then

                Do Until Rst_Itens_WEB.EOF

                    ' Example: with 8 orders, the third one shows (3/8)*100 = 37.5 % complete.
                    Text = "Módulo Integração Pedido(s)          " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "##0.0") & " % Completo..."

                    txt_Processados.Text = "Registro(s): " & Nr_Registro_Atual & " de " & Nr_Registro & "                              " & Rst_Itens_WEB.Fields("Numero_Pedido").Value

                    Application.DoEvents()
                    If Rst_Lcto.State = 1 Then Rst_Lcto.Close()

                    ' An existing header whose Obs_NF ends with this marker counts as already
                    ' imported. The whole order is then skipped, including the status update
                    ' below, so its web rows stay 'N'.
                    sql = "Select * From Cad_Lancamentos Where Obs_NF Like '%.: ." & Texto_Sql(txt_Empresa.Text) & " Baseado no Pedido No: " & Texto_Sql(Rst_Itens_WEB.Fields("Numero_Pedido").Value) & "'"

                    ' The pessimistic lock lets AddNew and Update write through this recordset.
                    Rst_Lcto.Open(sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    sql = String.Empty

                    ' A new header is created only when no entry carries this order's marker.
                    If Rst_Lcto.RecordCount <= 0 Then
                        Rst_Lcto.AddNew()
                        Rst_Lcto.Fields("Cod_Empresa").Value = txt_Empresa.Text
                        Rst_Lcto.Fields("Cod_Filial").Value = txt_Filial.Text
                        Rst_Lcto.Fields("NF").Value = Rst_Itens_WEB.Fields("Numero_Pedido").Value
                        Rst_Lcto.Fields("Cod_Cliente").Value = Rst_Itens_WEB.Fields("Codigo_Cliente").Value
                        Rst_Lcto.Fields("Dt_Lancto").Value = Rst_Itens_WEB.Fields("Data_Pedido").Value
                        Rst_Lcto.Fields("Dt_Entrega").Value = Rst_Itens_WEB.Fields("Dt_Entrega").Value
                        Rst_Lcto.Fields("Cod_Usuario_Aprovacao").Value = Variaveis.Codigo_Usuario
                        Rst_Lcto.Fields("Cod_Usuario").Value = Variaveis.Codigo_Usuario
                        Rst_Lcto.Fields("Dt_Aprovacao").Value = Rst_Itens_WEB.Fields("Data_Processamento").Value
                        Rst_Lcto.Fields("Hr_Aprovacao").Value = Rst_Itens_WEB.Fields("Hr_Aprovacao").Value
                        Rst_Lcto.Fields("Nr_Pedido").Value = Rst_Itens_WEB.Fields("Numero_Pedido").Value

                        ' A client with ICMS substitution text gets that text placed first in
                        ' Obs_NF.
                        ICMS_Substituicao = Funcoes.Busca_Campo_Tabela(Me.Name, "ICMS_Substituicao", "Cad_Clientes", "Cod_Cliente=" & Numero_Sql(Rst_Itens_WEB.Fields("Codigo_Cliente").Value), "")

                        If Trim(ICMS_Substituicao) = "" Then
                            If Not IsDBNull(Rst_Itens_WEB.Fields("Obs_NF").Value) Then
                                ' Without substitution text, up to 600 characters of the web note
                                ' are kept. With it, the note is cut to 500 characters so the
                                ' prefix and line break still fit.
                                Rst_Lcto.Fields("Obs_NF").Value = Mid(Rst_Itens_WEB.Fields("Obs_NF").Value, 1, 600)
                            Else
                                Rst_Lcto.Fields("Obs_NF").Value = DBNull.Value
                            End If
                        Else
                            If Not IsDBNull(Rst_Itens_WEB.Fields("Obs_NF").Value) Then
                                Rst_Lcto.Fields("Obs_NF").Value = Trim(ICMS_Substituicao) & vbCrLf & Mid(Rst_Itens_WEB.Fields("Obs_NF").Value, 1, 500)
                            Else
                                Rst_Lcto.Fields("Obs_NF").Value = Trim(ICMS_Substituicao)
                            End If
                        End If

                        ' The marker is appended after the note. Example: note "Urgente", company
                        ' 1, order 500 gives "Urgente .: .1 Baseado no Pedido No: 500", which
                        ' matches the lookup pattern above on the next run. A null note with no
                        ' substitution text leaves only the marker.
                        Rst_Lcto.Fields("Obs_NF").Value = Trim(Rst_Lcto.Fields("Obs_NF").Value & " .: ." & txt_Empresa.Text & " Baseado no Pedido No: " & Rst_Itens_WEB.Fields("Numero_Pedido").Value)

                        ' The value 3 here is the same code passed to Verifica_Regra_Impostos
                        ' after the items are written.
                        Rst_Lcto.Fields("Tipo_Lancamento").Value = 3
                        Rst_Lcto.Fields("Status").Value = 1

                        Rst_Lcto.Fields("Cod_Parceiro").Value = Cod_Parceiro

                        ' Seller rule: use the web order's Cod_Vendedor if it is numeric.
                        ' Otherwise use Codigo_Cliente of the logged-in user from Cad_Usuarios. If
                        ' neither is numeric, use 1.
                        If IsNumeric(Rst_Itens_WEB.Fields("Cod_Vendedor").Value) Then
                            Rst_Lcto.Fields("Cod_Vendedor").Value = Rst_Itens_WEB.Fields("Cod_Vendedor").Value
                        Else
                            Cod_Vendedor = Funcoes.Busca_Campo_Tabela(Me.Name, "Codigo_Cliente", "Cad_Usuarios", "Cod_Usuario=" & Variaveis.Codigo_Usuario, "")
                            If IsNumeric(Cod_Vendedor) Then
                                Rst_Lcto.Fields("Cod_Vendedor").Value = Cod_Vendedor
                            Else
                                Rst_Lcto.Fields("Cod_Vendedor").Value = 1
                            End If
                        End If

                        My.Forms.frm_Principal.st_Status.Text = "Localizando Pedidos - Cabeçalho"

                        Application.DoEvents()

                        ' Parceiro is taken from the client record. Get_Grade_Tributaria and
                        ' Busca_Natureza use it to choose tax settings for every item of this
                        ' order.
                        Parceiro = Funcoes.Busca_Campo_Tabela(Me.Name, "Parceiro",
                                                              "Cod_Parceiro", "Codigo_Cliente=" & Numero_Sql(Rst_Itens_WEB.Fields("Codigo_Cliente").Value), "")

                        ' The header must be saved before Busca_Identity is called, because the
                        ' Cod_Lancamento it returns is the key for all item rows and for the
                        ' tax-rule check.
                        Rst_Lcto.Update()

                        Cod_Lancamento = Funcoes.Busca_Identity("Cod_Lancamento")

                        If Rst_Loja_WEB.State = 1 Then Rst_Loja_WEB.Close()

                        Variaveis.st_Status.Text = "Localizando Pedidos - Itens"

                        Application.DoEvents()

                        ' This query reads every web line of the order without the Tipo_Registro
                        ' filter. Lines are ordered by product.
                        sql = "Select * From Tabela_Itens_Pedido_Web Where Numero_Pedido='" & Texto_Sql(Rst_Itens_WEB.Fields("Numero_Pedido").Value) & "' And ID_Empresa=" & Cod_Empresa_Pedido_Web &
                        " Order By Numero_Pedido,Codigo_Produto"

                        Rst_Loja_WEB.Open(sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                        sql = String.Empty

                        ' The sequence restarts for each order.
                        Cont_Prod = "0001"

                        Do Until Rst_Loja_WEB.EOF

                            If Rst_Lcto_WEB.State = 1 Then Rst_Lcto_WEB.Close()

                            Variaveis.st_Status.Text = "Aguarde Gravando Produtos : " & Trim(Rst_Loja_WEB.Fields("Nome_Produto").Value) & "..."
                            Application.DoEvents()

                            ' The item is skipped if a row with the same entry, product and
                            ' sequence already exists. In that case Cont_Prod is not advanced, so
                            ' the next line reuses the same sequence.
                            sql = "Select * From Cad_Lancamentos_Itens Where Cod_Lancamento=" & Cod_Lancamento & " And Cod_Produto='" & Texto_Sql(Rst_Loja_WEB.Fields("Codigo_Produto").Value) & "' And Seq_Lancto=" & Cont_Prod

                            Rst_Lcto_WEB.Open(sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                            sql = String.Empty

                            If Rst_Lcto_WEB.RecordCount <= 0 Then

                                Rst_Lcto_WEB.AddNew()

                                ' Tax source order: if the grid's first row has a numeric
                                ' Cod_Natureza, both codes come from that row. Otherwise
                                ' Busca_Natureza supplies them, but the rates still come from the
                                ' grid row. With no table or no rows, both Busca_Natureza and
                                ' Get_Aliquota_ICMS supply codes and rates.
                                Ds = Funcoes.Get_Grade_Tributaria(Rst_Itens_WEB.Fields("Codigo_Cliente").Value, Rst_Loja_WEB.Fields("Codigo_Produto").Value, Parceiro, False)

                                If Ds.Tables.Count > 0 Then
                                    If Ds.Tables(0).Rows.Count > 0 Then

                                        If IsNumeric(Ds.Tables(0).Rows(0)("Cod_Natureza").ToString) Then

                                            Cod_Natureza = Ds.Tables(0).Rows(0)("Cod_Natureza").ToString

                                            Cod_Tributacao = Ds.Tables(0).Rows(0)("Cod_Tributacao").ToString

                                        Else

                                            Busca_Natureza(Rst_Loja_WEB.Fields("Codigo_Produto").Value, Parceiro, Cod_Natureza, Cod_Tributacao)

                                        End If

                                        Aliquota_ICMS = Ds.Tables(0).Rows(0)("Aliquota_ICMS").ToString

                                        Perc_Reducao_IPI = Ds.Tables(0).Rows(0)("Perc_Reducao_IPI").ToString

                                        Perc_Reducao = Ds.Tables(0).Rows(0)("Perc_Reducao").ToString

                                        Aliquota_IPI = Ds.Tables(0).Rows(0)("Aliquota_IPI").ToString

                                    Else

                                        Busca_Natureza(Rst_Loja_WEB.Fields("Codigo_Produto").Value, Parceiro, Cod_Natureza, Cod_Tributacao)

                                        Get_Aliquota_ICMS(Cod_Natureza, Rst_Itens_WEB.Fields("Codigo_Cliente").Value, Rst_Loja_WEB.Fields("Codigo_Produto").Value, Cod_Lancamento, Aliquota_ICMS, Perc_Reducao, Aliquota_IPI, Perc_Reducao_IPI)

                                    End If
                                Else

                                    Busca_Natureza(Rst_Loja_WEB.Fields("Codigo_Produto").Value, Parceiro, Cod_Natureza, Cod_Tributacao)
                                    Get_Aliquota_ICMS(Cod_Natureza, Rst_Itens_WEB.Fields("Codigo_Cliente").Value, Rst_Loja_WEB.Fields("Codigo_Produto").Value, Cod_Lancamento, Aliquota_ICMS, Perc_Reducao, Aliquota_IPI, Perc_Reducao_IPI)

                                End If

                                ' The item's Numero_Pedido column stores the local entry identity,
                                ' not the web order number.
                                Rst_Lcto_WEB.Fields("Numero_Pedido").Value = Cod_Lancamento

                                Rst_Lcto_WEB.Fields("Seq_Lancto").Value = Cont_Prod

                                Rst_Lcto_WEB.Fields("Cod_Produto").Value = Rst_Loja_WEB.Fields("Codigo_Produto").Value

                                Rst_Lcto_WEB.Fields("Cod_Usuario_Aprovacao").Value = Variaveis.Codigo_Usuario

                                Rst_Lcto_WEB.Fields("Cod_Usuario").Value = Variaveis.Codigo_Usuario

                                Rst_Lcto_WEB.Fields("Descricao").Value = Rst_Loja_WEB.Fields("Nome_Produto").Value

                                Rst_Lcto_WEB.Fields("Qtde").Value = Rst_Loja_WEB.Fields("Qtde").Value

                                Rst_Lcto_WEB.Fields("Preco_Unitario").Value = Rst_Loja_WEB.Fields("Preco_Unitario").Value

                                Rst_Lcto_WEB.Fields("Preco_Total").Value = Rst_Loja_WEB.Fields("Preco_Total").Value

                                Rst_Lcto_WEB.Fields("Tamanho").Value = Rst_Loja_WEB.Fields("Tamanho").Value

                                Rst_Lcto_WEB.Fields("Cor").Value = Rst_Loja_WEB.Fields("Cor").Value

                                Rst_Lcto_WEB.Fields("Unidade").Value = Rst_Loja_WEB.Fields("Unidade").Value

                                Rst_Lcto_WEB.Fields("Dt_Pedido").Value = Rst_Loja_WEB.Fields("Data_Emissao").Value

                                Rst_Lcto_WEB.Fields("Dt_Validade").Value = Rst_Loja_WEB.Fields("Data_Validade").Value

                                Rst_Lcto_WEB.Fields("Perc_Desconto").Value = Rst_Loja_WEB.Fields("Perc_Desconto").Value

                                Rst_Lcto_WEB.Fields("Valor_Desconto").Value = Rst_Loja_WEB.Fields("Valor_Desconto").Value

                                Rst_Lcto_WEB.Fields("Valor_Frete").Value = Rst_Loja_WEB.Fields("Valor_Frete").Value

                                ' Dt_Previsao and Referencia are assigned only when the web value
                                ' is not null. Otherwise the column keeps whatever AddNew left in
                                ' it.
                                If Not IsDBNull(Rst_Loja_WEB.Fields("Dt_Previsao").Value) Then Rst_Lcto_WEB.Fields("Dt_Previsao").Value = Rst_Loja_WEB.Fields("Dt_Previsao").Value

                                If Not IsDBNull(Rst_Loja_WEB.Fields("Referencia").Value) Then
                                    Rst_Lcto_WEB.Fields("Referencia").Value = Rst_Loja_WEB.Fields("Referencia").Value
                                End If

                                ' The tax columns are written only when the nature code is
                                ' numeric. Each rate that is not numeric is replaced by "0" first
                                ' so CDbl cannot throw. For example, an empty Aliquota_IPI is
                                ' written as 0.
                                If IsNumeric(Cod_Natureza) Then

                                    If Not IsNumeric(Aliquota_ICMS) Then

                                        Aliquota_ICMS = "0"

                                    End If

                                    If Not IsNumeric(Perc_Reducao_IPI) Then

                                        Perc_Reducao_IPI = "0"

                                    End If

                                    If Not IsNumeric(Perc_Reducao) Then

                                        Perc_Reducao = "0"

                                    End If

                                    If Not IsNumeric(Aliquota_IPI) Then

                                        Aliquota_IPI = "0"

                                    End If

                                    Rst_Lcto_WEB.Fields("Cod_Natureza").Value = Cod_Natureza

                                    Rst_Lcto_WEB.Fields("Cod_Tributacao").Value = Cod_Tributacao

                                    Rst_Lcto_WEB.Fields("Aliquota_ICMS").Value = CDbl(Aliquota_ICMS)

                                    Rst_Lcto_WEB.Fields("Perc_Reducao_IPI").Value = CDbl(Perc_Reducao_IPI)

                                    Rst_Lcto_WEB.Fields("Perc_Reducao").Value = CDbl(Perc_Reducao)

                                    Rst_Lcto_WEB.Fields("Aliquota_IPI").Value = CDbl(Aliquota_IPI)

                                End If

                                ' A null web note is written explicitly as DBNull.
                                If Not IsDBNull(Rst_Loja_WEB.Fields("Obs_NF").Value) Then
                                    Rst_Lcto_WEB.Fields("Obs_NF").Value = Rst_Loja_WEB.Fields("Obs_NF").Value
                                Else
                                    Rst_Lcto_WEB.Fields("Obs_NF").Value = DBNull.Value
                                End If

                                ' The item seller follows the same fallback as the header: the web
                                ' value, then the user's Codigo_Cliente, then 1.
                                If IsNumeric(Rst_Itens_WEB.Fields("Cod_Vendedor").Value) Then
                                    Rst_Lcto_WEB.Fields("Cod_Vendedor").Value = Rst_Itens_WEB.Fields("Cod_Vendedor").Value
                                Else
                                    Cod_Vendedor = Funcoes.Busca_Campo_Tabela(Me.Name, "Codigo_Cliente", "Cad_Usuarios", "Cod_Usuario=" & Variaveis.Codigo_Usuario, "")
                                    If IsNumeric(Cod_Vendedor) Then
                                        Rst_Lcto_WEB.Fields("Cod_Vendedor").Value = Cod_Vendedor
                                    Else
                                        Rst_Lcto_WEB.Fields("Cod_Vendedor").Value = 1
                                    End If
                                End If

                                Rst_Lcto_WEB.Fields("Dt_Hr_Cadastro").Value = Funcoes.Busca_DataHora_Servidor(4)

                                Rst_Lcto_WEB.Update()

                                ' The counter advances only after a successful insert, so
                                ' sequences stay consecutive among the inserted rows.
                                Cont_Prod = CDbl(Cont_Prod) + 1

                            End If

                            Rst_Loja_WEB.MoveNext()

                        Loop

                        ' The tax rules run once per order, after all of its items exist.
                        If IsNumeric(Cod_Lancamento) Then Funcoes.Verifica_Regra_Impostos(Cod_Lancamento, 3)

                        Variaveis.st_Status.Text = "Processando Cabeçalho"

                        Application.DoEvents()

                        ' This flags every web row with this order number and company, whatever
                        ' its Tipo_Registro, so the 'N' filter leaves them out of later runs. If
                        ' an exception occurs after the header Update but before this statement,
                        ' the rows stay 'N'. The marker lookup then skips that order on the next
                        ' run.
                        CnBanco_PedidosWeb.Execute("Update Tabela_Itens_Pedido_Web Set Status_Integracao='S' Where Numero_Pedido='" &
                        Texto_Sql(Rst_Itens_WEB.Fields("Numero_Pedido").Value) & "' And ID_Empresa=" & Cod_Empresa_Pedido_Web)

                    End If

                    ' The counters advance for skipped orders as well, so the progress bar reaches
                    ' the total.
                    Nr_Registro_Atual = Nr_Registro_Atual + 1

                    ProgressBar.Value = ProgressBar.Value + 1

                    Rst_Itens_WEB.MoveNext()

                Loop

                ProgressBar.Value = Nr_Registro

            End If

            Variaveis.st_Status.Text = ""

            Application.DoEvents()

        Catch ex As Exception

            ' Any exception ends the whole run at that point. The message and the method name are
            ' passed to Trata_Erros.
            Call Trata_Erros(ex.Message & Chr(13) & "Módulo " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        Finally

            ' All four recordsets are closed whether the run finished or failed.
            Fechar_Recordset(Rst_Lcto_WEB)
            Fechar_Recordset(Rst_Loja_WEB)
            Fechar_Recordset(Rst_Lcto)
            Fechar_Recordset(Rst_Itens_WEB)

        End Try

    End Function

    ''' <summary>
    ''' Returns text for use inside a quoted SQL literal, and the caller adds the surrounding
    ''' quotes. Nothing or DBNull becomes an empty string, and each single quote is doubled, so
    ''' "O'Brien" becomes "O''Brien".
    ''' </summary>
    Private Function Texto_Sql(valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return String.Empty
        Return Replace(CStr(valor), "'", "''")
    End Function

    ''' <summary>
    ''' Parses the trimmed text with the current culture and writes it back in invariant form. Under
    ''' a comma-decimal culture, "1,5" becomes "1.5". Nothing, DBNull or non-numeric text returns
    ''' the unquoted keyword NULL.
    ''' </summary>
    Private Function Numero_Sql(valor As Object) As String
        Dim numero As Decimal
        If valor Is Nothing OrElse IsDBNull(valor) OrElse Not Decimal.TryParse(Trim(CStr(valor)), numero) Then Return "NULL"
        Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
