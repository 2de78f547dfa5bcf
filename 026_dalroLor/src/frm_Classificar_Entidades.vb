' A form built in code that edits which classifications an entity has. Load finds the open form
' named by frm_Nome and reads the entity code from its lbl_Cod. It lists every classification
' ordered by description and checks those already linked in TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA.
' Codigos runs in parallel with the list items, so a checked index maps back to its code. Saving
' replaces the entity's links with the checked items and then closes the form.
Imports System.Reflection

''' <summary>
''' The classifications of the entity shown on the screen named by frm_Nome (its lbl_Cod): every
''' classification (TBL_ENTIDADES_CLASSIFICACAO) is listed and those the entity has
''' (TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA) are checked; saving stores the checked ones.
''' </summary>
Public Class frm_Classificar_Entidades
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents lbl_Entidade As New Label With {.Name = "lbl_Entidade", .Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft}
    Friend WithEvents lst_Classificacoes As New CheckedListBox With {.Name = "lst_Classificacoes", .Dock = DockStyle.Fill, .CheckOnClick = True}

    ''' <summary>
    ''' 0 means no entity was found, and both Load and Save stop on it.
    ''' </summary>
    Private Cd_Entidade As Long
    ''' <summary>
    ''' Codigos(i) is the code of lst_Classificacoes item i. Both are filled in the same loop and
    ''' cleared together.
    ''' </summary>
    Private Codigos As New List(Of Long)

    Public Sub New()
        Me.Name = "frm_Classificar_Entidades"
        Me.Text = "Classificar Entidade"
        Me.ClientSize = New Size(520, 420)
        ' The Fill list is added before the Top label, so the label takes its strip first and the
        ' list fills the rest of the form.
        Controls.Add(lst_Classificacoes)
        Controls.Add(lbl_Entidade)
        Barra_Botoes(Me, btn_Salvar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Classificar_Entidades_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The caller must set frm_Nome before opening this form. The first other open form
            ' with that Name is used.
            Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = frm_Nome)
            Dim Codigo = If(Chamou Is Nothing, Nothing, Chamou.Controls.Find("lbl_Cod", True).FirstOrDefault())
            ' A missing lbl_Cod, or one that is not numeric, leaves the entity at 0.
            Cd_Entidade = If(Codigo IsNot Nothing AndAlso IsNumeric(Codigo.Text), CLng(Codigo.Text), 0)
            lst_Classificacoes.Items.Clear()
            Codigos.Clear()
            ' With no entity, the list stays empty and Save does nothing.
            If Cd_Entidade = 0 Then Exit Sub
            lbl_Entidade.Text = Cd_Entidade & " - " & Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "DBO.TBL_ENTIDADES", "CD_ENTIDADE = " & Cd_Entidade)
            ' The entity's linked codes are loaded first, so each listed classification is checked
            ' when its code is among them.
            Dim Marcadas = Tabela_Recordset(Executar_Consulta("SELECT CD_CLASSIFICACAO FROM DBO.TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA WHERE CD_ENTIDADE = ?", Cd_Entidade)).
                           Rows.Cast(Of DataRow)().Select(Function(r) CLng(r("CD_CLASSIFICACAO"))).ToList()
            For Each Linha_Classificacao As DataRow In Tabela_Recordset(Executar_Consulta("SELECT CD_CLASSIFICACAO, DS_CLASSIFICACAO FROM DBO.TBL_ENTIDADES_CLASSIFICACAO ORDER BY DS_CLASSIFICACAO")).Rows
                Dim Classificacao As Long = CLng(Linha_Classificacao("CD_CLASSIFICACAO"))
                Codigos.Add(Classificacao)
                ' Each item reads "code - description", for example "7 - " followed by the
                ' description, and starts checked if the entity already has that code.
                lst_Classificacoes.Items.Add(Classificacao & " - " & Convert.ToString(Linha_Classificacao("DS_CLASSIFICACAO")), Marcadas.Contains(Classificacao))
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            If Cd_Entidade = 0 Then Exit Sub
            ' All of the entity's links are removed first, so any item left unchecked is dropped
            ' by the inserts that follow.
            Executar_Consulta("DELETE FROM DBO.TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA WHERE CD_ENTIDADE = ?", Cd_Entidade)
            ' Each checked index is turned into its classification code through Codigos.
            For Each Indice As Integer In lst_Classificacoes.CheckedIndices
                Executar_Consulta("INSERT INTO DBO.TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA (CD_ENTIDADE, CD_CLASSIFICACAO) VALUES (?, ?)", Cd_Entidade, Codigos(Indice))
            Next
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' The form closes only after every insert succeeds. On an error, Trata_Erros reports
            ' it and the form stays open.
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
