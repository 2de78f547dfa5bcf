' Helpers for the order-item form that work out the item's ICMS rate, fill in the product's oldest
' lot and load the grids for last sales, the client's orders and their items, credit-limit history
' and open receivables. They read the client, branch and order code from frm_Pedidos, the origin
' UF, status bar and ErrorProvider from frm_Principal, and module-level permission flags. Each
' grid loader builds a SELECT, fills a new DataSet through Set_Data_Pesquisa and binds it to its
' grid through a new BindingSource. Numbers from text boxes reach SQL only through Sql_Numero, and
' every method sends exceptions to Trata_Erros tagged with its own name.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Design

Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoTalroLix.Controllers
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.UI
Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the ICMS rate for the current product and sets which ICMS, CME and discount controls
    ''' are enabled. Order matters: IE status, then the CME flag (which may zero the rate and leave
    ''' early), then the inside-or-outside-UF lookup, then permissions, then the per-branch rate
    ''' override.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS()
        Try
            ' Without a numeric product there is no material row to read a rate from, so the field
            ' keeps its current value.
            If IsNumeric(txt_Produto.Text) = False Then Exit Sub

            ' R = 1 means the client counts as an ICMS contributor and R = 0 means exempt. It
            ' later chooses between the contributor and non-contributor CME flag and between the
            ' outside and inside rate columns.
            Dim R As Long = 0
            ' Retorna a UF do Cliente 
            Dim RUF As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & Sql_Numero(frm_Pedidos.txt_Cliente.Text), "", "")
            ' Compared with the client's UF at the end of the method to decide whether the
            ' branch-specific rate replaces the looked-up one.
            Dim CD_UF_Origem As String = frm_Principal.st_UF.Text

            st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            ' Lets the status text repaint before the database lookups block the UI thread.
            Application.DoEvents()
            ' Only the exact text "ISENTO" counts as exempt. Any other value, including an empty
            ' result, is treated as a contributor.
            Select Case Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Sql_Numero(frm_Pedidos.txt_Cliente.Text), "", "")
                Case Is = "ISENTO"
                    R = 0
                Case Else
                    R = 1
            End Select

            ' Caso o Cliente seja Contribuinte ou Contribuinte Avulso, não entra em contribuinte isento.
            If IsNumeric(txt_CME.Text) = True Then
                ' The CME says whether ICMS applies to this kind of client. For example, with IE
                ' "123" (R = 1) and X_ICMS_CONTRIBUINTE false, the rate becomes 0 and the field is
                ' locked.
                Dim X_ICMS As Boolean = False
                If R = 1 Then
                    X_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Sql_Numero(txt_CME.Text), "", "")
                Else
                    X_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Sql_Numero(txt_CME.Text), "", "")
                End If
                ' On this early exit the permission block, the branch override and the final
                ' "Pronto." status are all skipped.
                If X_ICMS = False Then
                    txt_Aliquota_ICMS.Enabled = False
                    lab_Aliquota_ICMS.Enabled = False

                    txt_Aliquota_ICMS.Text = 0
                    Formata_Campos()

                    Exit Sub
                End If
            End If

            ' Enabled here so the later permission block has the final say over these two
            ' controls.
            txt_Aliquota_ICMS.Enabled = True
            lab_Aliquota_ICMS.Enabled = True

            ' Verifica Se A Entidade está dentro da UF
            If Verifica_UF_Filial_Entidade(frm_Pedidos.ed_Filial.Text, frm_Pedidos.txt_Cliente.Text) = True Then
                '-- Busco Aliquota Dentro UF Material
                st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                System.Windows.Forms.Application.DoEvents()
                txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Sql_Numero(txt_Produto.Text), "", "")
                ' A zero or missing rate on the material falls back to the inside-UF rate
                ' configured for the order's branch.
                If String.IsNullOrEmpty(txt_Aliquota_ICMS.Text) OrElse CDbl(txt_Aliquota_ICMS.Text) = 0 Then
                    txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & Sql_Numero(frm_Pedidos.lbl_Cod.Text), "", "")
                End If
            Else
                '-- Caso seja fora da UF, vou para os Estado Dentro ou Fora Prestações
                st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                System.Windows.Forms.Application.DoEvents()
                ' For a client outside the branch's UF, contributors get the interstate rate and
                ' exempt clients get the internal rate of the client's UF.
                If R = 1 Then
                    txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & Sql_Numero(frm_Pedidos.lbl_Cod.Text), "", "")
                Else
                    txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & Sql_Numero(frm_Pedidos.lbl_Cod.Text), "", "")
                End If

            End If
            ' Runs before the branch override below, so a rate set by that override is not passed
            ' through Formata_Campos here.
            Formata_Campos()
            ' Permission flags apply only when a user code is set. With code 0 the controls keep
            ' the state set above.
            If Codigo_Usuario <> 0 Then
                If X_Altera_CME = True Then
                    lkb_CME.Enabled = True
                Else
                    lkb_CME.Enabled = False
                End If
                If X_Altera_CME = True Then
                    txt_CME.Enabled = True
                Else
                    txt_CME.Enabled = False
                End If
                If X_Altera_CME = True Then
                    btn_CME.Enabled = True
                Else
                    btn_CME.Enabled = False
                End If

                If X_Altera_ICMS = True Then
                    txt_Aliquota_ICMS.Enabled = True
                Else
                    txt_Aliquota_ICMS.Enabled = False
                End If
                If X_Altera_ICMS = True Then
                    lab_Aliquota_ICMS.Enabled = True
                Else
                    lab_Aliquota_ICMS.Enabled = False
                End If

                ' Discount panels are only ever disabled here, never re-enabled, so an earlier
                ' disable stays in force.
                If X_Permite_Desconto = False Then
                    pnlVlDesconto.Enabled = False
                    pnlPrDesconto.Enabled = False
                End If
            End If

            ' When the client is in the same UF as the logged-in branch, a numeric company or
            ' branch rate for the product overrides everything above. A non-numeric result leaves
            ' the earlier rate in place.
            If RUF = CD_UF_Origem Then
                Dim AL_ICMS As String = Get_ICMS_Detalhamento_Empresa_Filial(txt_Produto.Text)
                If IsNumeric(AL_ICMS) = True Then
                    txt_Aliquota_ICMS.Text = AL_ICMS
                End If
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Turns text into a SQL numeric literal that does not depend on the current culture. For
    ''' example, "12,5" under a comma-decimal culture becomes "12.5", and non-numeric text becomes
    ''' NULL, which under standard SQL comparison matches no row.
    ''' </summary>
    Private Shared Function Sql_Numero(Valor As String) As String
        If IsNumeric(Valor) = False Then Return "NULL"
        ' IsNumeric and CDec both read the text with the current culture, and the invariant
        ' ToString makes the decimal point a dot for the SQL text.
        Return CDec(Valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Fills the lot code and description with the product's earliest-manufactured lot, and leaves
    ''' both unchanged when the product has no lots.
    ''' </summary>
    Private Sub Busca_Lote_Antigo()
        Try
            If txt_Lote.Enabled = False Then Exit Sub
            If IsNumeric(txt_Produto.Text) = False Then Exit Sub
            ' Only materials with a numeric subgroup are looked up. Otherwise the method stops
            ' before querying lots.
            If IsNumeric(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & Sql_Numero(txt_Produto.Text), "", "")) = False Then Exit Sub

            st_Status.Text = "Aguarde... Buscando Lote mais Antigo."
            System.Windows.Forms.Application.DoEvents()

            Dim Rst As New Recordset
            Dim Sql As String

            With Rst
                .ActiveConnection = CnBanco
                ' A client-side cursor gives an accurate RecordCount, which the row check below
                ' relies on.
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_LOTE, DS_LOTE, DT_VENCIMENTO " &
                      "FROM DBO.TBL_LOTES " &
                      "WHERE (CD_MATERIAL = " & Sql_Numero(txt_Produto.Text) & ") " &
                      "ORDER BY DT_FABRICACAO ASC"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Try
                    Sql = String.Empty
                    If .RecordCount > 0 Then
                        txt_Lote.Text = .Fields("CD_LOTE").Value
                        lbl_Lote.Text = .Fields("DS_LOTE").Value
                    End If
                Finally
                    ' The Finally block closes the recordset even if reading a field throws,
                    ' before the outer Catch reports the error.
                    Fechar_Recordset(Rst)
                End Try
                Rst = Nothing
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selected client's previous sales of the product. It does nothing when the grid's
    ''' tab is hidden or either code is non-numeric.
    ''' </summary>
    Private Sub Carrega_Grid_Ultima_Venda(Cod_Produto As String)
        Try
            If IsNumeric(Cod_Produto) = False Then Exit Sub
            If tab_Principal.Visible = False Then Exit Sub
            If IsNumeric(frm_Pedidos.txt_Cliente.Text) = False Then Exit Sub

            Dim Sql As String = ""
            Dim Tb_Principal As New DataSet
            Dim Bnd_Principal As New BindingSource

            ' A limit of zero or less returns every matching sale sorted by entity. A positive
            ' limit, for example 5, becomes "SELECT TOP 5" sorted by newest emission date first.
            If Nr_Registro_Ultimas_Vendas <= 0 Then
                Sql = "SELECT * " &
                      "FROM DBO.SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS " &
                      "WHERE (CD_MATERIAL = " & Sql_Numero(Cod_Produto) & ") AND (CD_ENTIDADE = " & Sql_Numero(frm_Pedidos.txt_Cliente.Text) & ") " &
                      "ORDER BY DS_ENTIDADE"
            Else
                Sql = "SELECT TOP " & Nr_Registro_Ultimas_Vendas & " * " &
                      "FROM DBO.SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS " &
                      "WHERE (CD_MATERIAL = " & Sql_Numero(Cod_Produto) & ") AND (CD_ENTIDADE = " & Sql_Numero(frm_Pedidos.txt_Cliente.Text) & ") " &
                      "ORDER BY DT_EMISSAO DESC, DS_ENTIDADE"
            End If

            st_Status.Text = "Aguarde... Pesquisando Última Compra."
            System.Windows.Forms.Application.DoEvents()

            Set_Data_Pesquisa(Sql, Tb_Principal, "SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS", 0)

            Bnd_Principal.DataSource = Tb_Principal
            Bnd_Principal.DataMember = Tb_Principal.Tables("SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS").TableName

            dgv_UltimaVenda.DataSource = Bnd_Principal

            If dgv_UltimaVenda.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Selecting row 0 gives CurrentRow a value to read the material description from
                ' for the header label.
                dgv_UltimaVenda.Rows(0).Selected = True
                lab_Dados_Ultima_Venda.Text = "ÚLTIMAS VENDAS [ " & dgv_UltimaVenda.CurrentRow.Cells("DS_MATERIAL_ULTIMA_VENDA").Value & " ]"
            End If

            Sql = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the orders of the client typed in ed_Cliente, newest first, in dgv_Pedidos.
    ''' </summary>
    Private Sub Pesquisar_Pedidos_Clientes()
        Try
            If IsNumeric(ed_Cliente.Text) = False Then Exit Sub

            Dim Sql As String = ""
            Dim Tb_Principal As New DataSet
            Dim Bnd_Principal As New BindingSource

            ' CD_PEDIDO > 0 keeps only rows with a positive order code.
            Sql = "(CD_PEDIDO > 0) AND (CD_CLIENTE = " & Sql_Numero(ed_Cliente.Text) & ")"

            Dim SQLPedidos As String = "SELECT CD_PEDIDO, CD_FILIAL, CD_STATUS, DS_STATUS, DT_EMISSAO, DS_CLASSIFICACAO, CD_CLIENTE, DS_CLIENTE, VL_TOTAL, VL_DESCONTO_TOTAL, VL_TOTAL_LIQUIDO " &
                                       "FROM DBO.SEL_PEDIDOS " &
                                       "WHERE (" & Sql & ") " &
                                       "ORDER BY DT_EMISSAO DESC"

            ' Iniciando o Processo de Carga
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' Loading_Inicia and Loading_Fim bracket the query so the load indicator is shown and
            ' then removed.
            Loading_Inicia(False)

            Set_Data_Pesquisa(SQLPedidos, Tb_Principal, "SEL_PEDIDOS", 0)
            Bnd_Principal.DataSource = Tb_Principal
            Bnd_Principal.DataMember = Tb_Principal.Tables("SEL_PEDIDOS").TableName
            dgv_Pedidos.DataSource = Bnd_Principal

            ' With orders found, focus moves to the grid. With none, the items grid is unbound,
            ' and Pesquisar_Pedidos_Itens returns at once because the order grid has no rows.
            If dgv_Pedidos.RowCount > 0 Then
                dgv_Pedidos.Focus()
            Else
                dgv_Pedidos_Itens.DataSource = Nothing
                Call Pesquisar_Pedidos_Itens()
            End If

            ' Finalizando o Processo de Carga
            Loading_Fim(False)

            Sql = String.Empty
            SQLPedidos = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the items of the order in dgv_Pedidos' current row into dgv_Pedidos_Itens, ordered by
    ''' item number.
    ''' </summary>
    Private Sub Pesquisar_Pedidos_Itens()
        Try
            ' Also guards CurrentRow, which is unset when the grid has no rows.
            If dgv_Pedidos.RowCount <= 0 Then Exit Sub

            Dim Sql As String
            Dim Tb_Principal As New DataSet
            Dim Bnd_Principal As New BindingSource

            ' Convert.ToString turns a DBNull or Nothing order code into an empty string, which
            ' Sql_Numero turns into NULL, so no item rows are returned.
            Sql = "(CD_PEDIDO = " & Sql_Numero(Convert.ToString(dgv_Pedidos.CurrentRow.Cells("CD_PEDIDO").Value)) & ")"

            Dim SQLPedidosItens As String = "SELECT * " &
                                            "FROM DBO.SEL_PEDIDOS_ITENS " &
                                            "WHERE (" & Sql & ") " &
                                            "ORDER BY CD_ITEM"

            ' Iniciando o Processo de Carga
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Loading_Inicia(False)

            Set_Data_Pesquisa(SQLPedidosItens, Tb_Principal, "SEL_PEDIDOS_ITENS", 0)
            Bnd_Principal.DataSource = Tb_Principal
            Bnd_Principal.DataMember = Tb_Principal.Tables("SEL_PEDIDOS_ITENS").TableName
            dgv_Pedidos_Itens.DataSource = Bnd_Principal

            ' Finalizando o Processo de Carga
            Loading_Fim(False)
            Sql = String.Empty
            SQLPedidosItens = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the client's credit-limit changes in the order they were recorded, with who changed it
    ''' and the old and new limits.
    ''' </summary>
    Private Sub Carrega_Grid_Limite_Credito(Cod_Cliente As String)
        Try
            If IsNumeric(Cod_Cliente) = False Then Exit Sub

            Dim Tb_Principal As New DataSet
            Dim Bnd_Principal As New BindingSource
            Dim Sql As String = "SELECT DT_CADASTRO, DS_LOGIN, VL_LIMITE_ATUAL, VL_LIMITE_ANTERIOR " &
                                "FROM DBO.SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO " &
                                "WHERE (CD_ENTIDADE = " & Sql_Numero(Cod_Cliente) & ") " &
                                "ORDER BY CD_HISTORICO"

            ' Iniciando o Processo de Carga
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            Set_Data_Pesquisa(Sql, Tb_Principal, "SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO", 0)
            Bnd_Principal.DataSource = Tb_Principal
            Bnd_Principal.DataMember = Tb_Principal.Tables("SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO").TableName
            dgv_Historico_Alteracoes.DataSource = Bnd_Principal

            If dgv_Historico_Alteracoes.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Highlights the oldest change, because the rows are sorted by history code
                ' ascending.
                dgv_Historico_Alteracoes.Rows(0).Selected = True
            End If

            ' Finalizando o Processo de Carga
            Loading_Fim(False)

            Sql = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Lists the client's receivable installments with a positive balance for the current company
    ''' and branch in dgv_Contas_AReceber.
    ''' </summary>
    Public Sub Contas_AReceber(Cod_Cliente As String)
        Try
            If IsNumeric(Cod_Cliente) = False Then Exit Sub

            Dim Sql As String
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            ' Crítica Erro Provider
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Sql = "(CD_LANCAMENTO > 0)"
            ' The dates come from the server clock through Busca_DataHora_Servidor and are
            ' formatted as yyyy-MM-dd text inside CONVERT.
            Sql = Sql & " AND (DT_VENCIMENTO <= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102) OR DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
            ' Company and branch come from module-level codes and are put into the SQL directly,
            ' not through Sql_Numero.
            Sql = Sql & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            Sql = Sql & " AND (CD_FILIAL = " & Codigo_Filial & ")"
            Sql = Sql & " AND (CD_CLIENTE = " & Sql_Numero(Cod_Cliente) & ")"

            Dim Rst As New ADODB.RecordsetClass
            Dim Tb_Principal As New DataSet
            Dim Bnd_Principal As New BindingSource

            Loading_Inicia(False)

            Tb_Principal.Clear()

            Set_Data_Pesquisa("SELECT CD_LANCAMENTO, DT_EMISSAO, NR_DOCUMENTO, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, VL_SALDO, CD_NOTA_FATURAMENTO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA WHERE (" & Sql & ")", Tb_Principal, "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", 0)

            Bnd_Principal.DataSource = Tb_Principal
            Bnd_Principal.DataMember = Tb_Principal.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA").TableName

            dgv_Contas_AReceber.DataSource = Bnd_Principal

            Loading_Fim(False)

            ' Runs after binding, so Formata_Campos can see the newly loaded receivables grid.
            Formata_Campos()

            Sql = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

End Class
