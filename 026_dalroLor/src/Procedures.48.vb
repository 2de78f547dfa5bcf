' Provides small data holders and a check that turns a service response into on-screen feedback.
' IsSucessoRespostaServico passes to a shared private routine. On failure, that routine marks each
' error whose key is in the dictionary on its control through the main form's ErrorProvider. It
' then gathers the remaining messages into one message box. Both functions return the response's
' IsSucesso flag as it is.
Imports Mivorio.Empresarial.Entities.Empresa
Imports Mivorio.Empresarial.Entities.Usuario
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports System.Drawing.Printing
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Module Procedures

    ''' <summary>
    ''' Holds search-form context as plain strings in backing fields: form name, calling form,
    ''' filter text, company and branch.
    ''' </summary>
    Private Class FormularioPesquisa
        Private _nomeFormulario As String
        Private _nomeFormularioChamou As String
        Private _filtro As String
        Private _empresa As String
        Private _filial As String

        Public Property NomeFormulario As String
            Get
                Return _nomeFormulario
            End Get
            Set(value As String)
                _nomeFormulario = value
            End Set
        End Property

        Public Property NomeFormularioChamou As String
            Get
                Return _nomeFormularioChamou
            End Get
            Set(value As String)
                _nomeFormularioChamou = value
            End Set
        End Property

        Public Property Filtro As String
            Get
                Return _filtro
            End Get
            Set(value As String)
                _filtro = value
            End Set
        End Property

        Public Property Empresa As String
            Get
                Return _empresa
            End Get
            Set(value As String)
                _empresa = value
            End Set
        End Property

        Public Property Filial As String
            Get
                Return _filial
            End Get
            Set(value As String)
                _filial = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries a count and a total value for installments, with no logic of its own.
    ''' </summary>
    Private Class Parcela
        Public Property QuantidadeParcelasBaixadas As Integer

        Public Property ValorTotalParcelasBaixadas As Double
    End Class

    ''' <summary>
    ''' Per-product tax data whose rate fields are declared as String, so numeric initial values
    ''' like 0 are held as the text "0".
    ''' </summary>
    Public Class Impostos_Produtos_Pedido_FichaT
        Public Cod_Lancamento As String = ""
        Public Produto As String = ""
        Public Entidade As String = ""
        Public UF As String = ""
        Public Cod_CME As String = ""
        Public Ds_CME As String = ""
        Public Aliquota_ICMS As String = 0
        Public Al_PIS As String = 0
        Public Al_COFINS As String = 0
        Public Aliquota_ICMS_ST As String = 0
        Public Aliquota_Margem_ST As String = 0
        Public Pr_Reducao_ICMS As String = 0
        Public Pr_Reducao_ICMS_ST As String = ""
        Public Cod_Filial As String = ""
        ''' <summary>
        ''' AL_IPI is the only Decimal rate, and neither constructor sets it, so it starts at zero.
        ''' </summary>
        Public AL_IPI As Decimal


        Public Sub New()

        End Sub
        ''' <summary>
        ''' Copies the identifying fields and resets the CME and rate fields; Pr_Reducao_ICMS_ST
        ''' becomes "0" here instead of its "" field default.
        ''' </summary>
        Public Sub New(pCod_Lancamento As String, pProduto As String, pEntidade As String, pUF As String, pCod_Filial As String)
            Me.Cod_Lancamento = pCod_Lancamento
            Me.Produto = pProduto
            Me.Entidade = pEntidade
            Me.UF = pUF
            Me.Cod_CME = ""
            Me.Ds_CME = ""
            Me.Aliquota_ICMS = 0
            Me.Al_PIS = 0
            Me.Al_COFINS = 0
            Me.Aliquota_ICMS_ST = 0
            Me.Aliquota_Margem_ST = 0
            Me.Pr_Reducao_ICMS = 0
            Me.Pr_Reducao_ICMS_ST = 0
            Me.Cod_Filial = pCod_Filial
        End Sub

    End Class

#Region "Servicos Funções"
    ''' <summary>
    ''' Matches errors by property name and shows unmatched messages unless the caller passes False.
    ''' </summary>
    Public Function IsSucessoRespostaServico(resposta As ServicoResposta, dicionario As Dictionary(Of String, Control), Optional isExibirErrosNaoMapeados As Boolean = True) As Boolean
        Return IsSucessoRespostaServicoComum(resposta, dicionario, isExibirErrosNaoMapeados, True)
    End Function

    ''' <summary>
    ''' isNomePropriedade picks each error's lookup key: NomePropriedade when True,
    ''' IdentificacaoErro otherwise.
    ''' </summary>
    Private Function IsSucessoRespostaServicoComum(resposta As ServicoResposta, dicionario As Dictionary(Of String, Control), isExibirErrosNaoMapeados As Boolean, isNomePropriedade As Boolean) As Boolean
        If resposta.IsSucesso Then
            Return resposta.IsSucesso
        Else
            Dim errosNaoMapeados As New List(Of String)
            For Each erro As ServicoErro In resposta.Erros
                Dim chave As String = If(isNomePropriedade, erro.NomePropriedade, erro.IdentificacaoErro)
                ' Blank keys and keys missing from the dictionary go to the unmatched list, e.g.
                ' errors keyed "Nome" and "" with only "Nome" mapped give one control marker and a
                ' one-line box.
                If Not String.IsNullOrWhiteSpace(chave) AndAlso dicionario.ContainsKey(chave) Then
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, dicionario(chave), erro.MensagemErro, ErrorIconAlignment.MiddleLeft)
                Else
                    errosNaoMapeados.Add(erro.MensagemErro)
                End If
            Next
            ' Unmatched messages are joined by line breaks into one exclamation box; when the flag
            ' is False they are silently dropped.
            If errosNaoMapeados.Any() Then
                If isExibirErrosNaoMapeados Then
                    MsgBox(String.Join(vbCrLf, errosNaoMapeados), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If
            Return resposta.IsSucesso
        End If
    End Function

#End Region


End Module
