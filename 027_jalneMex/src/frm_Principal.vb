''' <summary>
''' The host's main-window status texts as this library's screens read them (user, period, state
''' and status). Conexao.Conectar fills them; the form itself is never shown.
''' </summary>
Public Class frm_Principal
    Inherits Form

    Friend WithEvents sta_Menu As New StatusStrip
    Friend WithEvents st_Status As New ToolStripStatusLabel With {.Name = "st_Status", .Text = "Pronto."}
    Friend WithEvents st_Usuario As New ToolStripStatusLabel With {.Name = "st_Usuario"}
    Friend WithEvents st_Periodo As New ToolStripStatusLabel With {.Name = "st_Periodo"}
    Friend WithEvents st_UF As New ToolStripStatusLabel With {.Name = "st_UF"}

    Public Sub New()
        sta_Menu.Items.AddRange(New ToolStripItem() {st_Status, st_Usuario, st_Periodo, st_UF})
        Controls.Add(sta_Menu)
    End Sub

End Class
