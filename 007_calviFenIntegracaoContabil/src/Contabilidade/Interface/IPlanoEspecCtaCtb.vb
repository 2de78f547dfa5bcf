' Describes an account of a specific chart of accounts: company, account number, classification,
' description and nickname, balance nature and control, fixed-asset settings, charge type, rate
' and limit, adjustment and impairment markers. It also has a pair of Object-typed code and
' account properties for each of DRE, DRA, DOAR, DVA, DFCD, DFCI and DLPA.
Imports calviFen.IntegracaoContabil.Contabilidade

Namespace Contabilidade.Interface

    Public Interface IPlanoEspecCtaCtb

        Overloads Function ObterAbriviacaoConta(ByVal Conteudo As String) As String

        Property CodigoEmpresa As Integer
        Property ContaCTB As Long
        Property TipoConta As Byte
        Property ClassifConta As String
        Property DescrConta As String
        Property TipoContaCalc As Byte
        Property EmitirBalanco As Byte
        ''' <summary>
        ''' Read-only TipoDeEntidade, where Cliente is 1, Fornecedor -1 and Indefinida 0, so the
        ''' sign of the value separates clients from suppliers.
        ''' </summary>
        ReadOnly Property TipoDaEntidade() As TipoDeEntidade
        ReadOnly Property NaturSaldo() As Integer
        Property CtrlSaldo As Byte
        Property ContaImob As Byte
        ReadOnly Property NaturImob() As Integer
        Property TipoEncargo As Byte
        Property TaxaEncargo As Decimal
        Property LimiteEncargo As Decimal
        Property CodigoDRE As Object
        Property ContaDRE As Object
        Property CodigoDRA As Object
        Property ContaDRA As Object
        Property CodigoDOAR As Object
        Property CodigoDVA As Object
        Property ContaDVA As Object
        Property CodigoDFCD As Object
        Property ContaDFCD As Object
        Property ContaDOAR As Object
        Property ContaDFCI As Object
        Property CodigoDLPA As Object
        Property ContaDLPA As Object
        Property CodigoDFCI As Object
        Property ApelidoConta As String
        Property DatahoraCadast As Date
        Property CodigoPART As Object
        Property CodigoUsuario As Byte
        Property TipoControleContabil As String
        Property AjusteValorPresente As Byte
        Property TaxaPadraoAjuste As Object
        Property AjustePatrimonial As Byte
        Property Impairment As Byte

    End Interface

End Namespace
