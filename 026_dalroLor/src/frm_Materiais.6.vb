' Holds private helpers that the materials form uses around saving a material. One asks the user
' to confirm when the Mercos order configuration requires a smart code that is missing. Another
' maps, in both directions, between the TalroLix combo position and the value stored in the
' database. The last passes a replacement value to the material repository for technical-sheet
' entries. The helpers keep no state of their own; they read the form's smart-code text box and
' the company and branch codes in Variaveis, and call the form's _pedidoServico and
' _materialRepositorio.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels.Tabelas.Materiais
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Entradas
Imports Mivorio.Empresarial.Entities.NFe
Imports Mivorio.Empresarial.Entities.Saidas
Imports Mivorio.Empresarial.Entities.Servicos.NFSE
Imports Mivorio.Empresarial.Entities.Servicos.NFSE.NotaCarioca
Imports Mivorio.Empresarial.Entities.Servicos.NFSE.NotaFacil
Imports Mivorio.Empresarial.Entities.Servicos.NFSE.ThemaHml
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoBigData.Entities
Imports Mivorio.Empresarial.IntegracaoTalroLix.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoTalroLix.Model
Imports Mivorio.Empresarial.IntegracaoTalroLix.Model.Produtos
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.NotaFiscal
Imports Mivorio.Empresarial.TalsaRo.Business
Imports Mivorio.Empresarial.TalsaRo.Entities.NFe
Imports Mivorio.Empresarial.TalsaRo.Model.Produtos
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Prospecções
Imports Mivorio.Empresarial.Repositorio.Servicos.NFSE
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.MercosMobile

Partial Public Class frm_Materiais

    Inherits System.Windows.Forms.Form


#Region "Declarações"

#End Region


#Region "Métodos private"

    ''' <summary>
    ''' Returns True to allow saving. The user is asked only when a configuration exists, that
    ''' configuration requires integrating products by smart code, and the smart-code box is empty.
    ''' </summary>
    Private Function ValidarConfiguracoesIntegracaoMercos() As Boolean

        ' A lookup that returns Nothing means there is no configuration, so saving goes ahead
        ' without a prompt.
        Dim resultado = _pedidoServico.BuscarConfiguracaoPedido(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

        If resultado IsNot Nothing AndAlso resultado.IntegrarProdutoCodigoInteligente AndAlso String.IsNullOrEmpty(txt_NrCod_Inteligente.Text) Then

            ' The user's answer becomes the result: Yes allows the save and No returns False.
            Return MsgBox(
                $"ATENÇÃO!{vbNewLine}{vbNewLine}Empresa possui integração Mercos!{vbNewLine}Existe configuração de Código Inteligente para integração de Produtos Mercos!{vbNewLine}{vbNewLine}Deseja salvar mesmo assim?",
                vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes

        End If

        Return True

    End Function

    ''' <summary>
    ''' Por meio do item selecionado no combo click,
    ''' é feito a comparacao com o indice utilizado no banco,
    ''' pois o combo não possui indice db
    ''' </summary>
    ''' <param name="operacaoSalvar">Se os indices devem ser ajustados no momento do salvar</param>
    Private Function ControleIndicesTalroLix(selectedIndex As Integer, operacaoSalvar As Boolean) As Integer

        ' Saving turns combo positions into database values, for example position 2 becomes 5. The
        ' Else branch is the exact inverse, for example stored 7 becomes position 4.
        If operacaoSalvar Then
            Select Case selectedIndex
                Case 0
                    Return 0
                Case 1
                    Return 1
                Case 2
                    Return 5
                Case 3
                    Return 6
                Case 4
                    Return 7
            End Select
        Else
            ' Stored values 2 to 4 have no combo position. Any unmatched input in either branch
            ' leaves the function without a Return, so it yields Integer's default 0, the same as
            ' the first option.
            Select Case selectedIndex
                Case 0
                    Return 0
                Case 1
                    Return 1
                Case 5
                    Return 2
                Case 6
                    Return 3
                Case 7
                    Return 4
            End Select
        End If

    End Function

    ''' <summary>
    ''' Passes the value and material code straight to the repository, with no checks on either
    ''' argument here.
    ''' </summary>
    Private Sub AtualizarFichaTecnicaEntradas(valor As Decimal, codigoMaterial As Integer)

        _materialRepositorio.AtualizarValorReposicaoFichaTecnicaEntradas(valor, codigoMaterial)

    End Sub

#End Region


End Class
