// Enums of the MDF-e 1.00 client, with the members the code names; the others are sent as (int) and
// carry the layout codes given in their summaries.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums
{
    /// <summary>Web services do MDF-e; o nome do membro é o nome do serviço (classe do WSDL).</summary>
    public enum TipoOperacaoMDFe
    {
        MDFeRecepcao,
        MDFeRetRecepcao,
        MDFeRecepcaoEvento,
        MDFeConsulta,
        MDFeStatusServico,
        MDFeConsNaoEnc,
    }

    /// <summary>Tipo do evento (tpEvento).</summary>
    public enum TipoEvento
    {
        Cancelamento = 110111,
        Encerramento = 110112,
        InclusaoCondutor = 110114,
    }

    /// <summary>tpEmit: 1 prestador de serviço de transporte, 2 transportador de carga própria.</summary>
    public enum TipoEmitente { }

    /// <summary>modal: 1 rodoviário, 2 aéreo, 3 aquaviário, 4 ferroviário.</summary>
    public enum ModalidadeTransporte { }

    /// <summary>tpEmis: 1 normal, 2 contingência.</summary>
    public enum TipoEmissao { }

    /// <summary>procEmi: 0 aplicativo do contribuinte, 3 aplicativo fornecido pelo fisco.</summary>
    public enum ProcessoEmissao { }

    /// <summary>tpUnidTransp: 1 rodoviário tração, 2 rodoviário reboque, 3 navio, 4 balsa, 5 aeronave, 6 vagão, 7 outros.</summary>
    public enum TipoUnidadeTransporte { }

    /// <summary>tpUnidCarga: 1 container, 2 ULD, 3 pallet, 4 outros.</summary>
    public enum TipoUnidadeCarga { }

    /// <summary>Unidade do peso bruto da carga (cUnid): 1 KG, 2 TON.</summary>
    public enum UnidadeMedida
    {
        KG = 1,
    }
}
