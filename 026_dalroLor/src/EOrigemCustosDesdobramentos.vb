''' <summary>
''' Gives each origin a fixed integer code: Nenhum is 0, which is also the default of an unassigned
''' variable of this type, the rest run consecutively from 1 to 24, and LancamentosContabeis stands
''' apart at 99.
''' </summary>
Public Enum EOrigemCustosDesdobramentos
    Nenhum = 0
    NotasDeEntrada = 1
    NotasDeVenda = 2
    TitulosAPagar = 3
    TitulosAReceber = 4
    LancamentosDiarios = 5
    Transferencias = 6
    OutrasNotas = 7
    OrdemDeServico = 8
    Cte = 9
    BaixaTitulosAPagar = 10
    BaixaTitulosAReceber = 11
    Pdv = 12
    NotasDeEntradaItens = 13
    TitulosAPagarParcelas = 14
    TitulosAReceberParcelas = 15
    Requisicao = 16
    OrdemDeProducaoConsumo = 17

    OrdemDeServicoItens = 18
    OrdemDeCompra = 19
    OrdemDeCompraItens = 20
    ProjecaoFinanceira = 21

    VeiculosHorasTrabalhadas = 22


    NotasDeVendaServico = 23
    OutrasNotasItens = 24

    LancamentosContabeis = 99
End Enum
