' Loads each non-blank line of ListaMarkup into a grid, split on semicolons, showing fields 11, 0,
' 1, 2 and 6 and keeping the whole line in a hidden LINHA column. Only VL_MARKUP and VL_MINIMO can
' be edited. Confirm writes those two values back into fields 1 and 2 of each kept line and
' assigns the result to frm_NotaFiscal_Entrada.ListaMarkup. Cancel assigns an empty list instead.
' ListaMarkup must be filled before the form loads.
Imports System.Reflection

''' <summary>
''' Review of the markup prices of several products at once (the entry invoice's items): one row
''' per calculation line of ListaMarkup (see frm_Reprocessar_Markup), with the new sale and minimum
''' prices editable. Confirming hands the lines with the reviewed prices back as
''' frm_NotaFiscal_Entrada's ListaMarkup, which it then reprocesses.
''' </summary>
Public Class frmReprocessarMarkupEmMassa
    Inherits System.Windows.Forms.Form

    ''' <summary>The calculation lines, one per product.</summary>
    Public ListaMarkup As New List(Of String)

    Friend WithEvents btn_Confirmar As New ToolStripButton With {.Name = "btn_Confirmar", .Text = "Confirmar"}
    Friend WithEvents btn_Cancelar As New ToolStripButton With {.Name = "btn_Cancelar", .Text = "Cancelar"}
    Friend WithEvents dgvMarkup As DataGridView

    Public Sub New()
        Me.Name = "frmReprocessarMarkupEmMassa"
        Me.Text = "Reprocessar Markup em Massa"
        Me.ClientSize = New Size(900, 420)
        dgvMarkup = Grade(Me, "dgvMarkup")
        dgvMarkup.ReadOnly = False
        Barra_Botoes(Me, btn_Confirmar, New ToolStripSeparator, btn_Cancelar)
    End Sub

    Private Sub frmReprocessarMarkupEmMassa_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim Tabela As New DataTable
        ' The columns are added without a type, so the table holds strings, and the numeric check
        ' on confirm is what rejects bad input.
        For Each Coluna In {"PRODUTO", "VL_VENDA_ATUAL", "VL_MARKUP", "VL_MINIMO", "VL_CUSTO", "LINHA"}
            Tabela.Columns.Add(Coluna)
        Next
        For Each Item In ListaMarkup.Where(Function(l) Trim(l) <> "")
            Dim Campos = Item.Split(";"c)
            ' A line with fewer than 12 fields gets no row, so it is absent from the list handed
            ' back on confirm.
            If Campos.Length < 12 Then Continue For
            Tabela.Rows.Add(Campos(11), Campos(0), Campos(1), Campos(2), Campos(6), Item)
        Next
        dgvMarkup.DataSource = Tabela
        For Each Coluna As DataGridViewColumn In dgvMarkup.Columns
            Coluna.ReadOnly = Not (Coluna.Name = "VL_MARKUP" OrElse Coluna.Name = "VL_MINIMO")
        Next
        dgvMarkup.Columns("LINHA").Visible = False
    End Sub

    Private Sub btn_Confirmar_Click(sender As Object, e As EventArgs) Handles btn_Confirmar.Click
        Try
            ' Commits a cell that is still being edited, so its value reaches the DataTable before
            ' it is read.
            dgvMarkup.EndEdit()
            Dim Revisadas As New List(Of String)
            For Each Linha_Markup As DataRow In CType(dgvMarkup.DataSource, DataTable).Rows
                ' The first invalid row stops the whole confirm: nothing is assigned and the form
                ' stays open.
                If Not IsNumeric(Linha_Markup("VL_MARKUP")) OrElse Not IsNumeric(Linha_Markup("VL_MINIMO")) Then
                    MsgBox("Valores Inválidos para o Produto " & CStr(Linha_Markup("PRODUTO")) & ".", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                Dim Campos = CStr(Linha_Markup("LINHA")).Split(";"c)
                ' CDbl followed by CStr rewrites the value in the current culture's format. For
                ' example, "12,50" becomes "12,5" where the comma is the decimal separator.
                Campos(1) = CStr(CDbl(Linha_Markup("VL_MARKUP")))
                Campos(2) = CStr(CDbl(Linha_Markup("VL_MINIMO")))
                Revisadas.Add(String.Join(";", Campos))
            Next
            frm_NotaFiscal_Entrada.ListaMarkup = Revisadas
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        frm_NotaFiscal_Entrada.ListaMarkup = New List(Of String)
        Me.Close()
    End Sub

End Class
