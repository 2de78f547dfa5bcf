/*
 * Reads and writes the product data that the sales-force integration needs, all through the one
 * BancoContextoBase given to the constructor. Lookups by product, company and branch find a
 * product's links (MaterialIntegracaoApi), and the single-link lookups prefer the highest CoigoId.
 * Set-based reads pick the products to send, the products to deactivate, the links to mark
 * deleted, the images still to send and the ICMS-ST grid rows. Write methods pass an entity to the
 * context and return its int result. The four nature (CME) reads share one private helper that
 * runs raw SQL with named parameters.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;

namespace Mivorio.Empresarial.Repositorio.Estoque.Cadastros
{
    /// <summary>
    /// Products as the sales-force integration (034) reads them: the products of a branch to send, their
    /// links to the service (MaterialIntegracaoApi), categories, images, ICMS-ST settings and natures.
    /// </summary>
    public partial class BuscaMaterialServico
    {
        /// <summary>
        /// Kept for the object's life and not disposed here. The simulator and invoice-check
        /// lookups of this class query through it too.
        /// </summary>
        private readonly BancoContextoBase _contexto;

        public BuscaMaterialServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>Active products marked for the sales-force service; the branch is the one the run is for.</summary>
        public List<Material> BuscarTodosMateriaisIntegracaoMercos(int codigoFilial)
        {
            // Selects on the two flags alone, in the database, and orders by product code.
            return _contexto.GetTable<Material>().Where(x => x.Ativo && x.IntegracaoPedidoWeb).OrderBy(x => x.Codigo).ToList();
        }

        /// <summary>Products already sent from the branch that were since deactivated or unmarked.</summary>
        public List<Material> BuscarMateraisIntegradosInativos(int codigoFilial)
        {
            // A product qualifies when either flag is off and at least one active link exists for
            // the branch. The Any becomes a correlated EXISTS, so a product with several such
            // links appears once. Example: product 7, inactive, with an active link in branch 2 is
            // returned for branch 2 but not for branch 3.
            return (from m in _contexto.GetTable<Material>()
                    where (!m.Ativo || !m.IntegracaoPedidoWeb)
                          && _contexto.GetTable<MaterialIntegracaoApi>().Any(i => i.CodigoMaterial == m.Codigo && i.CodigoFilial == codigoFilial && i.Ativo)
                    orderby m.Codigo
                    select m).ToList();
        }

        /// <summary>Products whose link is still active but that no longer exist, to be marked deleted in the service.</summary>
        public List<DadosMaterialExcluirMercos> BuscarTodosMateriaisEmpresarialExcluirMercos(int codigoEmpresa, int codigoFilial)
        {
            // Loads the company's active links for the branch into memory first.
            var ligacoes = _contexto.GetTable<MaterialIntegracaoApi>().Where(i => i.CodigoEmpresa == codigoEmpresa && i.CodigoFilial == codigoFilial && i.Ativo).ToList();
            // Puts every existing product code in a set, so each link is checked in constant time.
            var existentes = new HashSet<int>(_contexto.GetTable<Material>().Select(m => m.Codigo));
            // Returns each link whose product code is not in the set. With no product row to read,
            // the name is filled with the code as text. Example: links to 10 and 11, with only
            // product 10 existing, yield one item with code 11 and name "11".
            return ligacoes.Where(i => !existentes.Contains(i.CodigoMaterial))
                           .Select(i => new DadosMaterialExcluirMercos { CodigoMaterial = i.CodigoMaterial, NomeProduto = i.CodigoMaterial.ToString() })
                           .ToList();
        }

        /// <summary>
        /// Returns every category link of the product, ordered by category code; the list is empty
        /// when the product has none.
        /// </summary>
        public List<MaterialCategoria> BuscarMaterialCategoriaId(int codigoMaterial)
        {
            return _contexto.GetTable<MaterialCategoria>().Where(x => x.CodigoMaterial == codigoMaterial).OrderBy(x => x.CodigoCategoria).ToList();
        }

        public MaterialIntegracaoApi BuscarMaterialIntegracaoApiCodigoMaterial(int codigoMaterial, int codigoEmpresa, int codigoFilial)
        {
            // Takes the first of the list below, which is the link with the highest CoigoId; null
            // when the product has no link in that company and branch.
            return BuscarMateriaisIntegracaoApiCodigoMaterial(codigoMaterial, codigoEmpresa, codigoFilial).FirstOrDefault();
        }

        public List<MaterialIntegracaoApi> BuscarMateriaisIntegracaoApiCodigoMaterial(int codigoMaterial, int codigoEmpresa, int codigoFilial)
        {
            // More than one link can exist for a product, company and branch, so they are returned
            // newest first by CoigoId.
            return _contexto.GetTable<MaterialIntegracaoApi>()
                            .Where(x => x.CodigoMaterial == codigoMaterial && x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial)
                            .OrderByDescending(x => x.CoigoId).ToList();
        }

        public MaterialIntegracaoApi BuscarMaterialIntegracaoApiFilial(int codigoMaterial, int codigoEmpresa, int codigoFilial)
        {
            // Calls BuscarMaterialIntegracaoApiCodigoMaterial with the same arguments and returns
            // its result.
            return BuscarMaterialIntegracaoApiCodigoMaterial(codigoMaterial, codigoEmpresa, codigoFilial);
        }

        public MaterialIntegracaoApi BuscarMaterialIntegracaoApiId(long codigoId)
        {
            return _contexto.GetTable<MaterialIntegracaoApi>().FirstOrDefault(x => x.CoigoId == codigoId);
        }

        /// <summary>The link of the product the service knows by the given id.</summary>
        public MaterialIntegracaoApi BuscarMaterialIntegracaoApiCodigoMaterialApi(long codigoMaterialApi, int codigoEmpresa, int codigoFilial)
        {
            // When several links carry the same service id, the one with the highest CoigoId wins;
            // null when none match.
            return _contexto.GetTable<MaterialIntegracaoApi>()
                            .Where(x => x.CodigoMaterialApi == codigoMaterialApi && x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial)
                            .OrderByDescending(x => x.CoigoId).FirstOrDefault();
        }

        public int InserirMaterialIntegracaoApi(MaterialIntegracaoApi materialIntegracaoApi)
        {
            // Returns whatever int the context's InserirOuAtualizarObjeto gives for the entity.
            return _contexto.InserirOuAtualizarObjeto(materialIntegracaoApi);
        }

        public int AtualizarMaterialIntegracaoApi(MaterialIntegracaoApi materialIntegracaoApi)
        {
            return _contexto.Atualizar(materialIntegracaoApi);
        }

        public int ExcluirMaterialIntegracaoApi(MaterialIntegracaoApi materialIntegracaoApi)
        {
            return _contexto.Deletar(materialIntegracaoApi);
        }

        public Material BuscarMaterial(int codigoMaterial)
        {
            return _contexto.GetTable<Material>().FirstOrDefault(x => x.Codigo == codigoMaterial);
        }

        public List<Material> BuscarMateriaisContidos(int[] codigosMateriais)
        {
            // Becomes an IN over the given codes. Codes with no product are simply absent, and no
            // order is imposed.
            return _contexto.GetTable<Material>().Where(x => codigosMateriais.Contains(x.Codigo)).ToList();
        }

        public int AtualizarMaterial(Material material)
        {
            return _contexto.Atualizar(material);
        }

        public NaturezaMaterial BuscarNatureza(int codigoNatureza)
        {
            return _contexto.GetTable<NaturezaMaterial>().FirstOrDefault(x => x.Codigo == codigoNatureza);
        }

        public MaterialEcommerceImagem BuscarMaterialEcommerceImagemId(int codigoImagem)
        {
            return _contexto.GetTable<MaterialEcommerceImagem>().FirstOrDefault(x => x.Codigo == codigoImagem);
        }

        public int AtualizarMaterialEcommmerceImagem(MaterialEcommerceImagem imagem)
        {
            return _contexto.Atualizar(imagem);
        }

        /// <summary>
        /// Images of the products sent from the branch that the service does not have yet: each image
        /// of TBL_MATERIAIS_ECOMMERCE_IMAGEM changed after its last sending.
        /// </summary>
        public List<DadosMaterialImagemIntegracaoMercos> BuscarTodosMateriaisIntregracaoApiImagem(int codigoEmpresa, int codigoFilial)
        {
            // Joins each image to every link of its product, so a product with two qualifying
            // links gives each image twice. Only active links with a service id qualify. An image
            // is pending when it was never sent (null date) or was changed after its last sending.
            return (from i in _contexto.GetTable<MaterialEcommerceImagem>()
                    join l in _contexto.GetTable<MaterialIntegracaoApi>() on i.CodigoMaterial equals l.CodigoMaterial
                    where l.CodigoEmpresa == codigoEmpresa && l.CodigoFilial == codigoFilial && l.Ativo && l.CodigoMaterialApi != null
                          && (i.DataIntegracaoMercosMobile == null || i.DataAtualizacao > i.DataIntegracaoMercosMobile)
                    orderby i.CodigoMaterial, i.CodigoItem
                    select new DadosMaterialImagemIntegracaoMercos
                    {
                        // CodigoMaterialMercos comes from the link and the rest from the image.
                        // Ordering by product, then item, keeps each product's images together.
                        CodigoMaterial = i.CodigoMaterial,
                        CodigoMaterialMercos = l.CodigoMaterialApi,
                        CodigoImagem = i.Codigo,
                        UrlImagem = i.Url,
                        ImagemPrincipal = i.ImagemPrincipal
                    }).ToList();
        }

        /// <summary>
        /// The ICMS-ST settings of the products sent from the branch: the items of each product's tax
        /// grid (TBL_GRADE_TRIBUTARIA_ITENS of TBL_MATERIAIS.CD_GRADE_TRIBUTARIA) for the branch, one per
        /// destination state and customer classification.
        /// </summary>
        public List<DadosIcmsStMercosMobile> BuscarTodosMaterialIcmsStIntegracaoApi(int codigoFilial)
        {
            // The inner joins drop any product with no active link in the branch, with no tax
            // grid, or whose grid has no items for the branch. The classification is a left join,
            // so DescricaoClassificacao is null for items without one. Each grid item gives one
            // row, and the three update dates come back alongside the rates.
            var sql = "SELECT M.CD_MATERIAL AS CodigoMaterial, CAST(M.CD_NCM AS VARCHAR(20)) AS CodigoNcm, E.DS_UF AS DescricaoEstado, C.DS_CLASSIFICACAO AS DescricaoClassificacao, " +
                      "M.CD_NATUREZA_ESTOQUE AS CodigoNaturezaEstoque, GI.NR_ALIQUOTA_ICMS AS AliquotaIcms, GI.NR_ALIQUOTA_ICMS_SUBSTITUTO AS AliquotaIcmsSt, " +
                      "GI.NR_MARGEM_SITUACAO_TRIBUTARIA AS ValorMva, GI.VL_PAUTA AS ValorPmc, GI.DS_TIPO_ST AS DescricaoTipoSt, M.DT_ATUALIZACAO AS DataAtualizacaoMaterial, " +
                      "G.DT_ATUALIZACAO AS DataAtualizacaoGrade, GI.DT_ATUALIZACAO AS DataAtualizacaoGradeItem " +
                      "FROM TBL_MATERIAIS M " +
                      "INNER JOIN TBL_MATERIAIS_INTEGRACOES_API I ON I.CD_MATERIAL = M.CD_MATERIAL AND I.X_ATIVO = @ativo AND I.CD_FILIAL = @filial " +
                      "INNER JOIN TBL_GRADE_TRIBUTARIA G ON G.CD_GRADE = M.CD_GRADE_TRIBUTARIA " +
                      "INNER JOIN TBL_GRADE_TRIBUTARIA_ITENS GI ON GI.CD_GRADE = G.CD_GRADE AND GI.CD_FILIAL = @filial " +
                      "INNER JOIN TBL_ENDERECO_ESTADOS E ON E.CD_ESTADO = GI.CD_ESTADO " +
                      "LEFT JOIN TBL_ENTIDADES_CLASSIFICACAO C ON C.CD_CLASSIFICACAO = GI.CD_CLASSIFICACAO";
            // @ativo is bound to true for I.X_ATIVO. The one @filial value filters both the link
            // and the grid item.
            return _contexto.Consultar<DadosIcmsStMercosMobile>(sql, new DataParameter("ativo", true), new DataParameter("filial", codigoFilial)).ToList();
        }

        public MaterialIcmsStIntegracaoApi BuscarMaterialIcmsStIntegracaoApi(string estado, string codigoNcm, int codigoFilial, string classificacao)
        {
            // Matches a row on state, NCM, branch and classification together; null when no row
            // matches.
            return _contexto.GetTable<MaterialIcmsStIntegracaoApi>()
                            .FirstOrDefault(x => x.DescricaoEstado == estado && x.CodigoNcm == codigoNcm && x.CodigoFilial == codigoFilial && x.DescricaoClassificacao == classificacao);
        }

        public int InserirMaterialIcmsStIntegracaoApi(MaterialIcmsStIntegracaoApi item)
        {
            return _contexto.InserirOuAtualizarObjeto(item);
        }

        public int DeletarMaterialIcmsStIntegracaoApi(MaterialIcmsStIntegracaoApi item)
        {
            return _contexto.Deletar(item);
        }

        /// <summary>The product's natures for the company (TBL_MATERIAIS_CME_EMPRESA).</summary>
        public DadosCmeMaterial BuscarDadosMateriaisCmeEmpresa(int codigoMaterial, int codigoEmpresa)
        {
            // The only nature read that passes a company, which fills @empresa.
            return BuscarCme("SELECT CD_CME_DUF AS CodigoCmeDuf, DS_CME_DUF AS DescricaoCmeDuf, CD_CME_FUF AS CodigoCmeFuf, DS_CME_FUF AS DescricaoCmeFuf FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = @codigo AND CD_EMPRESA = @empresa",
                codigoMaterial, codigoEmpresa);
        }

        /// <summary>The product's own natures (TBL_MATERIAIS).</summary>
        public DadosCmeMaterial BuscarDadosMateriais(int codigoMaterial)
        {
            return BuscarCme("SELECT CD_CME_DUF AS CodigoCmeDuf, DS_CME_DUF AS DescricaoCmeDuf, CD_CME_FUF AS CodigoCmeFuf, DS_CME_FUF AS DescricaoCmeFuf FROM TBL_MATERIAIS WHERE CD_MATERIAL = @codigo", codigoMaterial);
        }

        /// <summary>The natures of the product's subgroup (TBL_MATERIAIS_SUBGRUPO).</summary>
        public DadosCmeMaterial BuscarDadosMaterialSubgrupo(int codigoSubgrupo)
        {
            return BuscarCme("SELECT CD_CME_DUF AS CodigoCmeDuf, DS_CME_DUF AS DescricaoCmeDuf, CD_CME_FUF AS CodigoCmeFuf, DS_CME_FUF AS DescricaoCmeFuf FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = @codigo", codigoSubgrupo);
        }

        /// <summary>The branch's default natures (TBL_EMPRESAS_FILIAIS).</summary>
        public DadosCmeMaterial BuscarDadosEmpresaFiliais(int codigoFilial)
        {
            return BuscarCme("SELECT CD_CME_DUF AS CodigoCmeDuf, DS_CME_DUF AS DescricaoCmeDuf, CD_CME_FUF AS CodigoCmeFuf, DS_CME_FUF AS DescricaoCmeFuf FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = @codigo", codigoFilial);
        }

        private DadosCmeMaterial BuscarCme(string sql, int codigo, int? empresa = null)
        {
            var parametros = new List<DataParameter> { new DataParameter("codigo", codigo) };
            if (empresa.HasValue)
                parametros.Add(new DataParameter("empresa", empresa.Value));
            return _contexto.Consultar<DadosCmeMaterial>(sql, parametros.ToArray()).FirstOrDefault();
        }
    }
}
