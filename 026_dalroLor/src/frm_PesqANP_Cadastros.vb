''' <summary>
''' The ANP/I-SIMP support sheets searched from the registration screens (agents, installations,
''' localities, economic activities), with the sheets and code columns of the screens' own Validating
''' lookups; the code goes to the opener's field of that lookup.
''' </summary>
Public Class frm_PesqANP_Agentes_Regulados
    Inherits Pesquisa_ANP

    Public Sub New()
        MyBase.New("Pesquisa de Agentes Regulados ANP", "T001", "ANPT001-SIMP", "F2")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT [ANPT001-SIMP], F2 FROM [AgenteRegulado$] WHERE ([ANPT001-SIMP] <> 'Cod. Agente ANP')"
    End Function

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "Registro_ANP"
        End Get
    End Property
End Class

''' <summary>ANP installations (T008, sheets Parte_1 and Parte_2): the code goes to txt_Instalacao_ANP.</summary>
Public Class frm_PesqANP_Instalacao
    Inherits Pesquisa_ANP

    Public Sub New()
        MyBase.New("Pesquisa de Códigos de Instalação ANP", "T008", "ANPT008-SIMP", "F2")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT [ANPT008-SIMP], F2 FROM [Parte_1$] WHERE ([ANPT008-SIMP] <> 'COD_INSTALACAO') " &
               "UNION SELECT [ANPT008-SIMP], F2 FROM [Parte_2$] WHERE ([ANPT008-SIMP] <> 'COD_INSTALACAO')"
    End Function

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "Instalacao_ANP"
        End Get
    End Property
End Class

''' <summary>ANP localities (T018, sheet Localidade): the code goes to frm_Cidades.txt_Codigo_ANP.</summary>
Public Class frm_PesqANP_Localidades
    Inherits Pesquisa_ANP

    Public Sub New()
        MyBase.New("Pesquisa de Localidades ANP", "T018", "TABELA DE CÓDIGO DE LOCALIDADES ANP", "F2")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT [TABELA DE CÓDIGO DE LOCALIDADES ANP], F2 FROM [Localidade$] WHERE ([TABELA DE CÓDIGO DE LOCALIDADES ANP] <> 'CÓDIGO ANP (DNE)')"
    End Function

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "Codigo_ANP"
        End Get
    End Property
End Class

''' <summary>ANP economic activities (T002, sheet AtividadeEconomica): the code goes to frm_Atividade_Federal.txt_CNAE_ANP.</summary>
Public Class frm_PesqANP_Atividades_Economicas
    Inherits Pesquisa_ANP

    Public Sub New()
        MyBase.New("Pesquisa de Atividades Econômicas ANP", "T002", "ANPT002-SIMP", "F2")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT [ANPT002-SIMP], F2 FROM [AtividadeEconomica$] WHERE ([ANPT002-SIMP] <> 'Codigo')"
    End Function

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "CNAE_ANP"
        End Get
    End Property
End Class
