Imports System.Net
Imports System.Text
Imports Mivorio.ViaCep
Imports Newtonsoft.Json

''' <summary>
''' Finds the postal code (CEP) of an address: the registration screens hand the state, the city
''' and the street typed, the addresses the ViaCEP service knows for them
''' (GET {UrlBase}{UF}/{city}/{street}/json/) are listed, and the chosen one's CEP, street and
''' district go back to the screen's txt_CEP, txt_Endereco and txt_Bairro (FormOrigem).
''' </summary>
Public Class frmBuscarCep
    Inherits System.Windows.Forms.Form

    ''' <summary>The registration screen the chosen address goes back to.</summary>
    Public FormOrigem As Form

    Friend WithEvents btn_Selecionar As New ToolStripButton With {.Name = "btn_Selecionar", .Text = "Selecionar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Enderecos As DataGridView

    Private ReadOnly UF As String
    Private ReadOnly Cidade As String
    Private ReadOnly Logradouro As String

    Public Sub New(ByVal UF As String, ByVal Cidade As String, ByVal Logradouro As String)
        Me.UF = Trim(If(UF, ""))
        Me.Cidade = Trim(If(Cidade, ""))
        Me.Logradouro = Trim(If(Logradouro, ""))
        Me.Name = "frmBuscarCep"
        Me.Text = "Buscar CEP - " & Me.Logradouro & " - " & Me.Cidade & "/" & Me.UF
        Me.ClientSize = New Size(760, 380)
        Me.KeyPreview = True
        dgv_Enderecos = Grade(Me, "dgv_Enderecos")
        Barra_Botoes(Me, btn_Selecionar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frmBuscarCep_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Using Cliente As New WebClient()
                Cliente.Encoding = Encoding.UTF8
                Dim Endereco As String = ApiViaCep.UrlBase.TrimEnd("/"c) & "/" & Uri.EscapeDataString(UF) & "/" & Uri.EscapeDataString(Cidade) & "/" & Uri.EscapeDataString(Logradouro) & "/json/"
                Dim Lista = JsonConvert.DeserializeObject(Of List(Of Mivorio.ViaCep.Endereco))(Cliente.DownloadString(Endereco))
                dgv_Enderecos.DataSource = If(Lista, New List(Of Mivorio.ViaCep.Endereco))
            End Using
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Devolver(ByVal Nome As String, ByVal Valor As String)
        Dim Campo = FormOrigem.Controls.Find(Nome, True).FirstOrDefault()
        If Campo IsNot Nothing AndAlso Valor IsNot Nothing Then Campo.Text = Valor
    End Sub

    Private Sub Selecionar()
        If dgv_Enderecos.CurrentRow Is Nothing OrElse FormOrigem Is Nothing Then Exit Sub
        Dim Escolhido = CType(dgv_Enderecos.CurrentRow.DataBoundItem, Mivorio.ViaCep.Endereco)
        Devolver("txt_CEP", Escolhido.CEP)
        Devolver("txt_Endereco", Escolhido.Logradouro)
        Devolver("txt_Bairro", Escolhido.Bairro)
        Me.Close()
    End Sub

    Private Sub btn_Selecionar_Click(sender As Object, e As EventArgs) Handles btn_Selecionar.Click, dgv_Enderecos.DoubleClick
        Selecionar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
