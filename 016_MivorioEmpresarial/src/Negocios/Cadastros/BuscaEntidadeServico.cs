/*
 * Looks up registrations through one shared context, either with LINQ queries on mapped tables
 * (GetTable) or with raw SQL through Consultar. Most lookups use FirstOrDefault and give null when
 * nothing matches. The data for the sales-force service is built in one place:
 * ConsultaEntidadesApi runs a single joined SQL query, turns each row into an EntidadeApi, and the
 * three public API methods then filter that list in memory. Two writes have their own rules:
 * InserirEntidade gives a new registration the next code, and AtualizaEnderecoEntrega first looks
 * up the stored address it replaces.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Faturamento;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.Utilitarios;

namespace Mivorio.Empresarial.Negocios.Cadastros
{
    /// <summary>
    /// Registrations (TBL_ENTIDADES: customers, carriers, salespeople, branches) with their cities,
    /// delivery addresses, contacts, credit and links to the sales-force service.
    /// </summary>
    public partial class BuscaEntidadeServico
    {
        /// <summary>
        /// Set once by the constructor; every query in both parts of this partial class goes
        /// through it.
        /// </summary>
        private readonly BancoContextoBase _contexto;

        public BuscaEntidadeServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public Entidade BuscarEntidade(int codigoEntidade)
        {
            return _contexto.GetTable<Entidade>().FirstOrDefault(x => x.Codigo == codigoEntidade);
        }

        /// <summary>
        /// The query is returned without running, so filters a caller adds are sent to the database
        /// as part of the SQL when the result is enumerated.
        /// </summary>
        public IQueryable<Entidade> BuscarTodasEntidades()
        {
            return _contexto.GetTable<Entidade>();
        }

        /// <summary>The registration with the CPF/CNPJ, formatted or not.</summary>
        public Entidade BuscarEntidadePorCpfCnpj(string cpfCnpj)
        {
            // When nothing is left after the formatting is taken off, the method returns null and
            // sends no query.
            var numero = UtilitarioTexto.RemoverFormatacaoCnpjCpf(cpfCnpj);
            if (string.IsNullOrEmpty(numero))
                return null;
            // A row matches on the stored digits-only number or on the formatted text exactly as
            // given, so "12.345.678/0001-90" is compared as "12345678000190" to the first column
            // and as typed to the second; when several rows match, the lowest code wins.
            return _contexto.GetTable<Entidade>().Where(x => x.NumeroCPFCNPJSemFormatacao == numero || x.NumeroCPFCNPJ == cpfCnpj).OrderBy(x => x.Codigo).FirstOrDefault();
        }

        /// <summary>Inserts the registration under the next free code; returns that code.</summary>
        public int InserirEntidade(Entidade entidade)
        {
            // A new code is worked out only when the caller left it at zero or below; a positive
            // code is kept. Max over a nullable int gives null on an empty table, so the first
            // code is 1; with a highest code of 57 the new one is 58.
            if (entidade.Codigo <= 0)
                entidade.Codigo = (_contexto.GetTable<Entidade>().Max(x => (int?)x.Codigo) ?? 0) + 1;
            _contexto.Inserir(entidade);
            // Returns the code that was used, not the result of Inserir.
            return entidade.Codigo;
        }

        /// <summary>The registration of the branch.</summary>
        public Entidade BuscarEntidadeFilial(int codigoFilial, int codigoEmpresa)
        {
            // The branch must match on both its own code and its company's code; the registration
            // is found through the branch's CodigoEntidade.
            return (from f in _contexto.GetTable<Filial>()
                    join e in _contexto.GetTable<Entidade>() on f.CodigoEntidade equals e.Codigo
                    where f.Codigo == codigoFilial && f.CodigoEmpresa == codigoEmpresa
                    select e).FirstOrDefault();
        }

        /// <summary>The first salesperson linked to the registration (TBL_ENTIDADES_VENDEDORES_COMISSOES), or null.</summary>
        public Entidade BuscarEntidadeVendedor(int codigoEntidade)
        {
            // Consultar<int> with FirstOrDefault gives 0 when the registration has no salesperson;
            // otherwise it gives the lowest salesperson code.
            var codigoVendedor = _contexto.Consultar<int>("SELECT CD_VENDEDOR FROM TBL_ENTIDADES_VENDEDORES_COMISSOES WHERE CD_ENTIDADE = @entidade ORDER BY CD_VENDEDOR",
                new DataParameter("entidade", codigoEntidade)).FirstOrDefault();
            // A code of 0 means no salesperson was found, so the method returns null and does not
            // look up a registration.
            return codigoVendedor > 0 ? BuscarEntidade(codigoVendedor) : null;
        }

        public Cidade BuscarCidadeEntidade(int codigoCidade)
        {
            return _contexto.GetTable<Cidade>().FirstOrDefault(x => x.Codigo == codigoCidade);
        }

        /// <summary>The state of the city.</summary>
        public Estado BuscarEstadoPorCodigoCidade(int codigoCidade)
        {
            // This is an inner join, so a city whose state code matches no state gives null, the
            // same as a city that does not exist.
            return (from c in _contexto.GetTable<Cidade>()
                    join e in _contexto.GetTable<Estado>() on c.CodigoEstado equals e.Codigo
                    where c.Codigo == codigoCidade
                    select e).FirstOrDefault();
        }

        /// <summary>The city of the registration.</summary>
        public Cidade BuscarEntidadeCidade(int codigoEntidade)
        {
            // Null when the registration does not exist and also when its city code matches no
            // city.
            return (from e in _contexto.GetTable<Entidade>()
                    join c in _contexto.GetTable<Cidade>() on e.CodigoCidade equals c.Codigo
                    where e.Codigo == codigoEntidade
                    select c).FirstOrDefault();
        }

        /// <summary>The city of the name, compared without accents and case.</summary>
        public Cidade BuscarCidadeEntidadeNome(string nomeCidade)
        {
            // Null or blank input returns here, before Substring, which would throw on an empty
            // string.
            if (string.IsNullOrWhiteSpace(nomeCidade))
                return null;
            var nome = UtilitarioTexto.RemoverAcentos(nomeCidade).Trim().ToUpperInvariant();
            // The database is only asked for names that start with the first letter of the
            // normalized name. The full comparison, without accents, case or outer spaces, runs in
            // memory after ToList, because RemoverAcentos is a .NET method.
            var primeira = nome.Substring(0, 1);
            // There is no ordering, so when two cities have the same normalized name, the one
            // returned depends on the order the database gives back.
            return _contexto.GetTable<Cidade>().Where(x => x.Nome.ToUpper().StartsWith(primeira)).ToList()
                            .FirstOrDefault(x => UtilitarioTexto.RemoverAcentos(x.Nome ?? "").Trim().ToUpperInvariant() == nome);
        }

        public List<EnderecoEntrega> BuscarTodosEnderecoEntregasEntidade(int codigoEntidade)
        {
            return _contexto.GetTable<EnderecoEntrega>().Where(x => x.CodigoEntidade == codigoEntidade).OrderBy(x => x.CodigoItem).ToList();
        }

        public int InserirEnderecoEntrega(EnderecoEntrega endereco)
        {
            return _contexto.Inserir(endereco);
        }

        /// <summary>Updates the registration's delivery address with the same number and CEP.</summary>
        public int AtualizaEnderecoEntrega(EnderecoEntrega endereco)
        {
            // Reads all the registration's addresses and picks, in memory, the one with the same
            // delivery number, CEP and letter.
            var existente = BuscarTodosEnderecoEntregasEntidade(endereco.CodigoEntidade)
                .FirstOrDefault(x => x.NumeroEntrega == endereco.NumeroEntrega && x.Cep == endereco.Cep && x.Letra == endereco.Letra);
            // When no stored address matches, nothing is written and the result is 0.
            if (existente == null)
                return 0;
            // Copies the stored row's item code, creation date and user into the incoming object,
            // so those values are written back as stored and not as the caller set them.
            endereco.CodigoItem = existente.CodigoItem;
            endereco.DataCadastro = existente.DataCadastro;
            endereco.CodigoUsuario = existente.CodigoUsuario;
            return _contexto.Atualizar(endereco);
        }

        /// <summary>The contacts of the registration (TBL_ENTIDADES_CONTATOS).</summary>
        public IEnumerable<DadosContatoEntidade> BuscarTodasEntidadesContato(int codigoEntidade)
        {
            // The column aliases match the property names of DadosContatoEntidade. ToList runs the
            // query here, before the method returns.
            return _contexto.Consultar<DadosContatoEntidade>("SELECT DS_CONTATO AS Descricao, DS_EMAIL AS Email, NR_TELEFONE AS Telefone FROM TBL_ENTIDADES_CONTATOS WHERE CD_ENTIDADE = @entidade ORDER BY CD_CONTATO",
                new DataParameter("entidade", codigoEntidade)).ToList();
        }

        /// <summary>The customer's credit limit (TBL_ENTIDADES_LIMITE_CREDITO), or null when it has none.</summary>
        public DadosValorMercos BuscarAnaliseCreditoEntidade(int codigoEntidade)
        {
            // With several limit rows, ORDER BY CD_ITEM DESC makes FirstOrDefault take the one
            // with the highest item code.
            return _contexto.Consultar<DadosValorMercos>("SELECT VL_LIMITE AS ValorLimite FROM TBL_ENTIDADES_LIMITE_CREDITO WHERE CD_ENTIDADE = @entidade ORDER BY CD_ITEM DESC",
                new DataParameter("entidade", codigoEntidade)).FirstOrDefault();
        }

        public EntidadeIntegracaoApi BuscarEntidadeIntegracaoApi(int codigoEntidade, int codigoEmpresa, int codigoFilial)
        {
            return _contexto.GetTable<EntidadeIntegracaoApi>()
                            .FirstOrDefault(x => x.CodigoEntidade == codigoEntidade && x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial);
        }

        /// <summary>The registration linked to the customer the service knows by the given id.</summary>
        public Entidade BuscarEntidadeEntidadeIntegracaoApi(long codigoEntidadeApi, int codigoEmpresa, int codigoFilial)
        {
            return (from i in _contexto.GetTable<EntidadeIntegracaoApi>()
                    join e in _contexto.GetTable<Entidade>() on i.CodigoEntidade equals e.Codigo
                    where i.CodigoEntidadeApi == codigoEntidadeApi && i.CodigoEmpresa == codigoEmpresa && i.CodigoFilial == codigoFilial
                    select e).FirstOrDefault();
        }

        public int InserirEntidadeIntegracaoApi(EntidadeIntegracaoApi entidade)
        {
            return _contexto.InserirOuAtualizarObjeto(entidade);
        }

        /// <summary>The customers of the branch linked to the service.</summary>
        public List<EntidadeIntegracaoApi> BuscarEntidadesIntegradasApiMercos(int codigoFilial, int codigoEmpresa)
        {
            // Links marked excluded are left out.
            return _contexto.GetTable<EntidadeIntegracaoApi>().Where(x => x.CodigoFilial == codigoFilial && x.CodigoEmpresa == codigoEmpresa && !x.Excluido).ToList();
        }

        /// <summary>The linked customers of the branch that have price lists (TBL_ENTIDADES_TABELA_PRECOS).</summary>
        public List<EntidadeIntegracaoApi> BuscarEntidadesIntegradasApiMercosComTabelaPreco(int codigoFilial, int codigoEmpresa)
        {
            // One query collects every registration that has a price list, from all branches. The
            // branch's links are then kept only when their registration is in that set; for
            // example, links for 5, 8 and 9 with price lists for 8 and 12 give only 8.
            var comTabela = new HashSet<int>(_contexto.Consultar<int>("SELECT DISTINCT CD_ENTIDADE FROM TBL_ENTIDADES_TABELA_PRECOS"));
            return BuscarEntidadesIntegradasApiMercos(codigoFilial, codigoEmpresa).Where(x => comTabela.Contains(x.CodigoEntidade)).ToList();
        }

        public ClienteSegmentoIntegracaoApi BuscarClienteSegmentoIntegracaoApi(int codigoEmpresa, int codigoFilial, int codigoGrupo)
        {
            return _contexto.GetTable<ClienteSegmentoIntegracaoApi>()
                            .FirstOrDefault(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial && x.CodigoGrupoEntidade == codigoGrupo);
        }

        /// <summary>The carrier link of the branch the service knows by the given id.</summary>
        public EntidadeTransportadoraApi BuscarEntidadeTransportadoraApi(long codigoTransportadoraApi, int codigoEmpresa, int codigoFilial)
        {
            return _contexto.GetTable<EntidadeTransportadoraApi>()
                            .FirstOrDefault(x => x.CodigoTransportadoraApi == codigoTransportadoraApi && x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial);
        }

        /// <summary>The sent payment terms the customer may use (TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS).</summary>
        public IEnumerable<FormaPagamentoIntegracaoApi> BuscarFormasPagamentoApiVinculadasEntidade(long codigoEntidadeApi, long codigoEntidade)
        {
            // codigoEntidade is cast to int for the parameter, so it must fit in an int.
            var formas = _contexto.Consultar<int>("SELECT CD_FORMA_PAGAMENTO FROM TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS WHERE CD_ENTIDADE = @entidade",
                new DataParameter("entidade", (int)codigoEntidade)).ToList();
            // Only payment terms that have a service code and are not excluded are kept. When the
            // registration has no authorized terms, the list is empty and so is the result.
            return _contexto.GetTable<FormaPagamentoIntegracaoApi>()
                            .Where(x => formas.Contains(x.CodigoFormaPagamento) && x.CodigoFormaPagamentoApi != null && !x.Excluido).ToList();
        }

        /// <summary>The registration as the service takes it.</summary>
        public EntidadeApi BuscarEntidadeIntegrarApi(int codigoEntidade)
        {
            // Passing null sends branch 0 to the query. All registrations are loaded, and the one
            // wanted is picked in memory.
            return ConsultaEntidadesApi(null).Where(x => x.Codigo == codigoEntidade).Select(x => x.Entidade).FirstOrDefault();
        }

        /// <summary>The customers to send from the branch; inactive ones (marked excluded) when incluirInativos is set.</summary>
        public List<EntidadeApi> BuscarTodasEntidadesApi(int codigoFilial, DateTime dataInicial, bool incluirInativos)
        {
            // Customers are chosen by the row's Cliente flag, which is carried in the tuple
            // because EntidadeApi does not keep it. An inactive row is one whose Excluido is set,
            // which comes from X_ATIVO being false.
            return ConsultaEntidadesApi(codigoFilial).Where(x => x.Cliente && (incluirInativos || !x.Entidade.Excluido)).Select(x => x.Entidade).ToList();
        }

        /// <summary>The carriers to send from the branch; inactive ones (marked excluded) when incluirInativos is set.</summary>
        public List<EntidadeApi> BuscarTodasEntidadesTransportadorasApi(int codigoFilial, DateTime dataInicial, bool incluirInativos)
        {
            // Carriers are chosen by the Transportador flag alone; the customer flag plays no part
            // here.
            return ConsultaEntidadesApi(codigoFilial).Where(x => x.Entidade.Transportador && (incluirInativos || !x.Entidade.Excluido)).Select(x => x.Entidade).ToList();
        }

        private List<(int Codigo, bool Cliente, EntidadeApi Entidade)> ConsultaEntidadesApi(int? codigoFilial)
        {
            // All joins are LEFT JOINs, so every registration appears even when it has no city,
            // classification, segment or link. The branch parameter limits only which segment and
            // link rows are joined, not which registrations come back. COALESCE turns a null
            // branch into 0, and the address number is cast to text.
            var sql = "SELECT E.CD_ENTIDADE AS Codigo, COALESCE(E.CD_FILIAL, 0) AS CodigoFilial, I.CD_ENTIDADE_API AS CodigoIntegracaoMercos, E.DS_NOME AS RazaoSocial, " +
                      "E.DS_NOME_FANTASIA AS NomeFantasia, E.NR_CPFCNPJ AS Cnpj, E.DS_INSCRICAO_ESTADUAL AS InscricaoEstadual, E.DS_SUFRAMA AS Suframa, E.DS_ENDERECO AS Rua, " +
                      "CAST(E.NR_ENDERECO AS VARCHAR(20)) AS Numero, E.DS_COMPLEMENTO AS Complemento, E.DS_CEP AS Cep, CL.DS_CLASSIFICACAO AS NomeExcecaoFiscal, E.DS_BAIRRO AS Bairro, " +
                      "C.DS_CIDADE AS Cidade, C.DS_UF AS Estado, E.DS_OBSERVACAO AS Observacao, E.DS_EMAIL AS Email, E.DS_TELEFONE AS Telefone, E.X_ATIVO AS Ativo, " +
                      "S.CD_SEGMENTO_API AS SegmentoId, E.X_BLOQUEADO AS Bloqueado, E.X_TRANSPORTADOR AS Transportador, E.X_CLIENTE AS Cliente, E.DT_ATUALIZACAO AS UltimaAlteracao " +
                      "FROM TBL_ENTIDADES E " +
                      "LEFT JOIN TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE " +
                      "LEFT JOIN TBL_ENTIDADES_CLASSIFICACAO CL ON CL.CD_CLASSIFICACAO = E.CD_CLASSIFICACAO " +
                      "LEFT JOIN TBL_ENTIDADES_GRUPO_INTEGRACOES_API S ON S.CD_GRUPO = E.CD_GRUPO AND S.CD_FILIAL = @filial AND S.X_EXCLUIDO = @nao " +
                      "LEFT JOIN TBL_ENTIDADES_INTEGRACOES_API I ON I.CD_ENTIDADE = E.CD_ENTIDADE AND I.CD_FILIAL = @filial " +
                      "ORDER BY E.CD_ENTIDADE";
            // A null branch is sent as 0.
            var linhas = _contexto.Consultar<LinhaEntidadeApi>(sql, new DataParameter("filial", codigoFilial ?? 0), new DataParameter("nao", false)).ToList();
            // Tipo is "J" when the CPF/CNPJ has more than 11 digits, else "F": "123.456.789-09"
            // gives 11 digits and so "F". Cnpj is stored without formatting, Excluido is the
            // opposite of Ativo, and a null last change becomes DateTime.MinValue.
            return linhas.Select(x => (x.Codigo, x.Cliente, new EntidadeApi
            {
                Codigo = x.Codigo,
                CodigoFilial = x.CodigoFilial,
                CodigoIntegracaoMercos = x.CodigoIntegracaoMercos,
                RazaoSocial = x.RazaoSocial,
                NomeFantasia = x.NomeFantasia,
                Tipo = UtilitarioTexto.RemoverFormatacaoCnpjCpf(x.Cnpj).Length > 11 ? "J" : "F",
                Cnpj = UtilitarioTexto.RemoverFormatacaoCnpjCpf(x.Cnpj),
                InscricaoEstadual = x.InscricaoEstadual,
                Suframa = x.Suframa,
                Rua = x.Rua,
                Numero = x.Numero,
                Complemento = x.Complemento,
                Cep = x.Cep,
                NomeExcecaoFiscal = x.NomeExcecaoFiscal,
                Bairro = x.Bairro,
                Cidade = x.Cidade,
                Estado = x.Estado,
                Observacao = x.Observacao,
                Email = x.Email,
                Telefone = x.Telefone,
                Excluido = !x.Ativo,
                SegmentoId = x.SegmentoId,
                Bloqueado = x.Bloqueado,
                Transportador = x.Transportador,
                UltimaAlteracao = x.UltimaAlteracao ?? DateTime.MinValue
            })).ToList();
        }

        /// <summary>
        /// Holds one row of the SQL in ConsultaEntidadesApi; each property is filled from the
        /// column alias with the same name.
        /// </summary>
        private class LinhaEntidadeApi
        {
            public int Codigo { get; set; }
            public int CodigoFilial { get; set; }
            /// <summary>
            /// Null when the registration has no link for the branch that was queried.
            /// </summary>
            public long? CodigoIntegracaoMercos { get; set; }
            public string RazaoSocial { get; set; }
            public string NomeFantasia { get; set; }
            public string Cnpj { get; set; }
            public string InscricaoEstadual { get; set; }
            public string Suframa { get; set; }
            public string Rua { get; set; }
            public string Numero { get; set; }
            public string Complemento { get; set; }
            public string Cep { get; set; }
            public string NomeExcecaoFiscal { get; set; }
            public string Bairro { get; set; }
            public string Cidade { get; set; }
            public string Estado { get; set; }
            public string Observacao { get; set; }
            public string Email { get; set; }
            public string Telefone { get; set; }
            public bool Ativo { get; set; }
            /// <summary>
            /// Null when the registration's group has no segment for the branch, or only an
            /// excluded one.
            /// </summary>
            public long? SegmentoId { get; set; }
            public bool Bloqueado { get; set; }
            public bool Transportador { get; set; }
            public bool Cliente { get; set; }
            public DateTime? UltimaAlteracao { get; set; }
        }
    }
}
