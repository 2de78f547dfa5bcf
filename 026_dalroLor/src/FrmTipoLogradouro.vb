Imports System.Reflection

''' <summary>
''' The CIDASC (SIGA) street types and localities the agronomic prescription is sent with
''' (CD_/DS_TIPO_LOGRADOURO_CIDASC, CD_/DS_LOCALIDADE_CIDASC): a list to choose from, kept in
''' TBL_CIDASC_TIPOS_LOGRADOURO and TBL_CIDASC_LOCALIDADES; the name typed narrows it, a double click
''' or Enter chooses the row and closes.
''' </summary>
Public MustInherit Class Selecao_Cidasc
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Texto As New TextBox With {.Name = "txt_Texto", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents btn_Selecionar As New ToolStripButton With {.Name = "btn_Selecionar", .Text = "Selecionar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Pesquisa As DataGridView

    Private ReadOnly Tabela As String
    Private ReadOnly Campo_Codigo As String
    Private ReadOnly Campo_Nome As String
    ''' <summary>The code and name of the chosen row; Nothing when the dialog closed without a choice.</summary>
    Protected Codigo_Escolhido As Object
    Protected Nome_Escolhido As String

    Protected Sub New(ByVal Titulo As String, ByVal Tabela As String, ByVal Campo_Codigo As String, ByVal Campo_Nome As String)
        Me.Tabela = Tabela
        Me.Campo_Codigo = Campo_Codigo
        Me.Campo_Nome = Campo_Nome
        Me.Name = Me.GetType().Name
        Me.Text = Titulo
        Me.ClientSize = New Size(600, 420)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.KeyPreview = True
        dgv_Pesquisa = Grade(Me, "dgv_Pesquisa")
        Linha_Tela(Painel_Campos(Me, 40), "Nome", txt_Texto)
        Barra_Botoes(Me, btn_Selecionar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub Pesquisar()
        Try
            dgv_Pesquisa.DataSource = Tabela_Recordset(Executar_Consulta("SELECT " & Campo_Codigo & ", " & Campo_Nome & " FROM DBO." & Tabela &
                                                                         " WHERE " & Campo_Nome & " LIKE ? ORDER BY " & Campo_Nome, "%" & Trim(txt_Texto.Text) & "%"))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Selecionar()
        If dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub
        Codigo_Escolhido = dgv_Pesquisa.CurrentRow.Cells(Campo_Codigo).Value
        Nome_Escolhido = Convert.ToString(dgv_Pesquisa.CurrentRow.Cells(Campo_Nome).Value)
        Close()
    End Sub

    Private Sub Selecao_Cidasc_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Pesquisar()
    End Sub

    Private Sub txt_Texto_TextChanged(sender As Object, e As EventArgs) Handles txt_Texto.TextChanged
        Pesquisar()
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        If e.KeyCode = Keys.Enter Then e.Handled = True : Selecionar()
    End Sub

    Private Sub btn_Selecionar_Click(sender As Object, e As EventArgs) Handles btn_Selecionar.Click
        Selecionar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

End Class

''' <summary>A CIDASC street type: its id and name.</summary>
Public Class TipoLogradouroCidasc
    Public Property idTipoLogradouro As Object
    Public Property nmTipoLogradouro As String
End Class

''' <summary>A CIDASC locality: its id and name.</summary>
Public Class LocalidadeCidasc
    Public Property idLocalidade As Object
    Public Property nmlocalidade As String
End Class

Public Class FrmTipoLogradouro
    Inherits Selecao_Cidasc

    Public Sub New()
        MyBase.New("Tipos de Logradouro (CIDASC)", "TBL_CIDASC_TIPOS_LOGRADOURO", "ID_TIPO_LOGRADOURO", "NM_TIPO_LOGRADOURO")
    End Sub

    ''' <summary>The street type chosen, Nothing when none was.</summary>
    Public Function ObterTipoLogradouro() As TipoLogradouroCidasc
        If Codigo_Escolhido Is Nothing OrElse IsDBNull(Codigo_Escolhido) Then Return Nothing
        Return New TipoLogradouroCidasc With {.idTipoLogradouro = Codigo_Escolhido, .nmTipoLogradouro = Nome_Escolhido}
    End Function
End Class

Public Class FrmLocalidade
    Inherits Selecao_Cidasc

    Public Sub New()
        MyBase.New("Localidades (CIDASC)", "TBL_CIDASC_LOCALIDADES", "ID_LOCALIDADE", "NM_LOCALIDADE")
    End Sub

    ''' <summary>The locality chosen, Nothing when none was (the callers read it under this name).</summary>
    Public Function ObterTipoLogradouro() As LocalidadeCidasc
        If Codigo_Escolhido Is Nothing OrElse IsDBNull(Codigo_Escolhido) Then Return Nothing
        Return New LocalidadeCidasc With {.idLocalidade = Codigo_Escolhido, .nmlocalidade = Nome_Escolhido}
    End Function
End Class
