' Contact editor for one entity. Load reads the entity code from lbl_Cod on the open form named by
' frm_Nome, and Listar reloads the grid and clears the fields. Clicking a row copies it into the
' fields and puts its code in lbl_Cod. Salvar then updates that contact, or inserts a new one for
' the entity when lbl_Cod is blank, and Excluir deletes it. Each successful save or delete ends
' with Listar, so the fields are blank again afterwards.
Imports System.Reflection

''' <summary>
''' The contacts of the entity shown on the screen named by frm_Nome (its lbl_Cod): the grid lists
''' them (SEL_ENTIDADES_CONTATOS) and the chosen or new one is edited and saved in
''' TBL_ENTIDADES_CONTATOS, or deleted. lbl_Cod holds the chosen contact for the change log.
''' </summary>
Public Class frm_Contatos
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Novo As New ToolStripButton With {.Name = "btn_Novo", .Text = "Novo"}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents lbl_Entidade As New Label With {.Name = "lbl_Entidade", .AutoSize = True}
    Friend WithEvents lbl_Cod As New Label With {.Name = "lbl_Cod", .AutoSize = True}
    Friend WithEvents txt_Contato As New TextBox With {.Name = "txt_Contato", .Width = 350, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txt_DDD As New TextBox With {.Name = "txt_DDD", .Width = 40}
    Friend WithEvents txt_Telefone As New TextBox With {.Name = "txt_Telefone", .Width = 120}
    Friend WithEvents txt_Email As New TextBox With {.Name = "txt_Email", .Width = 350}
    Friend WithEvents txt_OBS As New TextBox With {.Name = "txt_OBS", .Width = 350}
    Friend WithEvents dgv_Contatos As DataGridView

    ''' <summary>
    ''' The entity whose contacts are shown. It is 0 when the caller or its code was not found, and
    ''' that blocks saving.
    ''' </summary>
    Private Cd_Entidade As Long

    Public Sub New()
        Me.Name = "frm_Contatos"
        Me.Text = "Contatos"
        Me.ClientSize = New Size(800, 480)
        Me.KeyPreview = True
        dgv_Contatos = Grade(Me, "dgv_Contatos")
        Dim Campos = Painel_Campos(Me, 200)
        Linha_Tela(Campos, "Entidade / Contato", lbl_Entidade, lbl_Cod)
        Linha_Tela(Campos, "Nome", txt_Contato)
        Linha_Tela(Campos, "DDD / Telefone", txt_DDD, txt_Telefone)
        Linha_Tela(Campos, "E-mail", txt_Email)
        Linha_Tela(Campos, "Observações", txt_OBS)
        Barra_Botoes(Me, btn_Novo, btn_Salvar, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Contatos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = frm_Nome)
        ' Find searches nested controls too. A missing caller or label leaves Codigo as Nothing.
        Dim Codigo = If(Chamou Is Nothing, Nothing, Chamou.Controls.Find("lbl_Cod", True).FirstOrDefault())
        Cd_Entidade = If(Codigo IsNot Nothing AndAlso IsNumeric(Codigo.Text), CLng(Codigo.Text), 0)
        ' With no entity the label stays blank, and Listar then queries entity 0.
        lbl_Entidade.Text = If(Cd_Entidade = 0, "", Cd_Entidade & " - " & Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "DBO.TBL_ENTIDADES", "CD_ENTIDADE = " & Cd_Entidade))
        Listar()
    End Sub

    Private Sub Limpar()
        ' Clearing lbl_Cod is what turns the next save from an update into an insert.
        For Each Campo As Control In {lbl_Cod, txt_Contato, txt_DDD, txt_Telefone, txt_Email, txt_OBS}
            Campo.Text = ""
        Next
    End Sub

    Private Sub Listar()
        Try
            Limpar()
            dgv_Contatos.DataSource = Tabela_Recordset(Executar_Consulta("SELECT CD_CONTATO, DS_CONTATO, NR_DDD, NR_TELEFONE, DS_EMAIL, DS_OBS FROM DBO.SEL_ENTIDADES_CONTATOS WHERE CD_ENTIDADE = ? ORDER BY DS_CONTATO", Cd_Entidade))
            ' No row is left selected, to match the fields Limpar just cleared.
            dgv_Contatos.ClearSelection()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Contatos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Contatos.CellClick
        ' A click on the header row has RowIndex -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        Dim Linha_Contato = dgv_Contatos.Rows(e.RowIndex)
        ' Convert.ToString turns a DBNull cell into an empty string, so an empty column clears its
        ' field.
        lbl_Cod.Text = Convert.ToString(Linha_Contato.Cells("CD_CONTATO").Value)
        txt_Contato.Text = Convert.ToString(Linha_Contato.Cells("DS_CONTATO").Value)
        txt_DDD.Text = Convert.ToString(Linha_Contato.Cells("NR_DDD").Value)
        txt_Telefone.Text = Convert.ToString(Linha_Contato.Cells("NR_TELEFONE").Value)
        txt_Email.Text = Convert.ToString(Linha_Contato.Cells("DS_EMAIL").Value)
        txt_OBS.Text = Convert.ToString(Linha_Contato.Cells("DS_OBS").Value)
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Limpar()
        txt_Contato.Focus()
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' Without an entity nothing is saved, and no message is shown.
            If Cd_Entidade = 0 Then Exit Sub
            If Trim(txt_Contato.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Contato, "Nome do Contato é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Clears any error icon left by an earlier failed attempt.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Contato, "", ErrorIconAlignment.MiddleLeft)
            Dim Tb As New ADODB.Recordset
            Tb.ActiveConnection = CnBanco
            Tb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' A blank code opens the query on code 0 before AddNew. The client-side cursor with
            ' pessimistic locking is what Update writes the row back through.
            Tb.Open("SELECT * FROM DBO.TBL_ENTIDADES_CONTATOS WHERE CD_CONTATO = " & If(IsNumeric(lbl_Cod.Text), CLng(lbl_Cod.Text), 0), , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            If Not IsNumeric(lbl_Cod.Text) Then
                Tb.AddNew()
                Tb.Fields("CD_ENTIDADE").Value = Cd_Entidade
            ElseIf Tb.EOF Then
                Tb.Close()
                Exit Sub
            End If
            Tb.Fields("DS_CONTATO").Value = Trim(txt_Contato.Text)
            Tb.Fields("NR_DDD").Value = Valor_Campo(txt_DDD.Text)
            Tb.Fields("NR_TELEFONE").Value = Valor_Campo(txt_Telefone.Text)
            Tb.Fields("DS_EMAIL").Value = Valor_Campo(txt_Email.Text)
            Tb.Fields("DS_OBS").Value = Valor_Campo(txt_OBS.Text)
            Tb.Update()
            Tb.Close()
            ' Listar also clears the fields, so the next save adds a new contact unless a row is
            ' clicked first.
            Listar()
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            ' Only a contact picked in the grid can be deleted.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
            If MsgBox("Confirma Exclusão do Contato?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Executar_Consulta("DELETE FROM DBO.TBL_ENTIDADES_CONTATOS WHERE CD_CONTATO = ?", CLng(lbl_Cod.Text))
            Listar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
