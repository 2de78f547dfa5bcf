' The searches of the branches' settings screens (orders, pre-sales, requisitions...), over the
' shared search screen Pesquisa_Tabela: the view each settings screen loads its record from, by
' CD_CONFIGURACAO, listed with the branch's name; the screen loads the chosen Codigo_Pesquisado.

''' <summary>Settings of Pedidos (SEL_CONFIGURACOES_PEDIDOS).</summary>
Public Class frm_PesqPedidos_Configuracoes
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Configurações - Pedidos", "SEL_CONFIGURACOES_PEDIDOS", "CD_CONFIGURACAO", "DS_FILIAL", "Configuracao")
    End Sub
End Class

''' <summary>Settings of Pré-Venda (SEL_CONFIGURACOES_PDV_PRE_VENDA).</summary>
Public Class frm_PesqPreVenda_Configuracoes
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Configurações - Pré-Venda", "SEL_CONFIGURACOES_PDV_PRE_VENDA", "CD_CONFIGURACAO", "DS_FILIAL", "Configuracao")
    End Sub
End Class

''' <summary>Settings of Requisição (SEL_CONFIGURACOES_REQUISICAO).</summary>
Public Class frm_PesqRequisicao_Configuracoes
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Configurações - Requisição", "SEL_CONFIGURACOES_REQUISICAO", "CD_CONFIGURACAO", "DS_FILIAL", "Configuracao")
    End Sub
End Class

''' <summary>Settings of PDV (SEL_PDV_CONFIGURACOES).</summary>
Public Class frm_PesqPDV_Configuracoes
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Configurações - PDV", "SEL_PDV_CONFIGURACOES", "CD_CONFIGURACAO", "DS_FILIAL", "Configuracao")
    End Sub
End Class

''' <summary>Settings of Ordem de Serviço (SEL_CONFIGURACOES_ORDEM_SERVICO).</summary>
Public Class frm_PesqOrdem_Servico_Configuracoes
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Configurações - Ordem de Serviço", "SEL_CONFIGURACOES_ORDEM_SERVICO", "CD_CONFIGURACAO", "DS_FILIAL", "Configuracao")
    End Sub
End Class

''' <summary>Settings of Ordem de Produção (SEL_CONFIGURACOES_ORDEM_PRODUCAO).</summary>
Public Class frm_PesqOrdem_Producao_Configuracoes
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Configurações - Ordem de Produção", "SEL_CONFIGURACOES_ORDEM_PRODUCAO", "CD_CONFIGURACAO", "DS_FILIAL", "Configuracao")
    End Sub
End Class

''' <summary>Settings of Orçamentos (SEL_CONFIGURACOES_ORCAMENTOS).</summary>
Public Class frm_PesqOrcamentos_Configuracoes
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Configurações - Orçamentos", "SEL_CONFIGURACOES_ORCAMENTOS", "CD_CONFIGURACAO", "DS_FILIAL", "Configuracao")
    End Sub
End Class

''' <summary>Settings of Fracionamento (SEL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO).</summary>
Public Class frm_PesqFracionamento_Configuracoes
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Configurações - Fracionamento", "SEL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO", "CD_CONFIGURACAO", "DS_FILIAL", "Configuracao")
    End Sub
End Class
