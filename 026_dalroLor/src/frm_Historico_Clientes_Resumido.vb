' Shows one customer's credit position and overdue instalments. On Load, Cliente_Chamou picks the
' customer, from the shared Codigo_Pesquisado or else from the controls of the form that opened
' this one. Carregar then blanks every output and fills them again from Get_Saldo_Limite_Credito
' and a query of overdue instalments. Carregar runs again when txt_Entidade passes validation or
' Atualizar is clicked, so the user can switch customers on the same screen.
Imports System.Reflection

''' <summary>
''' A customer's financial summary: credit limit, open receivables balance and the credit left
''' (Get_Saldo_Limite_Credito, as frm_Historico_Clientes reckons them), the overdue balance and its
''' instalments, and lbl_Risco_Venda_Titulos_Vencidos warning when the customer has overdue ones.
''' The customer is Codigo_Pesquisado when the opener set it, else the opener's (frm_Chamou)
''' txt_Cliente, lbl_Cod or the CD_ENTIDADE of its titles grid's current row.
''' </summary>
Public Class frm_Historico_Clientes_Resumido
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Atualizar As New ToolStripButton With {.Name = "btn_Atualizar", .Text = "Atualizar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Entidade As New TextBox With {.Name = "txt_Entidade", .Width = 90}
    Friend WithEvents lbl_Entidade As New Label With {.Name = "lbl_Entidade", .AutoSize = True}
    Friend WithEvents lbl_Limite As New Label With {.Name = "lbl_Limite", .AutoSize = True}
    Friend WithEvents lbl_Saldo_Receber As New Label With {.Name = "lbl_Saldo_Receber", .AutoSize = True}
    Friend WithEvents lbl_Saldo_Disponivel As New Label With {.Name = "lbl_Saldo_Disponivel", .AutoSize = True}
    Friend WithEvents lbl_Saldo_Vencido As New Label With {.Name = "lbl_Saldo_Vencido", .AutoSize = True}
    Friend WithEvents lbl_Risco_Venda_Titulos_Vencidos As New Label With {.Name = "lbl_Risco_Venda_Titulos_Vencidos", .AutoSize = True, .ForeColor = Color.Red}
    Friend WithEvents dgv_Vencidos As DataGridView

    Public Sub New()
        Me.Name = "frm_Historico_Clientes_Resumido"
        Me.Text = "Histórico Resumido do Cliente"
        Me.ClientSize = New Size(860, 480)
        Me.KeyPreview = True
        dgv_Vencidos = Grade(Me, "dgv_Vencidos")
        Dim Campos = Painel_Campos(Me, 200)
        Linha_Tela(Campos, "Cliente", txt_Entidade, lbl_Entidade)
        Linha_Tela(Campos, "Limite de Crédito", lbl_Limite)
        Linha_Tela(Campos, "Saldo a Receber", lbl_Saldo_Receber)
        Linha_Tela(Campos, "Crédito Disponível", lbl_Saldo_Disponivel)
        Linha_Tela(Campos, "Saldo Vencido", lbl_Saldo_Vencido)
        Linha_Tela(Campos, "Risco", lbl_Risco_Venda_Titulos_Vencidos)
        Barra_Botoes(Me, btn_Atualizar, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>The customer of the screen that opened this one.</summary>
    Private Function Cliente_Chamou() As String
        ' Codigo_Pesquisado is reset to 0 once it is taken, so only the first opening after it was
        ' set uses it. Later openings fall back to the opener's controls.
        If IsNumeric(Codigo_Pesquisado) AndAlso CLng(Codigo_Pesquisado) > 0 Then
            Dim Codigo As String = CStr(Codigo_Pesquisado)
            Codigo_Pesquisado = 0
            Return Codigo
        End If
        ' The opener is the first open form, other than this one, whose Name equals frm_Chamou. If
        ' no such form is open, the customer stays empty.
        Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = frm_Chamou)
        If Chamou Is Nothing Then Return ""
        ' The order matters: txt_Cliente is tried before lbl_Cod. Find searches nested containers,
        ' only the first match of each name is used, and it must hold a number. For example, an
        ' empty txt_Cliente and a lbl_Cod of "57" give "57".
        For Each Nome In {"txt_Cliente", "lbl_Cod"}
            Dim Achados = Chamou.Controls.Find(Nome, True)
            If Achados.Length > 0 AndAlso IsNumeric(Achados(0).Text) Then Return Achados(0).Text
        Next
        ' The last fallback is the current row of a dgv_Titulos grid. A DBNull CD_ENTIDADE
        ' converts to "", which Carregar then treats as no customer.
        Dim Grades = Chamou.Controls.Find("dgv_Titulos", True)
        If Grades.Length > 0 AndAlso CType(Grades(0), DataGridView).CurrentRow IsNot Nothing Then Return Convert.ToString(CType(Grades(0), DataGridView).CurrentRow.Cells("CD_ENTIDADE").Value)
        Return ""
    End Function

    Private Sub frm_Historico_Clientes_Resumido_Load(sender As Object, e As EventArgs) Handles Me.Load
        txt_Entidade.Text = Cliente_Chamou()
        Carregar()
    End Sub

    Private Sub Carregar()
        Try
            ' Blanking comes first, so a non-numeric entry or a failed load never leaves the
            ' previous customer's figures on screen.
            For Each Rotulo As Label In {lbl_Entidade, lbl_Limite, lbl_Saldo_Receber, lbl_Saldo_Disponivel, lbl_Saldo_Vencido, lbl_Risco_Venda_Titulos_Vencidos}
                Rotulo.Text = ""
            Next
            dgv_Vencidos.DataSource = Nothing
            ' Empty or non-numeric text stops here, leaving all labels blank and the grid unbound.
            If Not IsNumeric(txt_Entidade.Text) Then Exit Sub
            Dim Cliente As Long = CLng(txt_Entidade.Text)
            ' The condition is built from the Long value, so only digits reach that text.
            lbl_Entidade.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "DBO.TBL_ENTIDADES", "CD_ENTIDADE = " & Cliente)

            ' Both values stay 0 when a table is missing, has no rows, or holds a non-numeric
            ' first value.
            Dim Limite As Double = 0, Saldo As Double = 0
            ' Only the first row of each of the two named tables in the returned DataSet is read.
            Dim Saldos As DataSet = Get_Saldo_Limite_Credito(txt_Entidade.Text, "0")
            If Saldos.Tables.Contains("TBL_ANALISE_CREDITO") AndAlso Saldos.Tables("TBL_ANALISE_CREDITO").Rows.Count > 0 AndAlso IsNumeric(Saldos.Tables("TBL_ANALISE_CREDITO").Rows(0)("VL_LIMITE")) Then
                Limite = CDbl(Saldos.Tables("TBL_ANALISE_CREDITO").Rows(0)("VL_LIMITE"))
            End If
            If Saldos.Tables.Contains("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS") AndAlso Saldos.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows.Count > 0 AndAlso IsNumeric(Saldos.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows(0)("VL_SALDO")) Then
                Saldo = CDbl(Saldos.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows(0)("VL_SALDO"))
            End If

            ' The comparison with today is strict, so an instalment falling due today is not
            ' counted as overdue. Only rows with VL_SALDO above 0 count.
            Dim Vencidos = Tabela_Recordset(Executar_Consulta("SELECT CD_LANCAMENTO, NR_PARCELA, DT_EMISSAO, DT_VENCIMENTO, VL_PARCELA, VL_SALDO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS" &
                                                              " WHERE CD_CLIENTE = ? AND VL_SALDO > 0 AND DT_VENCIMENTO < ? ORDER BY DT_VENCIMENTO", Cliente, Date.Today))
            dgv_Vencidos.DataSource = Vencidos
            ' Rows whose VL_SALDO is not numeric add 0 to the total instead of failing.
            Dim Saldo_Vencido As Double = Vencidos.Rows.Cast(Of DataRow)().Sum(Function(r) If(IsNumeric(r("VL_SALDO")), CDbl(r("VL_SALDO")), 0))

            lbl_Limite.Text = Format(Limite, "#,##0.00")
            lbl_Saldo_Receber.Text = Format(Saldo, "#,##0.00")
            ' The available credit can go negative. For example, a limit of 5000 and a balance of
            ' 6200 show -1,200.00, with separators following the current culture.
            lbl_Saldo_Disponivel.Text = Format(Limite - Saldo, "#,##0.00")
            lbl_Saldo_Vencido.Text = Format(Saldo_Vencido, "#,##0.00")
            ' The warning counts overdue rows, that is instalments, not distinct titles.
            lbl_Risco_Venda_Titulos_Vencidos.Text = If(Vencidos.Rows.Count > 0, "CLIENTE COM " & Vencidos.Rows.Count & " PARCELA(S) VENCIDA(S)", "SEM TÍTULOS VENCIDOS")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validated fires only after validation succeeds, so every accepted change of customer reloads
    ''' the screen.
    ''' </summary>
    Private Sub txt_Entidade_Validated(sender As Object, e As EventArgs) Handles txt_Entidade.Validated
        Carregar()
    End Sub

    Private Sub btn_Atualizar_Click(sender As Object, e As EventArgs) Handles btn_Atualizar.Click
        Carregar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
