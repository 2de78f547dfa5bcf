' Shows either the appointments of the day picked in the calendar or, with Pendentes checked,
' every unfinished one. Listar is the single query path. It runs at load, on date selection, on
' Pendentes or Atualizar, and after the item form returns from New or Open. frm_Nome and
' Codigo_Pesquisado are set before the item form is shown, so it knows whether it is creating or
' loading. Picking a date always leaves the pending view.
Imports System.Reflection

''' <summary>
''' The appointments diary (SEL_AGENDA_COMPROMISSOS): the calendar picks a day and the grid lists
''' that day's appointments of the user; opened at start-up for today's pending ones
''' (frm_Nome "CHAMOU_CADASTRO_HOJE") or for every pending one ("CHAMOU_CADASTRO"). New and a
''' double-click open frm_Agenda_Compromissos_Itens, which takes the new entry's date from the
''' calendar and loads the chosen one from Codigo_Pesquisado.
''' </summary>
Public Class frm_Agenda_Compromissos
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Novo As New ToolStripButton With {.Name = "btn_Novo", .Text = "Novo"}
    Friend WithEvents btn_Abrir As New ToolStripButton With {.Name = "btn_Abrir", .Text = "Abrir"}
    Friend WithEvents btn_Pendentes As New ToolStripButton With {.Name = "btn_Pendentes", .Text = "Pendentes", .CheckOnClick = True}
    Friend WithEvents btn_Atualizar As New ToolStripButton With {.Name = "btn_Atualizar", .Text = "Atualizar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents calendario As New MonthCalendar With {.Name = "calendario", .Dock = DockStyle.Left, .MaxSelectionCount = 1}
    Friend WithEvents dgv_Compromissos As DataGridView

    Public Sub New()
        Me.Name = "frm_Agenda_Compromissos"
        Me.Text = "Agenda de Compromissos"
        Me.ClientSize = New Size(900, 500)
        Me.KeyPreview = True
        dgv_Compromissos = Grade(Me, "dgv_Compromissos")
        Controls.Add(calendario)
        Barra_Botoes(Me, btn_Novo, btn_Abrir, New ToolStripSeparator, btn_Pendentes, btn_Atualizar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Agenda_Compromissos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Only "CHAMOU_CADASTRO" starts in the pending view; any other caller, including
        ' "CHAMOU_CADASTRO_HOJE", starts on today's date.
        btn_Pendentes.Checked = (frm_Nome = "CHAMOU_CADASTRO")
        calendario.SetDate(Date.Today)
        Listar()
    End Sub

    ''' <summary>The selected day's appointments of the user, or all pending ones.</summary>
    Private Sub Listar()
        Try
            ' The statement ends in WHERE, so each branch must append a condition.
            Dim Sql As String = "SELECT CD_COMPROMISSO, DT_COMPROMISSO, HR_INICIAL, HR_FINAL, DS_ASSUNTO, DS_LOCAL, DS_ENTIDADE, DS_USUARIO_COMPROMISSO, X_FINALIZADO" &
                                " FROM DBO.SEL_AGENDA_COMPROMISSOS WHERE "
            If btn_Pendentes.Checked Then
                ' The pending view has no user filter, unlike the day view.
                dgv_Compromissos.DataSource = Tabela_Recordset(Executar_Consulta(Sql & "X_FINALIZADO = 0 ORDER BY DT_COMPROMISSO, HR_INICIAL"))
            Else
                ' The day view takes the user's own appointments plus those with no user, so a row
                ' with a null CD_USUARIO_COMPROMISSO appears for everyone.
                dgv_Compromissos.DataSource = Tabela_Recordset(Executar_Consulta(Sql & "DT_COMPROMISSO = ? AND (CD_USUARIO_COMPROMISSO = ? OR CD_USUARIO_COMPROMISSO IS NULL) ORDER BY HR_INICIAL",
                                                                                 calendario.SelectionRange.Start.Date, CLng(Codigo_Usuario)))
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub calendario_DateSelected(sender As Object, e As DateRangeEventArgs) Handles calendario.DateSelected
        ' Leaves the pending view so that the list matches the calendar.
        btn_Pendentes.Checked = False
        Listar()
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        frm_Nome = Me.Name
        ' Code 0 marks a new appointment.
        Codigo_Pesquisado = 0
        Centra_Detalhamento_Sem_Maximizar(frm_Agenda_Compromissos_Itens, 0)
        Listar()
    End Sub

    Private Sub btn_Abrir_Click(sender As Object, e As EventArgs) Handles btn_Abrir.Click, dgv_Compromissos.DoubleClick
        ' With no current row, for example an empty grid, nothing is opened.
        If dgv_Compromissos.CurrentRow Is Nothing Then Exit Sub
        ' Global state read by the item form; Novo sets the form's own name instead.
        frm_Nome = "CHAMOU_CADASTRO"
        Codigo_Pesquisado = CLng(dgv_Compromissos.CurrentRow.Cells("CD_COMPROMISSO").Value)
        Centra_Detalhamento_Sem_Maximizar(frm_Agenda_Compromissos_Itens, 0)
        Listar()
    End Sub

    ''' <summary>
    ''' CheckOnClick toggles the button before Click fires, so Listar sees the new state. Atualizar
    ''' just runs the current view again.
    ''' </summary>
    Private Sub btn_Pendentes_Click(sender As Object, e As EventArgs) Handles btn_Pendentes.Click, btn_Atualizar.Click
        Listar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
