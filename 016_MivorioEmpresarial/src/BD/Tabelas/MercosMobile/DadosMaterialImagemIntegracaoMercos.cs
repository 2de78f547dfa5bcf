/*
 * Query result for one image of an item: the item's code in the program and in the sales-force
 * service, the image as Base64 text or a URL, its image code and whether it is the main one.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Image of an integrated product not yet sent to the sales-force service.</summary>
    public class DadosMaterialImagemIntegracaoMercos
    {
        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("CD_MATERIAL_API")]
        public long? CodigoMaterialMercos { get; set; }

        [Column("DS_IMAGEM_BASE64")]
        public string ImagemBase64 { get; set; }

        [Column("CD_IMAGEM")]
        public int? CodigoImagem { get; set; }

        [Column("DS_URL_IMAGEM")]
        public string UrlImagem { get; set; }

        [Column("X_IMAGEM_PRINCIPAL")]
        public bool ImagemPrincipal { get; set; }
    }
}
