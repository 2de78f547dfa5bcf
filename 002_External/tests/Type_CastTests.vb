''' <summary>Type_Cast clears a screen's fields before new input.</summary>
Public Class Type_CastTests

    <Fact>
    Public Sub Lista_Vazia_Nao_Impede_Limpar_os_Campos_Seguintes()
        Variaveis.st_Status = New ToolStripStatusLabel
        Variaveis.ErrorProvider = New ErrorProvider
        Using Tela As New Form, Dialogos As New Fecha_Dialogos
            ' A drop-down not filled yet, before a field that holds the last record's value.
            Dim Campo As New TextBox With {.Name = "txt_Nome", .Text = "Maria"}
            Tela.Controls.AddRange({New ComboBox With {.Name = "cbo_Tipo"}, Campo})

            Procedures.Type_Cast(Tela)

            Assert.Equal("", Campo.Text)
            Assert.Equal("Pronto.", Variaveis.st_Status.Text)
        End Using
    End Sub

End Class
