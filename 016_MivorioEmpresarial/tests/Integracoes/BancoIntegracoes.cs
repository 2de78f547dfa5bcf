/*
 * Lays down the rows the integration tests share. It runs the schema script, then inserts one
 * company's NFS-e settings, branch, customer, two service materials, a tax nature and an invoice
 * with two service items. The constants let the tests find those rows and check what the services
 * send. Executar runs one more statement on its own short-lived context.
 */
using System;
using System.IO;
using Mivorio.Empresarial.BD;

namespace MivorioEmpresarial.Tests.Integracoes
{
    /// <summary>
    /// The rows the integration services work on, in the test database's schema (Integracoes/integracoes.sql
    /// makes the tables and clears the rows of earlier runs): company 91, branch 1, its NFS-e settings, a
    /// customer, a service material and an invoice with two services.
    /// </summary>
    public static class BancoIntegracoes
    {
        public const int Empresa = 91;
        public const int Filial = 1;
        public const int Cliente = 9101;
        public const int Nota = 9101;
        public const string CnpjFilial = "12345678000195";
        public const string CnpjCliente = "98765432000110";
        public const int IbgeFilial = 4205407;

        /// <summary>
        /// A null tokenTransmissao becomes SQL NULL, and any other value is written as a quoted
        /// literal; utilizaApi goes into CD_UTILIZA_API and defaults to 3.
        /// </summary>
        public static void Preparar(string tokenTransmissao = null, int utilizaApi = 3)
        {
            using (var contexto = new BancoContexto())
            {
                // The script is read from the test run's base directory, so it has to sit next to
                // the test assembly.
                contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Integracoes", "integracoes.sql")));
                // The two service items come to 2 × 50 = 100 and 1 × 50 = 50, with ISS of 5 and
                // 2.5 at a 5% rate. Their 150 total is what the XML test expects, and both items
                // point at tax nature 9101.
                contexto.ExecutarComando($@"
INSERT INTO TBL_NFSE_CONFIGURACOES (CD_EMPRESA, CD_FILIAL, CD_UTILIZA_API, NR_AMBIENTE, DS_TOKEN_TRANSMISSAO, NR_VERSAO_SOFTWARE_NFSE)
    VALUES ({Empresa}, {Filial}, {utilizaApi}, 2, {(tokenTransmissao == null ? "NULL" : "'" + tokenTransmissao + "'")}, NULL);
INSERT INTO SEL_EMPRESAS_FILIAIS (CD_EMPRESA, CD_FILIAL, DS_FILIAL, NR_CPFCNPJ, CD_RAIS_FILIAL)
    VALUES ({Empresa}, {Filial}, 'Matriz Servicos', '12.345.678/0001-95', {IbgeFilial});
INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, DS_NOME, NR_CPFCNPJ, DS_EMAIL, DS_ENDERECO, DS_LOGRADOURO, NR_ENDERECO, DS_BAIRRO, DS_CEP, NR_DDD, DS_TELEFONE)
    VALUES ({Cliente}, 'Cliente Tomador Ltda', '98.765.432/0001-10', 'fiscal@tomador.test', 'das Flores', 'Rua', 120, 'Centro', '88010-000', '48', '3222-1000');
INSERT INTO TBL_MATERIAIS (CD_MATERIAL, DS_DESCRICAO) VALUES (9101, 'Consultoria em sistemas'), (9102, 'Suporte tecnico');
INSERT INTO TBL_NATUREZA_ESTOQUE (CD_NATUREZA, CD_SITUACAO_TRIBUTARIA_ISS) VALUES (9101, 1);
INSERT INTO TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, NR_DOCUMENTO, CD_SERIE_NOTA, DT_EMISSAO) VALUES ({Nota}, {Empresa}, {Filial}, {Cliente}, '57', '1', '2026-12-14 10:00');
INSERT INTO TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO, CD_ITEM, CD_SERVICO, CD_CME, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_ALIQUOTA_ISS, VL_BASE_CALCULO_ISS, VL_ISS)
    VALUES ({Nota}, 1, 9101, 9101, 2, 50, 100, 5, 100, 5), ({Nota}, 2, 9102, 9101, 1, 50, 50, 5, 50, 2.5);");
            }
        }

        public static void Executar(string comando)
        {
            using (var contexto = new BancoContexto())
                contexto.ExecutarComando(comando);
        }
    }
}
