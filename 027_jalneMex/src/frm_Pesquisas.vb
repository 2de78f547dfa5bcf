Imports ADODB

''' <summary>
''' Search screen of this library: lists the rows of its table on the host's connection and hands
''' the code of the chosen row (first column) to the field of the screen that opened it. frm_Nome
''' names that screen, with a suffix when one screen has several fields for the same search.
''' </summary>
Public MustInherit Class frm_Pesquisa
    Inherits Form

    Friend WithEvents dgv_Pesquisa As New DataGridView With {
        .Name = "dgv_Pesquisa", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}

    Protected MustOverride ReadOnly Property Tabela As String

    ''' <summary>Name of the caller's field that receives the code, from frm_Nome's suffix.</summary>
    Protected MustOverride Function Campo_Destino(Sufixo As String) As String

    Protected Sub New()
        Controls.Add(dgv_Pesquisa)
        KeyPreview = True
    End Sub

    Private Sub frm_Pesquisa_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim Dados As New DataTable
            Dim rs As Recordset = CnBanco.Execute("SELECT * FROM " & Tabela)
            For i As Integer = 0 To rs.Fields.Count - 1
                Dados.Columns.Add(rs.Fields(i).Name)
            Next
            Do While Not rs.EOF
                Dados.Rows.Add(Enumerable.Range(0, rs.Fields.Count).Select(Function(i) rs.Fields(i).Value).ToArray())
                rs.MoveNext()
            Loop
            rs.Close()
            dgv_Pesquisa.DataSource = Dados
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellDoubleClick
        If e.RowIndex >= 0 Then Escolher(dgv_Pesquisa.Rows(e.RowIndex))
    End Sub

    Private Sub frm_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter AndAlso dgv_Pesquisa.CurrentRow IsNot Nothing Then
            e.Handled = True
            Escolher(dgv_Pesquisa.CurrentRow)
        ElseIf e.KeyCode = Cd_Sair Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes the row's code into the caller's field and closes; the field's own validation then
    ''' fills its description.
    ''' </summary>
    Friend Sub Escolher(Linha As DataGridViewRow)
        Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().
            Where(Function(f) f IsNot Me AndAlso frm_Nome.StartsWith(f.Name)).
            OrderByDescending(Function(f) f.Name.Length).FirstOrDefault()
        If Chamou IsNot Nothing Then
            Dim Campos() As Control = Chamou.Controls.Find(Campo_Destino(frm_Nome.Substring(Chamou.Name.Length)), True)
            If Campos.Length > 0 Then
                Campos(0).Text = Convert.ToString(Linha.Cells(0).Value)
                Campos(0).Focus()
            End If
        End If
        Close()
    End Sub

End Class

Public Class frm_PesqEmpresa
    Inherits frm_Pesquisa
    Protected Overrides ReadOnly Property Tabela As String = "TB_EMPRESAS"
    Protected Overrides Function Campo_Destino(Sufixo As String) As String
        Return "txt_Empresa"
    End Function
End Class

Public Class frm_PesqFilial
    Inherits frm_Pesquisa
    Protected Overrides ReadOnly Property Tabela As String = "TB_FILIAIS"
    Protected Overrides Function Campo_Destino(Sufixo As String) As String
        Return "txt_Filial"
    End Function
End Class

Public Class frm_PesqFinanceiro_Conta_Corrente
    Inherits frm_Pesquisa
    Protected Overrides ReadOnly Property Tabela As String = "TAB_CONTAS_CORRENTE"
    Protected Overrides Function Campo_Destino(Sufixo As String) As String
        Return "txt_Conta_Corrente"
    End Function
End Class

''' <summary>Wallets: one search for the three wallet fields of the DDA screen.</summary>
Public Class frm_PesqPadrao
    Inherits frm_Pesquisa
    Protected Overrides ReadOnly Property Tabela As String = "TAB_CARTEIRAS"
    Protected Overrides Function Campo_Destino(Sufixo As String) As String
        Select Case Sufixo
            Case "_LIQUIDACAO_ELETRONICA" : Return "txt_Carteira_LiquidacaoEletronica"
            Case "_txt_Carteira_Boleto_Validating" : Return "txt_Carteira_Boleto"
            Case Else : Return "txt_Carteira"
        End Select
    End Function
End Class
