using System;
using System.IO;
using Mivorio.IntegracaoSyn.Api;
using Mivorio.IntegracaoSyn.Entidades;
using SynApi;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace MivorioIntegracaoSyn.Tests
{
    /// <summary>
    /// Runs the Syn stand-in on 127.0.0.1 and points ApiSyn and the local copies at it and at a
    /// temporary folder for the tests that share it.
    /// </summary>
    public sealed class SynFixture : IDisposable
    {
        public SynApiServer Servidor { get; } = new SynApiServer();

        public string Pasta { get; } = Path.Combine(Path.GetTempPath(), "syn-" + Guid.NewGuid().ToString("N"));

        public SynFixture()
        {
            Directory.CreateDirectory(Pasta);
        }

        /// <summary>Points the client settings at the stand-in again (a test may move them).</summary>
        public void Apontar()
        {
            ApiSyn.UrlBase = Servidor.BaseUrl + "api/v2";
            ApiBase.LocalArquivo = Pasta;
        }

        public static DadosErp DadosErp() => new DadosErp
        {
            CnpjCliente = "12345678000190",
            CnpjEscritorio = "11222333000144"
        };

        public void Dispose()
        {
            Servidor.Dispose();
            try { Directory.Delete(Pasta, true); } catch (Exception) { }
        }
    }

    [CollectionDefinition("Syn")]
    public class SynColecao : ICollectionFixture<SynFixture>
    {
    }
}
