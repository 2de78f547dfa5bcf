' Keeps the file attachments of whatever record another open screen is showing. On load,
' Carrega_Referencia finds that screen by the name in frm_Chamou and reads its code into Ds_Form
' and Cd_Referencia. Listar then fills the grid with those documents. Every later action depends
' on those two fields, and on lbl_Cod, which the grid's selection keeps in step. Adding streams a
' disk file into a new row; opening and deleting act on the CD_ARQUIVO held in lbl_Cod; each
' change ends with Listar so the grid matches the table.
Imports System.Reflection

''' <summary>
''' The documents attached to a record (TBL_BIBLIOTECA_DOCUMENTOS): the screen named by frm_Chamou
''' opens it for the record it shows, and its documents are those with DS_FORM = that screen's name
''' and CD_REFERENCIA = its code (lbl_Cod, lbl_ID or txt_Codigo, the same key the screens delete
''' them by). Files are added from disk, opened from a temporary copy, or deleted; lbl_Cod holds
''' the chosen document for the change log.
''' </summary>
Public Class frm_Importar_Arquivos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' lbl_Cod below receives the CD_ARQUIVO of the grid's current row; Abrir and Excluir act only
    ''' on that value.
    ''' </summary>
    Friend WithEvents btn_Adicionar As New ToolStripButton With {.Name = "btn_Adicionar", .Text = "Importar Arquivo"}
    Friend WithEvents btn_Abrir As New ToolStripButton With {.Name = "btn_Abrir", .Text = "Abrir"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Descricao As New TextBox With {.Name = "txt_Descricao", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents lbl_Cod As New Label With {.Name = "lbl_Cod", .AutoSize = True}
    Friend WithEvents dgv_Arquivos As DataGridView

    ''' <summary>
    ''' Set by Carrega_Referencia before any query. A Cd_Referencia of 0 means no calling record was
    ''' found, and the add button then does nothing.
    ''' </summary>
    Private Ds_Form As String = ""
    Private Cd_Referencia As Long

    Public Sub New()
        Me.Name = "frm_Importar_Arquivos"
        Me.Text = "Biblioteca de Documentos"
        Me.ClientSize = New Size(760, 420)
        Me.KeyPreview = True
        dgv_Arquivos = Grade(Me, "dgv_Arquivos")
        Dim Campos = Painel_Campos(Me, 40)
        Linha_Tela(Campos, "Descrição do Arquivo", txt_Descricao, lbl_Cod)
        Barra_Botoes(Me, btn_Adicionar, btn_Abrir, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>The calling screen's record: its name and the code in lbl_Cod, lbl_ID or txt_Codigo.</summary>
    Private Sub Carrega_Referencia()
        ' A Nothing frm_Chamou becomes "", so the search below finds no screen and the code stays
        ' 0.
        Ds_Form = If(frm_Chamou, "")
        Cd_Referencia = 0
        ' Skips this form itself and takes the first open form whose Name matches.
        Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = Ds_Form)
        If Chamou Is Nothing Then Exit Sub
        ' The candidates are tried in this order and the first one with numeric text wins: a
        ' screen with lbl_Cod "15" gives 15 even if it also has a numeric lbl_ID. Find with True
        ' also searches nested containers.
        For Each Nome In {"lbl_Cod", "lbl_ID", "txt_Codigo"}
            Dim Achados = Chamou.Controls.Find(Nome, True)
            If Achados.Length > 0 AndAlso IsNumeric(Achados(0).Text) Then
                Cd_Referencia = CLng(Achados(0).Text)
                Exit For
            End If
        Next
    End Sub

    Private Sub Listar()
        Try
            ' Runs even when the reference stayed at 0, in which case it lists the rows stored
            ' with CD_REFERENCIA 0.
            dgv_Arquivos.DataSource = Tabela_Recordset(Executar_Consulta(
                "SELECT CD_ARQUIVO, DS_ARQUIVO, DS_EXTENSAO_ARQUIVO, DT_ATUALIZACAO FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS" &
                " WHERE DS_FORM = ? AND CD_REFERENCIA = ? ORDER BY CD_ARQUIVO", Ds_Form, Cd_Referencia))
            ' Cleared after the grid is rebound, so Abrir and Excluir need a new row selection
            ' before they act.
            lbl_Cod.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_Arquivos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Must run first, because the title and Listar both read Ds_Form and Cd_Referencia.
        Carrega_Referencia()
        Me.Text = "Biblioteca de Documentos - " & Ds_Form & " " & Cd_Referencia
        Listar()
    End Sub

    Private Sub dgv_Arquivos_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Arquivos.SelectionChanged
        ' An empty text, when there is no current row, fails the IsNumeric checks in Abrir and
        ' Excluir, so they do nothing.
        lbl_Cod.Text = If(dgv_Arquivos.CurrentRow Is Nothing, "", Convert.ToString(dgv_Arquivos.CurrentRow.Cells("CD_ARQUIVO").Value))
    End Sub

    ''' <summary>Stores the chosen file under the calling record, described by txt_Descricao or its name.</summary>
    Private Sub btn_Adicionar_Click(sender As Object, e As EventArgs) Handles btn_Adicionar.Click
        Try
            If Cd_Referencia = 0 Then Exit Sub
            Using Dialogo As New OpenFileDialog With {.Title = "Importar Arquivo"}
                If Dialogo.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                ' DoEvents lets the status bar repaint before the file is read and written in one
                ' blocking step.
                frm_Principal.st_Status.Text = "Aguarde... Gravando Arquivo."
                Application.DoEvents()
                Dim Rs As New ADODB.Recordset
                Rs.ActiveConnection = CnBanco
                Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The filter CD_ARQUIVO = 0 is used only to open the table's columns with a client
                ' cursor so AddNew can append a row.
                Rs.Open("SELECT * FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS WHERE (CD_ARQUIVO = 0)", Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Rs.AddNew()
                Rs.Fields("CD_USUARIO").Value = Codigo_Usuario
                Rs.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' With an empty description, C:\Docs\Contrato.pdf is stored as "Contrato". A typed
                ' description arrives upper case because of the TextBox's CharacterCasing.
                Rs.Fields("DS_ARQUIVO").Value = If(Trim(txt_Descricao.Text) <> "", Trim(txt_Descricao.Text), IO.Path.GetFileNameWithoutExtension(Dialogo.FileName))
                Rs.Fields("DS_FORM").Value = Ds_Form
                Rs.Fields("CD_REFERENCIA").Value = Cd_Referencia
                ' Keeps the leading dot (".pdf"); Abrir appends it as it stands to the temporary
                ' file name.
                Rs.Fields("DS_EXTENSAO_ARQUIVO").Value = IO.Path.GetExtension(Dialogo.FileName)
                ' The whole file is loaded into memory and stored in the row.
                Rs.Fields("IM_ARQUIVO").Value = IO.File.ReadAllBytes(Dialogo.FileName)
                Rs.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                Rs.Update()
                Rs.Close()
            End Using
            ' The description is cleared only after a successful save, so it does not carry over
            ' to the next file.
            txt_Descricao.Text = ""
            Listar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Writes the chosen document to a temporary file and opens it.</summary>
    Private Sub btn_Abrir_Click(sender As Object, e As EventArgs) Handles btn_Abrir.Click
        Try
            ' Acts only when a row has set lbl_Cod to a number.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Dim Rs = Executar_Consulta("SELECT IM_ARQUIVO, DS_EXTENSAO_ARQUIVO FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS WHERE CD_ARQUIVO = ?", CLng(lbl_Cod.Text))
            If Not Rs.EOF AndAlso Not IsDBNull(Rs.Fields("IM_ARQUIVO").Value) Then
                ' Document 15 with extension ".pdf" becomes Arquivo_15.pdf in the temp folder. The
                ' same name is reused, overwriting the earlier copy each time that document is
                ' opened.
                Dim Caminho = IO.Path.Combine(IO.Path.GetTempPath(), "Arquivo_" & lbl_Cod.Text & Texto_Campo(Rs, "DS_EXTENSAO_ARQUIVO"))
                IO.File.WriteAllBytes(Caminho, CType(Rs.Fields("IM_ARQUIVO").Value, Byte()))
                Process.Start(Caminho)
            End If
            ' Reached only when the read succeeds; errors go straight to the Catch.
            Rs.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' DefaultButton2 makes No the default answer to the confirmation.
            If MsgBox("Confirma Exclusão do Arquivo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' Deletes by the document code alone; Listar then refreshes the grid and clears
            ' lbl_Cod.
            Executar_Consulta("DELETE FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS WHERE CD_ARQUIVO = ?", CLng(lbl_Cod.Text))
            Listar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
