''' <summary>
''' The user's shortcut keys: loaded (or created with the defaults) when the host hands the session
''' over, then shown in the toolbar hints.
''' </summary>
Public Class TeclasTests
    Implements IClassFixture(Of Banco_Teste)

    Private ReadOnly Banco As Banco_Teste

    Public Sub New(Banco As Banco_Teste)
        Me.Banco = Banco
    End Sub

    ''' <summary>
    ''' Conectar loads the user's keys. Dicas_BarraMenu then writes each button's ToolTipText. Only
    ''' the status label, the connection and the user are given.
    ''' </summary>
    Private Function Dicas_do_Usuario(Cod_Usuario As Long) As String()
        Dim Sessao As New Conexao With {
            .st_Status_Principal = New ToolStripStatusLabel,
            .CnBanco_Principal = Banco.Cn,
            .Codigo_Usuario_Principal = Cod_Usuario}
        Sessao.Conectar(False)

        Dim Barra As New ToolStrip
        Barra.Items.Add(New ToolStripButton With {.Name = "btn_Novo"})
        Barra.Items.Add(New ToolStripButton With {.Name = "btn_Imprimir"})
        Barra.Items.Add(New ToolStripButton With {.Name = "btn_Limpar"})
        ' The form is disposed straight away. The hints stay on Barra, which was never added to
        ' the form.
        Using Tela As New Form With {.Name = "frm_Clientes"}
            Procedures.Dicas_BarraMenu(Tela, Barra)
        End Using
        Return Barra.Items.Cast(Of ToolStripItem).Select(Function(i) i.ToolTipText).ToArray()
    End Function

    <FactBanco>
    Public Sub Usuario_sem_Teclas_Recebe_as_Teclas_Padrao()
        ' User 41 has no row, so the default keys apply and a row is written for the user.
        Dim Dicas = Dicas_do_Usuario(41)

        ' btn_Limpar gets a hint with no key.
        Assert.Equal({"Novo Registro - F1", "Imprimir Registro - F11", "Limpar Campos de Dados"}, Dicas)
        Assert.Equal(1L, CLng(Banco.Valor("SELECT COUNT(*) FROM dbo.TBL_TECLAS_USUARIO WHERE CD_USUARIO = 41")))
    End Sub

    <FactBanco>
    Public Sub Teclas_Gravadas_do_Usuario_Valem_nas_Dicas()
        ' Columns follow the table's order: CD_NOVO is 116 and CD_IMPRIMIR is 112. Keys.F1 is 112,
        ' so 116 is F5.
        Banco.Cn.Execute("INSERT INTO dbo.TBL_TECLAS_USUARIO VALUES (42, 116, 113, 114, 115, 112, 117, 118, 119, 120, 121, 124)")

        Dim Dicas = Dicas_do_Usuario(42)

        Assert.Equal({"Novo Registro - F5", "Imprimir Registro - F1", "Limpar Campos de Dados"}, Dicas)
        ' 124 is past F12, which has no name.
        Assert.Equal("", Procedures.Busca_Descricao_Tecla(Variaveis.Cd_Campo_Pesq))
    End Sub

End Class
