' Form that centers itself, shows only the grid columns defined in the designer, and closes and
' disposes itself when Escape is pressed.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio

Public Class frmTransferenciaAlmoxarifadoPendente

    Sub New()
        Try
            InitializeComponent()
            ConfigurarGrid()
        Catch ex As Exception
            ' A setup failure is reported with the constructor's name appended instead of being
            ' rethrown.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ConfigurarGrid()
        CenterToScreen()
        ' Without this, binding a data source would add a column for every public property.
        dgvTransferenciaAlmoxarifadoPendentes.AutoGenerateColumns = False

    End Sub

    Private Sub frmTransferenciaAlmoxarifadoPendente_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
            Me.Dispose()
        End If
    End Sub
End Class
