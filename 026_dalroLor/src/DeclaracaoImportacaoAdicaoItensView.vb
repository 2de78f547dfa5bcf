' The caller has to call CarregarDadosCabecalho before the form loads, because Load reads the
' declaration and addition it stores. Load then selects ID plus the Colunas list for that
' declaration, narrowed to one addition when one is given, into an editable grid that also accepts
' new rows. Salvar turns each remaining row into a DeclaracaoImportacaoAdicaoItemModel through the
' Numero, Inteiro and Marcado converters, passes it to the view model, and writes the returned ID
' and the model's total back into the row before accepting the changes.
Imports System.Reflection
Imports dalroLor.Sistema.ViewModels

''' <summary>
''' The items of the additions of an import declaration (TBL_DECLARACAO_IMPORTACAO_ADICOES_ITENS),
''' for the declaration given by CarregarDadosCabecalho (and only that addition when one is given):
''' one grid row per item. The nature searched in frm_PesqCME (txtNatureza/lblNatureza) is set on
''' the current row; Salvar writes every row through DeclaracaoImportacaoAdicaoItensViewModel.CriarItem.
''' </summary>
Public Class DeclaracaoImportacaoAdicaoItensView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A single list drives both the SELECT and the grid's columns. Salvar reads the cells by these
    ''' same names, so each name must be a field of the table.
    ''' </summary>
    Private Shared ReadOnly Colunas As String() = {"NR_ADICAO", "NR_ITEM_ADICAO", "CD_IDENTIFICACAO", "CD_ITEM", "CD_MATERIAL", "CD_NATUREZA",
        "NR_QUANTIDADE", "CD_UNIDADE_MEDIDA", "CD_UNIDADE_CONVERSAO", "CD_LOTE", "CD_ALMOXARIFADO", "VL_UNITARIO", "VL_TOTAL",
        "VL_PESO_LIQUIDO", "VL_PR_ICMS", "VL_BASE_ICMS", "VL_BASE_ICMS_ST", "VL_ICMS", "VL_ICMS_ST",
        "X_IPI_REGIME_TRIBUTACAO", "X_PIS_COFINS_REGIME_TRIBUTACAO", "X_II_REGIME_TRIBUTACAO"}

    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend lbl_Declaracao As New Label With {.Name = "lbl_Declaracao", .AutoSize = True}
    Friend lbl_Fornecedor As New Label With {.Name = "lbl_Fornecedor", .AutoSize = True}
    Friend WithEvents txtNatureza As New TextBox With {.Name = "txtNatureza", .Width = 90}
    Friend WithEvents btnNatureza As New Button With {.Name = "btnNatureza", .Text = "...", .Width = 30}
    Friend lblNatureza As New Label With {.Name = "lblNatureza", .AutoSize = True}
    Friend WithEvents dgv_Itens As DataGridView

    ''' <summary>
    ''' Stays 0 until CarregarDadosCabecalho runs. While it is zero or less, Salvar does nothing.
    ''' </summary>
    Private _codigoDeclaracao As Integer
    ''' <summary>
    ''' Zero or less means every addition of the declaration; a positive value narrows the query to
    ''' that addition.
    ''' </summary>
    Private _numeroAdicao As Integer
    Private ReadOnly _viewModel As New DeclaracaoImportacaoAdicaoItensViewModel

    Public Sub New()
        Me.Name = "DeclaracaoImportacaoAdicaoItensView"
        Me.Text = "Itens das Adições da Declaração de Importação"
        Me.ClientSize = New Size(950, 480)
        dgv_Itens = Grade(Me, "dgv_Itens")
        dgv_Itens.ReadOnly = False
        ' New items can be typed in directly. Their ID is DBNull, which Inteiro turns into 0 for
        ' the model.
        dgv_Itens.AllowUserToAddRows = True
        Dim Campos = Painel_Campos(Me, 100)
        Linha_Tela(Campos, "Declaração", lbl_Declaracao)
        Linha_Tela(Campos, "Fornecedor", lbl_Fornecedor)
        Linha_Tela(Campos, "Natureza do Item", txtNatureza, btnNatureza, lblNatureza)
        Barra_Botoes(Me, btn_Salvar, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>The declaration (and addition, 0 for all) whose items are shown, with the header texts.</summary>
    Public Sub CarregarDadosCabecalho(ByVal codigoDeclaracao As Integer, ByVal numeroDI As String, ByVal codigoFornecedor As Integer,
                                      ByVal descricaoFornecedor As String, ByVal dataRegistro As String, ByVal numeroAdicao As Integer)
        _codigoDeclaracao = codigoDeclaracao
        _numeroAdicao = numeroAdicao
        lbl_Declaracao.Text = String.Format("{0} - DI {1} - Registro {2}", codigoDeclaracao, numeroDI, dataRegistro)
        lbl_Fornecedor.Text = String.Format("{0} - {1}", codigoFornecedor, descricaoFornecedor)
    End Sub

    Private Sub DeclaracaoImportacaoAdicaoItensView_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim Sql As String = "SELECT ID, " & String.Join(", ", Colunas) & " FROM DBO.TBL_DECLARACAO_IMPORTACAO_ADICOES_ITENS WHERE CD_DECLARACAO = ?"
            Dim Itens As DataTable
            If _numeroAdicao > 0 Then
                ' Both values are passed as Long, so Executar_Consulta binds them as adBigInt.
                Itens = Tabela_Recordset(Executar_Consulta(Sql & " AND NR_ADICAO = ? ORDER BY NR_ADICAO, NR_ITEM_ADICAO", CLng(_codigoDeclaracao), CLng(_numeroAdicao)))
            Else
                Itens = Tabela_Recordset(Executar_Consulta(Sql & " ORDER BY NR_ADICAO, NR_ITEM_ADICAO", CLng(_codigoDeclaracao)))
            End If
            dgv_Itens.DataSource = Itens
            ' ID comes from the database and VL_TOTAL comes from the model on save, so neither can
            ' be typed in.
            dgv_Itens.Columns("ID").ReadOnly = True
            dgv_Itens.Columns("VL_TOTAL").ReadOnly = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnNatureza_Click(sender As Object, e As EventArgs) Handles btnNatureza.Click
        ' frm_Nome is a shared global that other screens also set, so it must hold this form's
        ' name before frm_PesqCME opens.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub

    Private Sub txtNatureza_Validated(sender As Object, e As EventArgs) Handles txtNatureza.Validated
        Try
            ' Non-numeric text leaves both the label and the grid row unchanged.
            If Not IsNumeric(txtNatureza.Text) Then Exit Sub
            lblNatureza.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "DBO.TBL_CME", "CD_CME = " & CLng(txtNatureza.Text))
            ' The placeholder row for new entries is skipped; the code goes only to a row that
            ' already exists.
            If dgv_Itens.CurrentRow IsNot Nothing AndAlso Not dgv_Itens.CurrentRow.IsNewRow Then dgv_Itens.CurrentRow.Cells("CD_NATUREZA").Value = CLng(txtNatureza.Text)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            If _codigoDeclaracao <= 0 Then Exit Sub
            ' Commits the cell being edited, so its value is in the DataTable before the loop
            ' reads it.
            dgv_Itens.EndEdit()
            For Each Item As DataRow In CType(dgv_Itens.DataSource, DataTable).Rows
                ' Rows deleted in the grid stay in the table as Deleted until AcceptChanges, and
                ' reading their fields would throw, so they are skipped. Nothing here removes them
                ' from the database.
                If Item.RowState = DataRowState.Deleted Then Continue For
                ' Every cell goes through a converter, so blank or text cells become 0 or False
                ' instead of failing, e.g. "" in NR_QUANTIDADE gives 0.
                Dim Model As New DeclaracaoImportacaoAdicaoItemModel With {
                    .id = Inteiro(Item("ID")), .cdDeclaracao = _codigoDeclaracao, .nrAdicao = Inteiro(Item("NR_ADICAO")),
                    .nrItemAdicao = Inteiro(Item("NR_ITEM_ADICAO")), .cdIdentificacao = Convert.ToString(Item("CD_IDENTIFICACAO")),
                    .cdItem = Inteiro(Item("CD_ITEM")), .cdMaterial = Inteiro(Item("CD_MATERIAL")), .cdNatureza = Inteiro(Item("CD_NATUREZA")),
                    .nrQuantidade = Numero(Item("NR_QUANTIDADE")), .cdUnidadeMedida = Inteiro(Item("CD_UNIDADE_MEDIDA")),
                    .cdUnidadeConversao = Inteiro(Item("CD_UNIDADE_CONVERSAO")), .cdLote = Inteiro(Item("CD_LOTE")), .cdAlmoxarifado = Inteiro(Item("CD_ALMOXARIFADO")),
                    .vlUnitario = Numero(Item("VL_UNITARIO")), .vlPesoLiquido = Numero(Item("VL_PESO_LIQUIDO")), .vlPrIcms = Numero(Item("VL_PR_ICMS")),
                    .vlBaseICMS = Numero(Item("VL_BASE_ICMS")), .vlBaseICMSST = Numero(Item("VL_BASE_ICMS_ST")), .vlICMS = Numero(Item("VL_ICMS")),
                    .vlICMSST = Numero(Item("VL_ICMS_ST")), .ipiRegimeTributacao = Marcado(Item("X_IPI_REGIME_TRIBUTACAO")),
                    .pisCofinsRegimeTributacao = Marcado(Item("X_PIS_COFINS_REGIME_TRIBUTACAO")), .iiRegimeTributacao = Marcado(Item("X_II_REGIME_TRIBUTACAO"))}
                ' A row with no addition number or no material is skipped without a message.
                ' AcceptChanges below still marks it unchanged.
                If Model.nrAdicao <= 0 OrElse Model.cdMaterial <= 0 Then Continue For
                ' The ID returned by CriarItem is written back, so the grid shows it.
                Item("ID") = _viewModel.CriarItem(Model)
                ' The initializer above does not set vlTotal, so the total written back is the
                ' value the model holds after CriarItem.
                Item("VL_TOTAL") = Model.vlTotal
            Next
            ' Marks every row unchanged and drops the Deleted rows from the table, so the next
            ' Salvar no longer sees them.
            CType(dgv_Itens.DataSource, DataTable).AcceptChanges()
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Shared Function Numero(ByVal Valor As Object) As Decimal
        ' IsNumeric rejects DBNull and blank text, giving 0.
        Return If(IsNumeric(Valor), CDec(Valor), 0D)
    End Function

    Private Shared Function Inteiro(ByVal Valor As Object) As Integer
        ' CInt rounds a fractional value to the nearest even integer, e.g. 2.5 gives 2 and 3.5
        ' gives 4.
        Return If(IsNumeric(Valor), CInt(Valor), 0)
    End Function

    Private Shared Function Marcado(ByVal Valor As Object) As Boolean
        Dim Texto As String = Convert.ToString(Valor)
        ' "1" or "True" in any casing counts as checked, the same rule the column settings screen
        ' uses for X_VISIVEL.
        Return Texto = "1" OrElse String.Equals(Texto, "True", StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
