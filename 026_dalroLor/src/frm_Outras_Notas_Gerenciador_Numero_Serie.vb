Imports System.Reflection

''' <summary>
''' Partial return of serial numbers: lists the serial numbers of the return's origin items that
''' are still available (the query GerenciadorNumeroSerie builds for the return type) and records
''' in TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE, for the return note, the ones the user ticks.
''' </summary>
Public Class frm_Outras_Notas_Gerenciador_Numero_Serie
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Todos As New ToolStripButton With {.Name = "btn_Todos", .Text = "Todos"}
    Friend WithEvents btn_Nenhum As New ToolStripButton With {.Name = "btn_Nenhum", .Text = "Nenhum"}
    Friend WithEvents btn_Confirmar As New ToolStripButton With {.Name = "btn_Confirmar", .Text = "Confirmar Devolução"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Series As DataGridView

    ''' <summary>
    ''' Written into CD_NOTA of every row inserted by Confirmar.
    ''' </summary>
    Private ReadOnly _codigoNota As Long
    ''' <summary>
    ''' Must work as a derived table and supply CD_ITEM, CD_ITEM_NF, CD_MATERIAL, DS_MATERIAL,
    ''' DS_UNIDADE, DS_NR_SERIE and NR_QUANTIDADE, which Load and Confirmar read by name.
    ''' </summary>
    Private ReadOnly _sqlDisponiveis As String
    ''' <summary>
    ''' Stays Nothing until Load succeeds; Marcar and Confirmar exit while it is Nothing.
    ''' </summary>
    Private _series As DataTable

    ''' <summary>sqlDisponiveis: SELECT with the columns of TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE, from CD_NOTA to NR_QUANTIDADE.</summary>
    Public Sub New(ByVal codigoNota As Long, ByVal sqlDisponiveis As String)
        _codigoNota = codigoNota
        _sqlDisponiveis = sqlDisponiveis

        Me.Name = "frm_Outras_Notas_Gerenciador_Numero_Serie"
        Me.Text = "Devolução de Números de Série - Nota " & codigoNota
        Me.Size = New Size(760, 460)
        Me.StartPosition = FormStartPosition.CenterScreen
        ' Lets the form's KeyDown see Escape even while the grid has focus.
        Me.KeyPreview = True

        dgv_Series = Grade(Me, "dgv_Series")
        ' The grid must be editable for the flag to be ticked; the DataTable columns made
        ' read-only in Load keep every other value fixed.
        dgv_Series.ReadOnly = False
        Barra_Botoes(Me, btn_Todos, btn_Nenhum, New ToolStripSeparator, btn_Confirmar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Outras_Notas_Gerenciador_Numero_Serie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim rs As New ADODB.Recordset
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' Every row starts unticked, and the ordering keeps each invoice item's numbers
            ' together.
            rs.Open("SELECT CAST(0 AS BIT) AS X_DEVOLVER, DISPONIVEIS.* FROM (" & _sqlDisponiveis & ") AS DISPONIVEIS ORDER BY CD_ITEM_NF, DS_NR_SERIE",
                    ConexaoBd.CnBanco, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            _series = Tabela_Recordset(rs)
            For Each coluna As DataColumn In _series.Columns
                coluna.ReadOnly = coluna.ColumnName <> "X_DEVOLVER"
            Next
            dgv_Series.DataSource = _series

            ' Only what the user needs to choose is shown.
            For Each coluna As DataGridViewColumn In dgv_Series.Columns
                coluna.Visible = {"X_DEVOLVER", "CD_ITEM_NF", "CD_MATERIAL", "DS_MATERIAL", "DS_NR_SERIE"}.Contains(coluna.DataPropertyName)
            Next
            dgv_Series.Columns("X_DEVOLVER").HeaderText = "Devolver"
            dgv_Series.Columns("CD_ITEM_NF").HeaderText = "Item"
            dgv_Series.Columns("CD_MATERIAL").HeaderText = "Produto"
            dgv_Series.Columns("DS_MATERIAL").HeaderText = "Descrição"
            dgv_Series.Columns("DS_NR_SERIE").HeaderText = "Número de Série"

            ' An empty list still leaves the form open, with only this notice.
            If _series.Rows.Count = 0 Then
                MsgBox("Nenhum Número de Série Disponível para Devolução.", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Marcar(ByVal valor As Boolean)
        If _series Is Nothing Then Exit Sub
        ' Commits a checkbox still being edited into the table before every row is overwritten.
        dgv_Series.EndEdit()
        _series.Columns("X_DEVOLVER").ReadOnly = False
        For Each linha As DataRow In _series.Rows
            linha("X_DEVOLVER") = valor
        Next
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Marcar(True)
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Marcar(False)
    End Sub

    ''' <summary>Records the ticked serial numbers on the return note, all in one transaction.</summary>
    Private Sub btn_Confirmar_Click(sender As Object, e As EventArgs) Handles btn_Confirmar.Click
        If _series Is Nothing Then Exit Sub
        dgv_Series.EndEdit()

        ' A null flag counts as not ticked.
        Dim escolhidas = _series.Rows.Cast(Of DataRow)().Where(Function(linha) Not IsDBNull(linha("X_DEVOLVER")) AndAlso CBool(linha("X_DEVOLVER"))).ToList()
        If escolhidas.Count = 0 Then
            MsgBox("Selecione os Números de Série a Devolver.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        If MsgBox("Confirma a Devolução de " & escolhidas.Count & " Número(s) de Série?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

        ' Lets the Catch roll back only when BeginTrans succeeded and the commit has not yet
        ' happened.
        Dim transacaoAberta As Boolean = False
        Try
            ConexaoBd.CnBanco.BeginTrans()
            transacaoAberta = True

            For Each linha As DataRow In escolhidas
                Dim comando As New ADODB.Command
                comando.ActiveConnection = ConexaoBd.CnBanco
                comando.CommandType = ADODB.CommandTypeEnum.adCmdText
                comando.CommandText = "INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE (CD_NOTA, CD_ITEM, CD_ITEM_NF, CD_USUARIO, CD_USUARIOAT, CD_MATERIAL, DS_MATERIAL, " &
                                      "DS_UNIDADE, DS_NR_SERIE, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, '', GETDATE(), GETDATE(), ?)"
                ' Parameters are appended in the order of the ? markers; DS_OBS is a fixed empty
                ' string in the SQL, not a parameter.
                Adicionar(comando, ADODB.DataTypeEnum.adInteger, CInt(_codigoNota))
                Adicionar(comando, ADODB.DataTypeEnum.adInteger, CInt(linha("CD_ITEM")))
                Adicionar(comando, ADODB.DataTypeEnum.adInteger, CInt(linha("CD_ITEM_NF")))
                Adicionar(comando, ADODB.DataTypeEnum.adInteger, CInt(Codigo_Usuario))
                Adicionar(comando, ADODB.DataTypeEnum.adInteger, CInt(Codigo_Usuario))
                Adicionar(comando, ADODB.DataTypeEnum.adInteger, CInt(linha("CD_MATERIAL")))
                Adicionar(comando, ADODB.DataTypeEnum.adVarWChar, Convert.ToString(linha("DS_MATERIAL")))
                Adicionar(comando, ADODB.DataTypeEnum.adVarWChar, Convert.ToString(linha("DS_UNIDADE")))
                Adicionar(comando, ADODB.DataTypeEnum.adVarWChar, Convert.ToString(linha("DS_NR_SERIE")))
                ' A null quantity is stored as 0.
                Adicionar(comando, ADODB.DataTypeEnum.adDouble, If(IsDBNull(linha("NR_QUANTIDADE")), 0.0, CDbl(linha("NR_QUANTIDADE"))))
                comando.Execute()
            Next

            ConexaoBd.CnBanco.CommitTrans()
            ' Cleared straight after the commit, so a failure in the message box or in Close does
            ' not try to roll back committed work.
            transacaoAberta = False
            MsgBox("Números de Série Devolvidos com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Me.Close()
        Catch ex As Exception
            If transacaoAberta Then ConexaoBd.CnBanco.RollbackTrans()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Shared Sub Adicionar(ByVal comando As ADODB.Command, ByVal tipo As ADODB.DataTypeEnum, ByVal valor As Object)
        ' Text parameters get their own length as size, at least 1 so an empty string still has a
        ' valid size; "ABC123" gets 6. Other types pass 0.
        Dim tamanho As Integer = If(tipo = ADODB.DataTypeEnum.adVarWChar, Math.Max(1, Convert.ToString(valor).Length), 0)
        comando.Parameters.Append(comando.CreateParameter("", tipo, ADODB.ParameterDirectionEnum.adParamInput, tamanho, valor))
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub frm_Outras_Notas_Gerenciador_Numero_Serie_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class
