// Enums of the CT-e data classes, with the members the code names; each value is the code the
// CT-e 2.00 layout gives it, since the code hands (int)value to the layout enums.
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums
{
    /// <summary>CST do ICMS do CT-e.</summary>
    public enum CST
    {
        Normal = 0,
        TributacaoBCReduzida = 20,
        Isento = 40,
        NaoTributado = 41,
        Diferido = 51,
        CobradoAnteriormenteporST = 60,
        Outros = 90
    }
    /// <summary>tpCTe: 0 normal, 1 complemento de valores, 2 anulação, 3 substituto.</summary>
    public enum TipoCTE
    {
        Normal = 0
    }
    /// <summary>Tomador do serviço (toma): 0 remetente, 1 expedidor, 2 recebedor, 3 destinatário, 4 outros.</summary>
    public enum TipoTomador
    {
        Outros = 4
    }
    /// <summary>tpPer/tpHor da entrega: 0 sem data/hora, 1 na data, 2 até a data, 3 a partir da data, 4 no período.</summary>
    public enum TipoPeriodo
    {
        SemHoraData = 0,
        NaData = 1,
        AteaData = 2,
        ApartirData = 3,
        NoPeriodo = 4
    }
    /// <summary>Modelo da nota fiscal: 01 (1/1A e avulsa) ou 04 (produtor).</summary>
    public enum ModeloNF
    {
        Modelo1 = 1
    }
    /// <summary>tpEmis: 1 normal, 4 EPEC, 5 FS-DA, 7 SVC-RS, 8 SVC-SP.</summary>
    public enum TipoEmissao { }
    /// <summary>modal: 01 rodoviário, 02 aéreo, 03 aquaviário, 04 ferroviário, 05 dutoviário, 06 multimodal.</summary>
    public enum TipoModal { }
    /// <summary>tpServ: 0 normal, 1 subcontratação, 2 redespacho, 3 redespacho intermediário, 4 multimodal.</summary>
    public enum TipoServico { }
    /// <summary>tpProp do veículo: 0 próprio (P), 1 terceiro (T).</summary>
    public enum TipoPropriedade { }
    /// <summary>tpVeic: 0 tração, 1 reboque.</summary>
    public enum TipoVeiculo { }
    /// <summary>tpUnidTransp: 1 rodoviário tração, 2 rodoviário reboque, 3 navio, 4 balsa, 5 aeronave, 6 vagão, 7 outros.</summary>
    public enum TipoUnidadeTransporte { }
    /// <summary>tpUnidCarga: 1 container, 2 ULD, 3 pallet, 4 outros.</summary>
    public enum UnidadeCarga { }
    /// <summary>cUnid da quantidade de carga: 0 M3, 1 KG, 2 TON, 3 unidade, 4 litros, 5 MMBTU.</summary>
    public enum UnidadesCarga { }
    /// <summary>tpDoc de outros documentos: 0 declaração, 10 dutoviário, 99 outros.</summary>
    public enum DocumentoOriginario { }
    /// <summary>respSeg: 0 remetente, 1 expedidor, 2 recebedor, 3 destinatário, 4 emitente, 5 tomador.</summary>
    public enum ResponsavelSeguro { }
    /// <summary>tpDoc do documento anterior em papel: 07 ATRE, 08 DTA, 09 conhecimento aéreo internacional, 10 conhecimento - carta de porte internacional, 11 conhecimento avulso, 12 TIF, 13 BL.</summary>
    public enum TipoDocumentoTransporteAnterior { }
}
