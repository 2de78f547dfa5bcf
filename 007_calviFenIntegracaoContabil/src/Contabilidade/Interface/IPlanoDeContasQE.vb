' Describes an account of a chart of accounts: code, company, classification, description and
' abbreviation, level, nature, active and type flags, optional entity and tax number, audit users
' and dates, and display texts.
Imports calviFen.IntegracaoContabil.Contabilidade

Namespace Contabilidade.Interface
    Public Interface IPlanoDeContasQE

        Property Cd_Conta As Integer
        Property Cd_Empresa As Integer
        Property Cd_Usuario As Integer
        Property Cd_Usuarioat As Integer
        Property Ds_Conta As String
        Property Ds_Classificacao As String
        Property Ds_Abreviacao As Object
        Property Dt_Cadastro As Date
        Property Dt_Atualizacao As Date
        Property Nr_Nivel As Integer
        Property Nr_CpfCnpj As Object
        Property Nr_Natureza As Char
        Property X_Tipo As Boolean
        Property X_Ativo As Boolean
        Property X_Atributo As Object
        Property Cd_Entidade As Object
        Property Ds_Login As String
        Property Ds_LoginAt As String
        Property Ds_Empresa As String
        Property X_Tipo_Conta As String
        Property Ds_Tipo As String
        Property Ds_Ativo_Extenso As String
        Property dsContaVinculada As String

        ''' <summary>
        ''' Read-only classification as TipoPlanoDeConta, whose members Normal, Cliente and
        ''' Fornecedor are numbered 0, 1 and 2.
        ''' </summary>
        ReadOnly Property TipoDeConta As TipoPlanoDeConta

    End Interface
End Namespace
