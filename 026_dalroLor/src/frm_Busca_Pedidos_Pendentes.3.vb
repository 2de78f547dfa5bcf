' Loads the items of the order selected in the pending-orders grid and gates printing behind
' minimum-value, credit and restriction checks. It also opens the configured order-entry screen
' and handles header layout, closing and keys. Data flows from dgv_Pesquisa's current row
' (CD_PEDIDO, CD_FILIAL, CD_CLIENTE, VL_TOTAL_PEDIDO) into SQL filters and shared Variaveis
' values. Other forms are coordinated through shared state: Variaveis.frm_Chamou is set before
' frm_Autoriza_Credito or a report is opened, and Variaveis.X_Autorizou_Credito is read right
' after, so that order of calls matters. Every method catches its own exceptions and passes them
' to Procedures.Trata_Erros.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Design.Interfaces
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Busca_Pedidos_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the detail query in two passes: a recordset first lists the CD_ITEM codes of the
    ''' selected order, then one SELECT per item is generated and the result is bound to
    ''' dgv_Detalhamento.
    ''' </summary>
    Private Sub Pesquisar_Itens()

        Try

            Dim Sql_Filtro As String
            Dim Sql_Pesquisa As String
            Dim Ds As New DataSet
            Dim Bd As New BindingSource

            ' With an empty grid the filter uses code 0, so the rest of the method still runs and
            ' the detail grid is rebound instead of keeping the rows of a previous order.
            If dgv_Pesquisa.RowCount <= 0 Then
                Sql_Filtro = "(CD_PEDIDO = 0)"
            Else
                ' The cell value is concatenated without quotes, so the filter relies on CD_PEDIDO
                ' being numeric.
                Sql_Filtro = "(CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value & ")"
            End If

            Dim Rst As New ADODB.Recordset

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql_Pesquisa = "SELECT CD_ITEM FROM DBO.TBL_PEDIDOS_ITENS WHERE " & Sql_Filtro

                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst, Sql_Pesquisa)

                ' Sql_Pesquisa is reused as the accumulator, so it must be emptied here for the
                ' first loop pass to take the branch that starts a new string.
                Sql_Pesquisa = String.Empty

                ' Three shapes of query follow: several items give a UNION of per-item SELECTs;
                ' one item gives a single SELECT with ORDER BY; no items gives one SELECT with
                ' saldo and invoiced quantity fixed at 0.
                If .RecordCount > 0 Then

                    If .RecordCount > 1 Then

                        While .EOF = False

                            ' Both branches produce the same text; the first assigns and the
                            ' second appends, and each segment ends with ") UNION " plus a line
                            ' break.
                            If Trim(Sql_Pesquisa) = "" Then
                                ' Saldo is the ordered quantity minus the sum of non-cancelled
                                ' invoiced quantities for the same order and item; ISNULL turns
                                ' "no invoicing rows" into 0. Example: quantity 10, invoiced 3 and
                                ' 2 with one cancelled row of 4 gives invoiced 5 and saldo 5.
                                Sql_Pesquisa = "SELECT CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_ESTOQUE_ATUAL, NR_QUANTIDADE, NR_QUANTIDADE - ISNULL((SELECT SUM(NR_QUANTIDADE_FATURADA) " &
                                                 "FROM DBO.TBL_PEDIDOS_ITENS_FATURAMENTO WHERE X_CANCELADO = 0 And " & Sql_Filtro & " And CD_ITEM = " & .Fields("CD_ITEM").Value & "), 0) AS NR_QUANTIDADE_SALDO, " &
                                                 "ISNULL((SELECT SUM(NR_QUANTIDADE_FATURADA) " &
                                                 "FROM DBO.TBL_PEDIDOS_ITENS_FATURAMENTO WHERE X_CANCELADO = 0 And " & Sql_Filtro & " And CD_ITEM = " & .Fields("CD_ITEM").Value & "), 0) AS NR_QUANTIDADE_FATURADA, " &
                                                 "VL_UNITARIO, VL_TOTAL, VL_DESCONTO, (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO,VL_TOTAL_ITEM " &
                                                 "FROM DBO.SEL_PEDIDOS_ITENS_PESQUISA " &
                                                                "WHERE (" & Sql_Filtro & " And CD_ITEM = " & .Fields("CD_ITEM").Value & ") UNION " & vbCrLf
                            Else
                                Sql_Pesquisa &= "SELECT CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_ESTOQUE_ATUAL, NR_QUANTIDADE, NR_QUANTIDADE - ISNULL((SELECT SUM(NR_QUANTIDADE_FATURADA) " &
                                                "FROM DBO.TBL_PEDIDOS_ITENS_FATURAMENTO WHERE X_CANCELADO = 0 And " & Sql_Filtro & " And CD_ITEM = " & .Fields("CD_ITEM").Value & "), 0) AS NR_QUANTIDADE_SALDO, " &
                                                "ISNULL((SELECT SUM(NR_QUANTIDADE_FATURADA) " &
                                                "FROM DBO.TBL_PEDIDOS_ITENS_FATURAMENTO WHERE X_CANCELADO = 0 And " & Sql_Filtro & " And CD_ITEM = " & .Fields("CD_ITEM").Value & "), 0) AS NR_QUANTIDADE_FATURADA, " &
                                                "VL_UNITARIO, VL_TOTAL, VL_DESCONTO, (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO,VL_TOTAL_ITEM " &
                                                               "FROM DBO.SEL_PEDIDOS_ITENS_PESQUISA " &
                                                               "WHERE (" & Sql_Filtro & " And CD_ITEM = " & .Fields("CD_ITEM").Value & ") UNION " & vbCrLf
                            End If

                            .MoveNext()

                        End While

                        ' Cuts the last 9 characters, which are " UNION " (7) plus the CR LF pair
                        ' (2), leaving the final segment ending in ")". The UNION result carries
                        ' no ORDER BY, and UNION drops identical rows.
                        Sql_Pesquisa = Mid(Sql_Pesquisa, 1, Len(Sql_Pesquisa) - 9)

                    Else

                        Sql_Pesquisa = "SELECT CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_ESTOQUE_ATUAL, NR_QUANTIDADE, NR_QUANTIDADE - ISNULL((SELECT SUM(NR_QUANTIDADE_FATURADA) " &
                                        "FROM DBO.TBL_PEDIDOS_ITENS_FATURAMENTO WHERE X_CANCELADO = 0 And " & Sql_Filtro & " And CD_ITEM = " & .Fields("CD_ITEM").Value & "), 0) AS NR_QUANTIDADE_SALDO, " &
                                        "ISNULL((SELECT SUM(NR_QUANTIDADE_FATURADA) " &
                                        "FROM DBO.TBL_PEDIDOS_ITENS_FATURAMENTO WHERE X_CANCELADO = 0 And " & Sql_Filtro & " And CD_ITEM = " & .Fields("CD_ITEM").Value & "), 0) AS NR_QUANTIDADE_FATURADA, " &
                                        "VL_UNITARIO, VL_TOTAL, VL_DESCONTO, (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO,VL_TOTAL_ITEM " &
                                                       "FROM DBO.SEL_PEDIDOS_ITENS_PESQUISA " &
                                                              "WHERE (" & Sql_Filtro & " And CD_ITEM = " & .Fields("CD_ITEM").Value & ") ORDER BY CD_PEDIDO"

                    End If

                Else

                    ' When the order has no items, only the order filter is used; this branch does
                    ' not select VL_TOTAL_ITEM, unlike the others.
                    Sql_Pesquisa = "SELECT CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_ESTOQUE_ATUAL, NR_QUANTIDADE, 0 AS NR_QUANTIDADE_SALDO, 0 AS NR_QUANTIDADE_FATURADA, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO " &
                                   "FROM DBO.SEL_PEDIDOS_ITENS_PESQUISA " &
                                   "WHERE (" & Sql_Filtro & ") ORDER BY CD_PEDIDO"

                End If
            End With

            ' The recordset only served to list item codes; it is closed before the main query
            ' runs through Set_Data_Pesquisa.
            Rst.Close()
            Rst = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."

            ' Lets the status text repaint before the blocking query.
            Application.DoEvents()

            ' The table name given here must match the one read at the next lines, or Ds.Tables
            ' returns Nothing and binding fails into the catch.
            Procedures.Set_Data_Pesquisa(Sql_Pesquisa, Ds, "SEL_PEDIDOS_ITENS_PESQUISA", 0)

            Bd.DataSource = Ds
            Bd.DataMember = Ds.Tables("SEL_PEDIDOS_ITENS_PESQUISA").TableName

            dgv_Detalhamento.DataSource = Bd

            Sql_Filtro = String.Empty
            Sql_Pesquisa = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the check does not apply (total not above 0, or no additional-data row for
    ''' the branch), when the total reaches the minimum, or when a user authorizes it. On an
    ''' exception it logs and falls off the end, so the function returns False and Relatorio stops.
    ''' </summary>
    Private Function Verifica_Minimo_Pedido() As Boolean

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Filial Usa Valor Mínimo para Pedidos."

            Application.DoEvents()

            ' AndAlso skips the Busca_Count lookup for orders with a zero or negative total.
            If CDbl(dgv_Pesquisa.CurrentRow.Cells("VL_TOTAL_PEDIDO").Value) > 0 AndAlso Funcoes.Busca_Count("TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value) > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Mínimo para Emissão do Pedido."

                Application.DoEvents()

                Dim CpfCnpjCliente As String = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value, "", "")

                Dim ValorMinimo As String = ""

                ' A document text of 18 or more characters takes the PJ minimum; anything shorter
                ' takes the PF minimum.
                If Len(CpfCnpjCliente) >= 18 Then
                    ValorMinimo = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MINIMO_PEDIDO_PJ", "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value, "", "")
                Else
                    ValorMinimo = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MINIMO_PEDIDO_PF", "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value, "", "")
                End If

                ' Example: total 150 against minimum 200 asks for authorization; a total of 250
                ' passes straight to Return True.
                If CDbl(dgv_Pesquisa.CurrentRow.Cells("VL_TOTAL_PEDIDO").Value) < CDbl(ValorMinimo) Then
                    If MsgBox("Valor do Pedido Abaixo do Mínimo Permitido!" & vbCrLf & vbCrLf & "DESEJA AUTORIZAR EMISSÃO DO PEDIDO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        ' The "_Valor_Minimo" suffix is set before frm_Autoriza_Credito opens, and
                        ' X_Autorizou_Credito is read as soon as that call returns.
                        Variaveis.frm_Chamou = Name & "_Valor_Minimo"
                        Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not Variaveis.X_Autorizou_Credito Then
                            Return False
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

            Return True

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Runs the gates in order: empty grid, minimum value, credit (pending titles, then limit),
    ''' restrictions. Only if all pass does it open print settings and the layout chosen by
    ''' Cod_Relatorio.
    ''' </summary>
    Private Sub Relatorio(ByVal Cod_Relatorio As Long)

        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            If Not Verifica_Minimo_Pedido() Then
                Exit Sub
            End If

            ' When the order already records an authorizing user, both the pending-titles check
            ' and the credit-limit check are skipped.
            If IsDBNull(dgv_Pesquisa.CurrentRow.Cells("DS_USUARIO_AUTORIZOU_CREDITO").Value) Then
                If X_Exibir_Pendecia_Financeira Then
                    If Funcoes.Get_Pendencias_Cliente(dgv_Pesquisa.CurrentRow.Cells("CD_FORMA_PAGAMENTO").Value, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value, "CD_CLIENTE = " & dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value & " And VL_SALDO > 0", True, True, "") Then
                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then
                            Variaveis.frm_Chamou = Name
                            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If Variaveis.X_Autorizou_Credito = False Then
                                Exit Sub
                            End If
                        Else
                            Exit Sub
                        End If
                    End If
                End If
                ' The limit check runs even after a pending-titles authorization, so one order can
                ' prompt for authorization twice.
                If Not Funcoes.Verifica_Limite_Credito(True, dgv_Pesquisa.CurrentRow.Cells("CD_FORMA_PAGAMENTO").Value, dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value, dgv_Pesquisa.CurrentRow.Cells("VL_TOTAL_PEDIDO").Value, "TBL_PEDIDOS", Faturamento.OrigemPagamento.Pedido, dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value, "") Then
                    If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then
                        Variaveis.frm_Chamou = Name
                        Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Variaveis.X_Autorizou_Credito = False Then
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End If
            End If

            ' A True result from Get_Restricoes_Pedido aborts printing; frm_Chamou is set with
            ' "_Restricao" before that call.
            If X_Usa_Restricao Then
                Variaveis.frm_Chamou = Name & "_Restricao"
                If Funcoes.Get_Restricoes_Pedido(dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value) Then
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            ' The print settings form opens before the report formula is written, and it opens for
            ' any Cod_Relatorio, including codes that match no case below.
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The formula restricts the report to the selected order through the shared
            ' Variaveis.Ds_Formula_Relatorio.
            Variaveis.Ds_Formula_Relatorio = "{SEL_PEDIDOS.CD_PEDIDO} = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value

            ' Each code pairs a layout file with its own frm_Chamou suffix; codes other than 0 to
            ' 3 open no report. KeyDown only ever passes 0.
            Select Case Cod_Relatorio
                Case 0
                    Variaveis.frm_Chamou = Name
                    Procedures.Centra_Relatorio("rel_Pedido.lay", "DADOS DO PEDIDO.", "Relatório de Pedidos", Nothing, "", 0)
                Case 1
                    Variaveis.frm_Chamou = Name & "_Modelo2"
                    Procedures.Centra_Relatorio("rel_Pedido_Mod2.lay", "DADOS DO PEDIDO.", "Relatório de Pedidos", Nothing, "", 0)
                Case 2
                    Variaveis.frm_Chamou = Name & "_Modelo3"
                    Procedures.Centra_Relatorio("rel_Pedido_Mod3.lay", "DADOS DO PEDIDO.", "Relatório de Pedidos", Nothing, "", 0)
                Case 3
                    Variaveis.frm_Chamou = Name & "_Romaneio"
                    Procedures.Centra_Relatorio("rel_Romaneio.lay", "DADOS DO ROMANEIO.", "Relatório de Romaneio", Nothing, "", 0)
            End Select

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up, per company and branch, which order screen should open for a pending order, stores
    ''' the order code in Variaveis.Codigo_Pesquisado, and opens that screen as an MDI child of
    ''' frm_Principal.
    ''' </summary>
    Private Sub Selecionar()

        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Pedido Padrão."

            Application.DoEvents()

            Dim IdTela As String = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_TELA_PEDIDO_PENDENTE_ABRIR", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " And CD_FILIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Selecionando Dados."

            Application.DoEvents()

            ' These shared values are set before the order form is created, so they are in place
            ' when it opens.
            Variaveis.frm_Nome = "CHAMOU_CADASTRO"
            Variaveis.Codigo_Pesquisado = CLng(dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value)

            ' A numeric setting other than 0, 1 or 2 opens nothing; a non-numeric result falls
            ' back to frm_Pedidos.
            If IsNumeric(IdTela) Then

                ' IdTela is a String compared with Integer cases, which relies on implicit
                ' conversion.
                Select Case IdTela
                    Case 0
                        ' Disposing the default instance makes the next reference create a new
                        ' form, so the screen opens fresh instead of reusing an already open one.
                        frm_Pedidos.Dispose()
                        Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos, 0)
                    Case 1
                        frm_Pedidos_Balcao.Dispose()
                        Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos_Balcao, 0)
                    Case 2
                        frm_Pedidos_Rapido.Dispose()
                        Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos_Rapido, 0)
                End Select

            Else

                frm_Pedidos.Dispose()
                Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos, 0)

            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Columns are looked up by name; a missing name throws, and the alignments after it are
    ''' skipped because the catch ends the method.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Pesquisa.Columns("CD_PEDIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_TRANSPORTADOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_UF_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("VL_TOTAL_PEDIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, later rebinding of DataSource does not add columns
            ' beyond those already defined.
            dgv_Pesquisa.AutoGenerateColumns = False

            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("VL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE_FATURADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_ESTOQUE_ATUAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clearing frm_Chamou keeps this form's name from being seen by whichever form is opened next.
    ''' </summary>
    Private Sub frm_Busca_Pedidos_Pendentes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            Variaveis.frm_Chamou = String.Empty

            Me.Dispose()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Busca_Pedidos_Pendentes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' Only the configured print key without Shift triggers printing, always with layout 0;
            ' Handled stays False, so the key is not marked consumed.
            If e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then

                e.Handled = False
                Relatorio(0)

            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Busca_Pedidos_Pendentes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Every key press on the form is handed to Procedures.Enter_Tab together with the form
            ' itself.
            Procedures.Enter_Tab(Me, e)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
