' Searches open payable and receivable titles for one or more entities, shows them in two grids,
' and keeps running totals of the rows the user ticks. btn_Pesquisar_Click validates the form,
' zeroes the three total labels, records the entity text, and then runs Contas_APagar followed by
' Contas_AReceber. Each search checks a per-user permission flag, builds a WHERE clause from the
' dates, company, branch list and entity codes, fills its DataSet through Set_Data_Pesquisa, and
' binds it to a BindingSource, the grid and nav_Bar. The totals live only as label text. The
' checkbox click handlers add or subtract a row balance, and Formata_Campos reformats the totals
' and recomputes the difference.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Utilitarios
Partial Public Class frm_Financeiro_Acerto_Cooperados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads payable titles with a positive balance into dgv_Contas_APagar. If any step throws, the
    ''' error goes to Trata_Erros and the rest of the method is skipped.
    ''' </summary>
    Public Sub Contas_APagar()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão do Usuário."
            Application.DoEvents()

            ' Reads the X_PESQUISA_TITULOS_CP flag from the current user's TBL_USUARIOS row. A
            ' false result stops the search before anything is queried.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PESQUISA_TITULOS_CP", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão para Pesquisar Contas a Pagar!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            ' This check runs again because the method is public and can be reached without going
            ' through btn_Pesquisar_Click.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Base filter: only titles with a launch code that still have an open balance.
            Dim Condicao_Pesquisa As String = "(CD_LANCAMENTO > 0) AND (VL_SALDO > 0)"

            ' Only the final date field is tested. When it parses, both fields are written as
            ' yyyy-MM-dd and converted with SQL Server style 102.
            If IsDate(txt_DtFinal.Text) = True Then
                Condicao_Pesquisa += " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If IsDate(txt_DtEmissao_Final.Text) = True Then
                Condicao_Pesquisa += " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Condicao_Pesquisa += " AND (CD_EMPRESA = " & Codigo_Empresa & ")"

            If Trim(Codigo_Filial) <> "" Then
                ' Turns the semicolon-separated branch list into ORs. For example, "1;3" becomes
                ' "(CD_FILIAL = 1 OR CD_FILIAL = 3)".
                Condicao_Pesquisa += " AND (CD_FILIAL = " & Replace(Codigo_Filial, ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                ' Entity codes filter on CD_FORNECEDOR here. An invalid code throws inside
                ' Monta_Condicao_Entidade before the dataset is cleared, so the grid keeps its
                ' previous rows.
                Condicao_Pesquisa += " AND (" & Monta_Condicao_Entidade("CD_FORNECEDOR", txt_Entidade.Text) & ")"
            End If

            Dim Rst As New Recordset

            Call Loading_Inicia(False)
            ' The same DataSet instance is cleared and refilled, so the bindings below stay
            ' attached to it.
            Ds_Contas_APagar.Clear()
            ' VL_PAGAMENTO is computed in the query, with nulls treated as zero. For example, a
            ' payment of 100, interest 5, discount 10, deductions 0, additions 2 and fine 3 gives
            ' 100.
            Call Set_Data_Pesquisa("SELECT CD_ITEM, CD_LANCAMENTO, DS_REFERENTE, CD_FILIAL, CD_EMPRESA, CD_MOEDA, CD_ENTRADA_COMPRA, CD_ORIGEM_DADOS, X_AUTORIZADO_EXTENSO, NR_ATRASO, DS_OBS, VL_COTACAO, DS_PORTADOR, DT_ACEITE_BOLETO, VL_MULTA, DS_FANTASIA, DS_ABREVIACAO_CARTEIRA, CD_CONTA_CORRENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_PORTADOR, DT_PAGAMENTO, DT_EMISSAO, NR_DOCUMENTO, DS_ESPECIE, NR_PARCELAS, NR_PARCELA, DT_VENCIMENTO,VL_PARCELA, CD_FORNECEDOR, DS_FORNECEDOR, VL_PAGO, VL_DESCONTO, VL_JURO, VL_SALDO, (ISNULL(VL_PAGAMENTO, 0) + ISNULL(VL_JURO, 0) - ISNULL(VL_DESCONTO, 0) - ISNULL(VL_OUTRAS_DEDUCOES_CP, 0) + ISNULL(VL_OUTROS_ACRESCIMOS_CP, 0) + ISNULL(VL_MULTA, 0)) AS VL_PAGAMENTO, CD_ID_BAIXA, CD_NOTA_EMITIDA, DS_CODIGO_BARRA_LINHA_DIGITAVEL, VL_OUTRAS_DEDUCOES_CP, VL_OUTROS_ACRESCIMOS_CP, DS_OBS_BAIXA, VL_MULTA FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA WHERE (" & Condicao_Pesquisa & ")", Ds_Contas_APagar, "SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA", 0)

            ' DataSet, then BindingSource through the named table, then navigator and grid.
            ' Because receivables are searched afterwards, nav_Bar ends up on the receivables
            ' source when both searches succeed.
            Bs_Contas_APagar.DataSource = Ds_Contas_APagar
            Bs_Contas_APagar.DataMember = Ds_Contas_APagar.Tables("SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA").TableName
            nav_Bar.BindingSource = Bs_Contas_APagar

            dgv_Contas_APagar.DataSource = Bs_Contas_APagar

            Call Loading_Fim(False)

            Dim Cd_Item As String = String.Empty


            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as Contas_APagar, with these differences: the CR permission flag, separate date
    ''' fields, exclusion of grouped boletos (X_BOLETO_AGRUPADO = 0), filtering by CD_CLIENTE, and
    ''' selecting every column of the view.
    ''' </summary>
    Public Sub Contas_AReceber()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão do Usuário."
            Application.DoEvents()

            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PESQUISA_TITULOS_CR", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão para Pesquisar Contas a Receber!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Condicao_Pesquisa As String = "(CD_LANCAMENTO > 0) AND (X_BOLETO_AGRUPADO = 0) AND (VL_SALDO > 0)"

            If IsDate(txt_Ven_DataFinal_Receber.Text) = True Then
                Condicao_Pesquisa += " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_Ven_DataInicial_Receber.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_Ven_DataFinal_Receber.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If IsDate(txt_Emi_DataFinal_Receber.Text) = True Then
                Condicao_Pesquisa += " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_Emi_DataInicial_Receber.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_Emi_DataFinal_Receber.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Condicao_Pesquisa += " AND (CD_EMPRESA = " & Codigo_Empresa & ")"

            If Trim(Codigo_Filial) <> "" Then
                Condicao_Pesquisa += " AND (CD_FILIAL = " & Replace(Codigo_Filial, ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Condicao_Pesquisa += " AND (" & Monta_Condicao_Entidade("CD_CLIENTE", txt_Entidade.Text) & ")"
            End If

            Dim Rst As New Recordset
            Call Loading_Inicia(False)
            Ds_Contas_AReceber.Clear()
            ' Unlike the payables search, a new DataSet replaces the old one. Bs_Contas_AReceber
            ' is pointed at the new instance right after the fill.
            Ds_Contas_AReceber = Nothing
            Ds_Contas_AReceber = New DataSet
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS  WHERE (" & Condicao_Pesquisa & ")", Ds_Contas_AReceber, "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS", 0)

            Bs_Contas_AReceber.DataSource = Ds_Contas_AReceber
            Bs_Contas_AReceber.DataMember = Ds_Contas_AReceber.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS").TableName
            nav_Bar.BindingSource = Bs_Contas_AReceber

            dgv_Contas_AReceber.DataSource = Bs_Contas_AReceber
            ' The grid's own summary row is hidden, and the ticked total is shown in
            ' lbl_TotalReceber instead.
            dgv_Contas_AReceber.SummaryRowVisible = False
            Call Loading_Fim(False)

            Dim Cd_Item As String = String.Empty


            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an OR clause from a semicolon-separated list of numeric codes. For example,
    ''' ("CD_CLIENTE", "12; 40") gives "CD_CLIENTE = 12 OR CD_CLIENTE = 40".
    ''' </summary>
    Private Function Monta_Condicao_Entidade(ByVal Campo As String, ByVal Codigos As String) As String
        Dim Partes As New List(Of String)
        For Each Codigo As String In Split(Codigos, ";")
            Dim Valor As Long
            ' Each piece is trimmed and must parse as Long. An empty piece, such as the one after
            ' a trailing ";", also throws. Only the parsed number is written into the SQL text.
            If Not Long.TryParse(Trim(Codigo), Valor) Then
                Throw New ArgumentException("Código de entidade inválido: " & Codigo)
            End If
            Partes.Add(Campo & " = " & Valor)
        Next
        Return String.Join(" OR ", Partes)
    End Function

    ''' <summary>
    ''' An empty entity field gets an error mark. Verifica_ErrorProvider then sees that mark and
    ''' aborts, so a search always needs at least one entity.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        If txt_Entidade.Text = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Entidade é obrigatória.", ErrorIconAlignment.MiddleLeft)
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        ' Totals are zeroed because the freshly loaded rows start unticked.
        lbl_TotalReceber.Text = "0,00"
        lbl_TotalPagar.Text = "0,00"
        lbl_SaldoPagar.Text = "0,00"
        ' Stores the entity text that the grids are about to reflect.
        entidadePesquisada = txt_Entidade.Text

        ' Payables load before receivables. Each search checks its own permission, so one grid can
        ' refresh while the other stops.
        Call Contas_APagar()
        Call Contas_AReceber()

    End Sub

    ''' <summary>
    ''' Same toggle logic as dgv_Contas_APagar_CellContentClick, run from the double-click event.
    ''' </summary>
    Private Sub dgv_Contas_APagar_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Contas_APagar.CellContentDoubleClick

        Try
            ' A blank label becomes "0", so the implicit string-to-Double arithmetic below has a
            ' number to read.
            If lbl_TotalPagar.Text = "" Then
                lbl_TotalPagar.Text = "0"
            End If

            If dgv_Contas_APagar.Columns(e.ColumnIndex).Name = "X_BAIXAR_CP" Then
                ' IsCurrentCellDirty is true right after the checkbox is toggled but before it is
                ' committed. EndEdit commits it, so Value shows the new state. Without it, Value
                ' would still hold the old one.
                If dgv_Contas_APagar.IsCurrentCellDirty Then
                    dgv_Contas_APagar.EndEdit()
                    If dgv_Contas_APagar.CurrentRow.Cells("X_BAIXAR_CP").Value Then
                        ' The label text and the balance are added as Doubles under the current
                        ' culture, and the result is stored back as text. For example, "150,00"
                        ' plus 50 gives "200", which Formata_Campos then reformats.
                        lbl_TotalPagar.Text += CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_SALDO_CP").Value)
                    Else
                        lbl_TotalPagar.Text -= CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_SALDO_CP").Value)
                    End If
                End If
            End If

            ' Runs after every content click, on any column, so the difference label is always
            ' recalculated from the current totals.
            Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Contas_APagar_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Contas_APagar.CellContentClick

        Try
            If lbl_TotalPagar.Text = "" Then
                lbl_TotalPagar.Text = "0"
            End If

            If dgv_Contas_APagar.Columns(e.ColumnIndex).Name = "X_BAIXAR_CP" Then
                If dgv_Contas_APagar.IsCurrentCellDirty Then
                    dgv_Contas_APagar.EndEdit()
                    If dgv_Contas_APagar.CurrentRow.Cells("X_BAIXAR_CP").Value Then
                        lbl_TotalPagar.Text += CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_SALDO_CP").Value)
                    Else
                        lbl_TotalPagar.Text -= CDbl(dgv_Contas_APagar.CurrentRow.Cells("VL_SALDO_CP").Value)
                    End If
                End If
            End If

            Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Receivables counterpart of the payables handler, using the X_BAIXAR and VL_SALDO columns and
    ''' lbl_TotalReceber.
    ''' </summary>
    Private Sub dgv_Contas_AReceber_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Contas_AReceber.CellContentClick
        Try
            If dgv_Contas_AReceber.Columns(e.ColumnIndex).Name = "X_BAIXAR" Then
                If dgv_Contas_AReceber.IsCurrentCellDirty Then
                    dgv_Contas_AReceber.EndEdit()
                    If dgv_Contas_AReceber.CurrentRow.Cells("X_BAIXAR").Value Then
                        lbl_TotalReceber.Text += CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_SALDO").Value)
                    Else
                        lbl_TotalReceber.Text -= CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_SALDO").Value)
                    End If
                End If
            End If

            Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle logic as dgv_Contas_AReceber_CellContentClick, run from the double-click event.
    ''' </summary>
    Private Sub dgv_Contas_AReceber_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Contas_AReceber.CellContentDoubleClick
        Try
            If dgv_Contas_AReceber.Columns(e.ColumnIndex).Name = "X_BAIXAR" Then
                If dgv_Contas_AReceber.IsCurrentCellDirty Then
                    dgv_Contas_AReceber.EndEdit()
                    If dgv_Contas_AReceber.CurrentRow.Cells("X_BAIXAR").Value Then
                        lbl_TotalReceber.Text += CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_SALDO").Value)
                    Else
                        lbl_TotalReceber.Text -= CDbl(dgv_Contas_AReceber.CurrentRow.Cells("VL_SALDO").Value)
                    End If
                End If
            End If

            Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the three labels and derives the difference. Blank labels become "0,00", and
    ''' "Standard" formatting adds thousands separators and two decimals.
    ''' </summary>
    Private Sub Formata_Campos()
        frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
        Application.DoEvents()

        If lbl_SaldoPagar.Text = "" Then
            lbl_SaldoPagar.Text = "0,00"
        End If
        If lbl_TotalReceber.Text = "" Then
            lbl_TotalReceber.Text = "0,00"
        End If
        If lbl_TotalPagar.Text = "" Then
            lbl_TotalPagar.Text = "0,00"
        End If

        lbl_TotalPagar.Text = Format(lbl_TotalPagar.Text, "Standard")
        lbl_TotalReceber.Text = Format(lbl_TotalReceber.Text, "Standard")
        ' Both label texts are converted to Double and subtracted. For example, payable 1.500,00
        ' minus receivable 400,00 gives 1.100,00. The result is negative when the ticked
        ' receivables exceed the ticked payables.
        lbl_SaldoPagar.Text = Format((lbl_TotalPagar.Text - lbl_TotalReceber.Text), "Standard")

        frm_Principal.st_Status.Text = "Pronto."
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets a top-to-bottom tab order, then caches the default account codes and settlement model
    ''' codes from the financial configuration.
    ''' </summary>
    Private Sub frm_Financeiro_Acerto_Cooperados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim TabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            Dim scheme = nMivorio.TabOrder.TabOrderManager.TabScheme.DownFirst

            TabOrderManager.SetTabOrder(scheme)

            Ds_Configuracao_Financeira = Get_Configuracoes_Financeiras()

            ' With no table or no row, the four code fields keep whatever values they held before.
            If Ds_Configuracao_Financeira.Tables.Count > 0 Then
                If Ds_Configuracao_Financeira.Tables(0).Rows.Count > 0 Then
                    ' Only the first configuration row is read.
                    Cd_Carteira_APagar = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_CARTEIRA_GERA_CONTAS_APAGAR").ToString
                    Cd_FormaPgto_APagar = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO_GERA_CONTAS_APAGAR").ToString
                    Cd_Modelo_APagar = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_MODELO_BAIXA_CONTAS_APAGAR").ToString
                    Cd_Modelo_AReceber = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_MODELO_BAIXA_CONTAS_ARECEBER").ToString
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Enter_Tab receives every key press typed on the form.
    ''' </summary>
    Private Sub frm_Financeiro_Acerto_Cooperados_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts act only when Shift is not held. The key codes come from Cd_Pesquisar,
    ''' Cd_InfoTab and Cd_Sair.
    ''' </summary>
    Private Sub frm_Financeiro_Acerto_Cooperados_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                ' Calls the button handler directly, so a shortcut search goes through the same
                ' validation and total reset as a click.
                Call btn_Pesquisar_Click(sender, e)
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False : Informacao_Tabelas(Me, "", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                ' Exit Sub leaves right after Close, so no later code runs on the closing form.
                e.Handled = False : Me.Close() : Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
