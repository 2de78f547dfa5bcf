' Builds a registration form whose subclasses only pass the table, the code column and the
' description column to the constructor, then declare their edited columns through Campo.
' Localizar brings a record in: it reads Codigo_Pesquisado, clears the screen and copies each
' registered column into its control. Gravar reverses the same mapping into an ADO recordset, and
' the delete button removes the row by the code in lbl_Cod. Codigo_Pesquisado and frm_Nome are
' shared with other screens, and lbl_Cod stays empty until a load or save, which is how Gravar
' tells an insert from an update.
Imports System.Reflection

''' <summary>
''' Registration screen shared by the plain registrations that no file held (frm_Departamentos,
''' frm_Regiao, frm_Financeiro_Boletos_Convenio...): each names its table, its code column and the
''' columns it edits, each with its control (a text box holds the text, a combo box the index of
''' the chosen option, as the other screens store X_ flags). The record is found by code or
''' through the table's search, saved through a recordset (insert or update; the user, company and
''' update-time columns are written where the table has them) and deleted. lbl_Cod holds the code
''' of the record shown, which the change log and the screen's other searches read.
''' </summary>
Public MustInherit Class Cadastro_Tabela
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Novo As New ToolStripButton With {.Name = "btn_Novo", .Text = "Novo"}
    Friend WithEvents btn_Pesquisar As New ToolStripButton With {.Name = "btn_Pesquisar", .Text = "Pesquisar"}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Codigo As New TextBox With {.Name = "txt_Codigo", .Width = 90}
    Friend WithEvents lbl_Cod As New Label With {.Name = "lbl_Cod", .AutoSize = True}
    ''' <summary>
    ''' Built in the constructor by Painel_Campos; the code row is added first, then one row per
    ''' Campo call in call order.
    ''' </summary>
    Protected ReadOnly pnl_Campos As TableLayoutPanel

    Private ReadOnly Tabela As String
    Private ReadOnly Campo_Codigo As String
    Private ReadOnly Campo_Descricao As String
    ''' <summary>
    ''' Pairs each column name with the control that edits it, in Campo call order; Limpar,
    ''' Localizar and Gravar all walk this list, so every key must be a real column of Tabela or the
    ''' field lookup fails.
    ''' </summary>
    Private ReadOnly Campos As New List(Of KeyValuePair(Of String, Control))

    Protected Sub New(ByVal Titulo As String, ByVal Tabela As String, ByVal Campo_Codigo As String, ByVal Campo_Descricao As String)
        Me.Tabela = Tabela
        Me.Campo_Codigo = Campo_Codigo
        Me.Campo_Descricao = Campo_Descricao
        ' Each subclass gets its own type name, which the error reports use and which the search
        ' receives through frm_Nome.
        Me.Name = Me.GetType().Name
        Me.Text = Titulo
        Me.ClientSize = New Size(760, 420)
        Me.KeyPreview = True
        pnl_Campos = Painel_Campos(Me)
        Linha_Tela(pnl_Campos, "Código", txt_Codigo, lbl_Cod)
        Barra_Botoes(Me, btn_Novo, btn_Pesquisar, btn_Salvar, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>Adds a row for a column: its caption, its control and any controls beside it (a search button, a description).</summary>
    Protected Sub Campo(ByVal Rotulo As String, ByVal Coluna As String, ByVal Controle As Control, ParamArray Outros() As Control)
        Campos.Add(New KeyValuePair(Of String, Control)(Coluna, Controle))
        Linha_Tela(pnl_Campos, Rotulo, {Controle}.Concat(Outros).ToArray())
    End Sub

    ''' <summary>Fills the descriptions beside the codes after a record is loaded (lookups of the screen).</summary>
    Protected Overridable Sub Carregar_Descricoes()
    End Sub

    Protected Overridable Sub Limpar()
        txt_Codigo.Text = ""
        lbl_Cod.Text = ""
        For Each Item In Campos
            If TypeOf Item.Value Is ComboBox Then
                ' Combo boxes fall back to their first option, so a new record saves index 0
                ' unless the user changes it; a combo with no items gets -1.
                CType(Item.Value, ComboBox).SelectedIndex = If(CType(Item.Value, ComboBox).Items.Count > 0, 0, -1)
            Else
                Item.Value.Text = ""
            End If
        Next
    End Sub

    ''' <summary>Loads the record whose code is in Codigo_Pesquisado.</summary>
    Protected Sub Localizar()
        Try
            ' Zero or non-numeric means nothing was chosen, for instance a search closed without a
            ' pick, so the screen is left untouched.
            If Not IsNumeric(Codigo_Pesquisado) OrElse CLng(Codigo_Pesquisado) = 0 Then Exit Sub
            Dim Codigo As Long = CLng(Codigo_Pesquisado)
            ' Reset before loading so a later call with no new choice stops at the check above
            ' instead of reloading this record.
            Codigo_Pesquisado = 0
            ' Cleared first, so an unknown code leaves an empty screen and an empty lbl_Cod,
            ' making the next save an insert.
            Limpar()
            Dim Rs = Executar_Consulta("SELECT * FROM DBO." & Tabela & " WHERE " & Campo_Codigo & " = ?", Codigo)
            If Rs.EOF Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
            Else
                lbl_Cod.Text = Texto_Campo(Rs, Campo_Codigo)
                txt_Codigo.Text = lbl_Cod.Text
                For Each Item In Campos
                    Dim Valor = Rs.Fields(Item.Key).Value
                    If TypeOf Item.Value Is ComboBox Then
                        ' A bit column maps straight to an option index: True selects index 1 and
                        ' False index 0. A number such as 2 selects the third option, and NULL
                        ' leaves nothing selected.
                        CType(Item.Value, ComboBox).SelectedIndex = If(IsDBNull(Valor), -1, If(TypeOf Valor Is Boolean, If(CBool(Valor), 1, 0), CInt(Valor)))
                    Else
                        Item.Value.Text = If(IsDBNull(Valor), "", CStr(Valor))
                    End If
                Next
                ' Runs only after every control holds its column value, since the descriptions are
                ' looked up from those values.
                Carregar_Descricoes()
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "", ErrorIconAlignment.MiddleLeft)
            End If
            Rs.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar()
        Try
            ' Only the description column is required; a screen built with an empty description
            ' column skips this check.
            If Campo_Descricao <> "" Then
                Dim Descricao = Campos.FirstOrDefault(Function(c) c.Key = Campo_Descricao).Value
                If Descricao IsNot Nothing AndAlso Trim(Descricao.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, Descricao, "Campo Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
                If Descricao IsNot Nothing Then Provider_Erro(frm_Principal.ErrorProvider, Descricao, "", ErrorIconAlignment.MiddleLeft)
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            ' Lets the status text repaint before the database work holds the form.
            Application.DoEvents()

            ' lbl_Cod is filled only by a load or a previous save, so a non-numeric label means
            ' insert and a numeric one means update.
            Dim Novo As Boolean = Not IsNumeric(lbl_Cod.Text)
            Dim Tb As New ADODB.Recordset
            Tb.ActiveConnection = CnBanco
            Tb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' For a new record the filter is code 0, so the recordset is opened only to carry the
            ' table's columns for AddNew.
            Tb.Open("SELECT * FROM DBO." & Tabela & " WHERE " & Campo_Codigo & " = " & If(Novo, 0, CLng(lbl_Cod.Text)), , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            ' The column set ignores case, so the optional audit columns below are written only
            ' where this table has them.
            Dim Colunas As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To Tb.Fields.Count - 1
                Colunas.Add(Tb.Fields(i).Name)
            Next
            If Novo Then
                Tb.AddNew()
                If Colunas.Contains("CD_USUARIO") Then Tb.Fields("CD_USUARIO").Value = Codigo_Usuario
                If Colunas.Contains("CD_EMPRESA") Then Tb.Fields("CD_EMPRESA").Value = Codigo_Empresa
            ElseIf Tb.EOF Then
                Tb.Close()
                Exit Sub
            End If
            ' Inserts and updates both stamp the updating user and the server time, while the
            ' creator and the company are set only on insert above.
            If Colunas.Contains("CD_USUARIOAT") Then Tb.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            If Colunas.Contains("DT_ATUALIZACAO") Then Tb.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            For Each Item In Campos
                If TypeOf Item.Value Is ComboBox Then
                    ' The selected index is stored as the number, the reverse of Localizar; a
                    ' combo with nothing selected writes -1.
                    Tb.Fields(Item.Key).Value = CType(Item.Value, ComboBox).SelectedIndex
                Else
                    Tb.Fields(Item.Key).Value = Valor_Campo(Item.Value.Text)
                End If
            Next
            Tb.Update()
            Tb.Close()
            If Novo Then
                ' The new code is read back after Update, so a second save updates this record
                ' instead of inserting again.
                lbl_Cod.Text = Busca_Identity(Tabela)
                txt_Codigo.Text = lbl_Cod.Text
            End If
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>True where the openers set Codigo_Pesquisado to the record to show (as the others do with frm_Nome "CHAMOU_CADASTRO").</summary>
    Protected Overridable ReadOnly Property Localizar_Ao_Abrir As Boolean
        Get
            Return False
        End Get
    End Property

    Private Sub Cadastro_Tabela_Load(sender As Object, e As EventArgs) Handles Me.Load
        Limpar()
        ' Limpar runs first, so even a screen that opens on a record starts from default combo
        ' options.
        If Localizar_Ao_Abrir OrElse frm_Nome = "CHAMOU_CADASTRO" Then Localizar()
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Limpar()
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The opener's name and a zeroed Codigo_Pesquisado are set before the search, so a
            ' search closed without a choice makes Localizar stop.
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0
            ' Tables without a description column are searched by their code column.
            Dim Pesquisa As New Pesquisa_Cadastro(Me.Text, Tabela, Campo_Codigo, If(Campo_Descricao = "", Campo_Codigo, Campo_Descricao))
            Centra_Pesquisa(Pesquisa, Me.Name, False, False)
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        ' Leaving the box on the code of the record already shown does not reload it, so unsaved
        ' edits are kept.
        If txt_Codigo.Text = lbl_Cod.Text Then Exit Sub
        If IsNumeric(txt_Codigo.Text) Then
            Codigo_Pesquisado = CLng(txt_Codigo.Text)
            Localizar()
        ElseIf Trim(txt_Codigo.Text) = "" Then
            Limpar()
        End If
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Gravar()
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            ' There is nothing to delete until a record is loaded or saved.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' DefaultButton2 makes No the default answer, so pressing Enter cancels the deletion.
            If MsgBox("Confirma Exclusão do Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Executar_Consulta("DELETE FROM DBO." & Tabela & " WHERE " & Campo_Codigo & " = ?", CLng(lbl_Cod.Text))
            Limpar()
            frm_Principal.st_Status.Text = "Exclusão Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class

''' <summary>The search of a registration screen over its own table; the chosen code goes back in Codigo_Pesquisado.</summary>
Public Class Pesquisa_Cadastro
    Inherits Pesquisa_Tabela
    Public Sub New(ByVal Titulo As String, ByVal Tabela As String, ByVal Campo_Codigo As String, ByVal Campo_Descricao As String)
        MyBase.New("Pesquisa - " & Titulo, Tabela, Campo_Codigo, Campo_Descricao, "Codigo")
    End Sub
End Class
