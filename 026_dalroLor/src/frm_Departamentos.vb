''' <summary>The departments (TBL_DEPARTAMENTOS); the screens' department links open it on their department (Codigo_Pesquisado).</summary>
Public Class frm_Departamentos
    Inherits Cadastro_Tabela

    Friend WithEvents txt_Departamento As New TextBox With {.Name = "txt_Departamento", .Width = 400, .CharacterCasing = CharacterCasing.Upper}

    Public Sub New()
        MyBase.New("Departamentos", "TBL_DEPARTAMENTOS", "CD_DEPARTAMENTO", "DS_DEPARTAMENTO")
        Campo("Departamento", "DS_DEPARTAMENTO", txt_Departamento)
    End Sub

    Protected Overrides ReadOnly Property Localizar_Ao_Abrir As Boolean
        Get
            Return True
        End Get
    End Property
End Class
