' The plain registrations of a code and a name that no file held, over the shared registration
' screen Cadastro_Tabela: the menu opens them, and the screens' links open them on a record
' (frm_Nome "CHAMOU_CADASTRO" with Codigo_Pesquisado).

''' <summary>Material types (TBL_MATERIAIS_TIPOS).</summary>
Public Class frm_Materiais_Tipos
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Tipo As New TextBox With {.Name = "txt_Tipo", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Public Sub New()
        MyBase.New("Tipos de Materiais", "TBL_MATERIAIS_TIPOS", "CD_TIPO", "DS_TIPO")
        Campo("Tipo", "DS_TIPO", txt_Tipo)
    End Sub
End Class

''' <summary>Material models (TBL_MATERIAIS_MODELO).</summary>
Public Class frm_Materiais_Modelo
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Modelo As New TextBox With {.Name = "txt_Modelo", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Public Sub New()
        MyBase.New("Modelos de Materiais", "TBL_MATERIAIS_MODELO", "CD_MODELO", "DS_MODELO")
        Campo("Modelo", "DS_MODELO", txt_Modelo)
    End Sub
End Class

''' <summary>Material genres (TBL_MATERIAIS_GENERO).</summary>
Public Class frm_Materiais_Genero
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Genero As New TextBox With {.Name = "txt_Genero", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Public Sub New()
        MyBase.New("Gêneros de Materiais", "TBL_MATERIAIS_GENERO", "CD_GENERO", "DS_GENERO")
        Campo("Gênero", "DS_GENERO", txt_Genero)
    End Sub
End Class

''' <summary>Stock locations (TBL_MATERIAIS_LOCALIZACAO_ESTOQUE).</summary>
Public Class frm_Materiais_Localizacao_Estoque
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Localizacao As New TextBox With {.Name = "txt_Localizacao", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Public Sub New()
        MyBase.New("Localização de Estoque", "TBL_MATERIAIS_LOCALIZACAO_ESTOQUE", "CD_LOCALIZACAO", "DS_LOCALIZACAO")
        Campo("Localização", "DS_LOCALIZACAO", txt_Localizacao)
    End Sub
End Class

''' <summary>Regions (TBL_REGIAO).</summary>
Public Class frm_Regiao
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Regiao As New TextBox With {.Name = "txt_Regiao", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Public Sub New()
        MyBase.New("Regiões", "TBL_REGIAO", "CD_REGIAO", "DS_REGIAO")
        Campo("Região", "DS_REGIAO", txt_Regiao)
    End Sub
End Class

''' <summary>Mobile phone operators (TBL_OPERADORAS_CELULAR).</summary>
Public Class frm_Operadoras_Celular
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Operadora As New TextBox With {.Name = "txt_Operadora", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Public Sub New()
        MyBase.New("Operadoras de Celular", "TBL_OPERADORAS_CELULAR", "CD_OPERADORA", "DS_OPERADORA")
        Campo("Operadora", "DS_OPERADORA", txt_Operadora)
    End Sub
End Class

''' <summary>Folders of the document library (TBL_BIBLIOTECA_DOCUMENTOS_PASTAS).</summary>
Public Class frm_Biblioteca_Documentos_Pastas
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Pasta As New TextBox With {.Name = "txt_Pasta", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Public Sub New()
        MyBase.New("Pastas da Biblioteca de Documentos", "TBL_BIBLIOTECA_DOCUMENTOS_PASTAS", "CD_PASTA", "DS_PASTA")
        Campo("Pasta", "DS_PASTA", txt_Pasta)
    End Sub
End Class

''' <summary>Vehicle brands (TBL_ENTIDADES_VEICULOS_MARCAS).</summary>
Public Class frm_Veiculos_Marca
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Marca As New TextBox With {.Name = "txt_Marca", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Public Sub New()
        MyBase.New("Marcas de Veículos", "TBL_ENTIDADES_VEICULOS_MARCAS", "CD_MARCA_VEICULO", "DS_MARCA_VEICULO")
        Campo("Marca", "DS_MARCA_VEICULO", txt_Marca)
    End Sub
End Class

''' <summary>The employees' work schedules (TBL_FUNCIONARIOS_EXPEDIENTE, keyed by ID).</summary>
Public Class frm_FuncionariosExpediente
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Expediente As New TextBox With {.Name = "txt_Expediente", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Public Sub New()
        MyBase.New("Expedientes dos Funcionários", "TBL_FUNCIONARIOS_EXPEDIENTE", "ID", "DS_FUNCIONARIOS_EXPEDIENTE")
        Campo("Expediente", "DS_FUNCIONARIOS_EXPEDIENTE", txt_Expediente)
    End Sub
End Class

''' <summary>
''' CFOP codes (TBL_CFOP): the nature of the operation, its short form and the codes used inside
''' and outside the state (as "5.102"/"6.102", the form the screens read them in). frm_PesqCFOP is
''' its search; the change log reads lbl_Cod.
''' </summary>
Public Class frm_CFOP
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Natureza_Operacao As New TextBox With {.Name = "txt_Natureza_Operacao", .Width = 450, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txt_Natureza_Resumida As New TextBox With {.Name = "txt_Natureza_Resumida", .Width = 250, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txt_CFOP_Dentro As New TextBox With {.Name = "txt_CFOP_Dentro", .Width = 80}
    Friend WithEvents txt_CFOP_Fora As New TextBox With {.Name = "txt_CFOP_Fora", .Width = 80}
    Public Sub New()
        MyBase.New("CFOP", "TBL_CFOP", "CD_CFOP", "DS_NATUREZA_OPERACAO")
        Campo("Natureza da Operação", "DS_NATUREZA_OPERACAO", txt_Natureza_Operacao)
        Campo("Natureza Resumida", "DS_NATUREZA_RESUMIDA", txt_Natureza_Resumida)
        Campo("CFOP Dentro do Estado", "DS_CFOP_DENTRO", txt_CFOP_Dentro)
        Campo("CFOP Fora do Estado", "DS_CFOP_FORA", txt_CFOP_Fora)
    End Sub
End Class
