''' <summary>
''' Asked before a report runs (Centra_Pesquisa_Sem_Maximizar shows it as a dialog): the layout style
''' and where it goes. OK sets Imp_Estilo (1 graphic, 2 text) and Imp_Destino (2 screen, 1 printer);
''' closing it any other way sets Imp_Estilo 0, which Configura_Relatorio reads as "cancelled".
''' </summary>
Public Class frm_Configuracoes_Impressao

    Private X_Confirmou As Boolean = False

    Private Sub frm_Configuracoes_Impressao_Load(sender As Object, e As EventArgs) Handles Me.Load
        X_Confirmou = False
        ' The last choice of the session is offered again; the first time, the user's own style.
        Dim Estilo As Long = If(Variaveis.Imp_Estilo = 2 OrElse Variaveis.Imp_Estilo = 1, Variaveis.Imp_Estilo, Variaveis.Imp_Estilo_Usuario)
        rb_Texto.Checked = (Estilo = 2)
        rb_Grafico.Checked = Not rb_Texto.Checked
        rb_Impressora.Checked = (Variaveis.Imp_Destino = 1)
        rb_Video.Checked = Not rb_Impressora.Checked
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        X_Confirmou = True
        Variaveis.Imp_Estilo = If(rb_Texto.Checked, 2, 1)
        Variaveis.Imp_Destino = If(rb_Impressora.Checked, 1, 2)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frm_Configuracoes_Impressao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Not X_Confirmou Then Variaveis.Imp_Estilo = 0
    End Sub

End Class
