/*
 * Tests for the VelmeZaLoad portal client against an in-process VelmeZaApiServer. xUnit creates a
 * fresh instance of the class, and so a fresh server, for each test. The constructor registers one
 * office and a folder with subfolders 11 and 12. Each test calls the client and checks the
 * result's ExistingFailure, Value and Notifications, together with what the server recorded in
 * Logins, Documents and Attachments.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using VelmeZa;
using VelmeZa.Dto.Edoc;
using VelmeZa.Utils.Enums;
using VelmeZaApi;
using Xunit;

namespace VelmeZa.Tests
{
    /// <summary>
    /// xUnit calls Dispose after each test, which disposes the server.
    /// </summary>
    public class VelmeZaLoadTests : IDisposable
    {
        const string Office = "office-1";
        /// <summary>
        /// The CNPJ is punctuated, but records are stored under bare digits, so the client must
        /// match the digit-only form.
        /// </summary>
        const string Cnpj = "12.345.678/0001-90";
        readonly VelmeZaApiServer api = new VelmeZaApiServer();

        public VelmeZaLoadTests()
        {
            api.AddOffice(Office);
            // Subfolders are given as id/name pairs; the folder test reads them back in this
            // order.
            api.AddFolder("Fiscal", "Notas", new KeyValuePair<int, string>(11, "Entradas"), new KeyValuePair<int, string>(12, "Saídas"));
        }

        public void Dispose() => api.Dispose();

        // The caller passes the portal address without a trailing slash; the library appends "/api".
        VelmeZaLoad Portal(string office = Office) => new VelmeZaLoad(api.BaseUrl.TrimEnd('/'), office);

        /// <summary>
        /// Two calls give two logins, so the client signs in again before each call instead of
        /// reusing a session.
        /// </summary>
        [Fact]
        public void Token_SignsInAsTheOfficeBeforeEachCall()
        {
            var portal = Portal();
            Assert.False(portal.ConsultarPastas().ExistingFailure);
            Assert.False(portal.ConsultaRegistroXml(DateTime.Today, DateTime.Today, Cnpj, DocFiscais.Nfe).ExistingFailure);

            Assert.Equal(new[] { Office, Office }, api.Logins);
        }

        /// <summary>
        /// With PageSize 2 and five matching records, the server returns pages of 2, 2 and 1, and
        /// all five come back in order. The records dated in April, under another company and of
        /// the other document type are left out.
        /// </summary>
        [Theory]
        [InlineData(DocFiscais.Nfe, "Nfe")]
        [InlineData(DocFiscais.Cte, "Cte")]
        public void ConsultaRegistroXml_CollectsEveryPageOfTheCompanyInThePeriod(DocFiscais doc, string type)
        {
            api.PageSize = 2;
            for (int i = 1; i <= 5; i++)
                api.AddRecord(type, "12345678000190", new DateTime(2024, 3, i), "K" + i, "<nfe n=\"" + i + "\"/>");
            api.AddRecord(type, "12345678000190", new DateTime(2024, 4, 1), "OUT-OF-PERIOD", "<x/>");
            api.AddRecord(type, "99999999000199", new DateTime(2024, 3, 2), "OTHER-COMPANY", "<x/>");
            api.AddRecord(type == "Nfe" ? "Cte" : "Nfe", "12345678000190", new DateTime(2024, 3, 2), "OTHER-TYPE", "<x/>");

            var result = Portal().ConsultaRegistroXml(new DateTime(2024, 3, 1), new DateTime(2024, 3, 31), Cnpj, doc);

            Assert.False(result.ExistingFailure);
            // Value is typed as object, so it is cast to the record list.
            var records = ((IEnumerable<VelmeZa.Entities.Q_Drive.Registro>)result.Value).ToList();
            Assert.Equal(new[] { "K1", "K2", "K3", "K4", "K5" }, records.Select(r => r.Chave));
            Assert.Equal("<nfe n=\"3\"/>", records[2].Xml);
        }

        /// <summary>
        /// An empty Logins list shows that the client rejects "123" before signing in.
        /// </summary>
        [Fact]
        public void ConsultaRegistroXml_InvalidCnpjIsRefusedWithoutCallingThePortal()
        {
            var result = Portal().ConsultaRegistroXml(DateTime.Today, DateTime.Today, "123", DocFiscais.Nfe);

            Assert.True(result.ExistingFailure);
            Assert.Contains(result.Notifications, n => n.Value == "CNPJ ou CPF inválido.");
            Assert.Empty(api.Logins);
        }

        [Fact]
        public void ConsultarPastas_ListsFoldersWithTheirSubfolders()
        {
            var result = Portal().ConsultarPastas();

            var folder = Assert.Single((IEnumerable<VelmeZa.Entities.Edoc.Dados>)result.Value);
            Assert.Equal("Notas", folder.PastaNome);
            Assert.Equal(new[] { 11, 12 }, folder.Subpastas.Select(s => s.Id));
            Assert.Equal("Saídas", folder.Subpastas[1].SubpastaNome);
        }

        /// <summary>
        /// Builds a document for the given subfolder with user 7, due date 2024-04-20 and any
        /// number of attached files.
        /// </summary>
        static CadastrarDocumentoComAnexoDto Document(int subfolder, params byte[][] files) => new CadastrarDocumentoComAnexoDto
        {
            Assunto = "Guia de março",
            CodigoPasta = subfolder,
            CodigoUsuarioCliente = 7,
            DataVencimento = new DateTime(2024, 4, 20),
            Valor = 150.75m,
            Empresas = new List<EmpresaDto> { new EmpresaDto { EmpresaId = 3, Usuarios = new List<UsuarioDto> { new UsuarioDto { Email = "fiscal@cliente.example" } } } },
            Arquivos = files
        };

        /// <summary>
        /// The files are uploaded first. The document then refers to their anexoId, and the server
        /// stores the user id as the string "7" and the due date as yyyy-MM-dd. Attachments keep
        /// their order, and each file gets a name ending that matches its content.
        /// </summary>
        [Fact]
        public void CadastrarDocumentoComAnexo_UploadsTheFilesThenRegistersTheDocumentOnThem()
        {
            var pdf = Encoding.ASCII.GetBytes("%PDF-1.4 guia");
            var xml = Encoding.UTF8.GetBytes("<?xml version=\"1.0\"?><nfe/>");

            var result = Portal().CadastrarDocumentoComAnexo(Document(12, pdf, xml));

            // The message argument lists the notifications if the call fails.
            Assert.False(result.ExistingFailure, string.Join("; ", result.Notifications.Select(n => n.Value)));
            // The id is 1 because this is the first document on a fresh server.
            Assert.Equal(1, ((VelmeZa.Entities.Edoc.DadosCadastrarDocumento)result.Value).CodigoId);
            var stored = Assert.Single(api.Documents);
            Assert.Equal("7", (string)stored["usuarioId"]);
            Assert.Equal(12, (int)stored["subPastaId"]);
            Assert.Equal("2024-04-20", (string)stored["dataVencimento"]);
            var files = api.Attachments[(string)stored["anexoId"]];
            Assert.Equal(new[] { pdf, xml }, files.Select(f => f.Value));
            Assert.EndsWith(".pdf", files[0].Key);
            Assert.EndsWith(".xml", files[1].Key);
        }

        /// <summary>
        /// Subfolder 99 was never registered, so the server refuses it. The refusal is collected
        /// under "Erro na API", Value is null and nothing is stored.
        /// </summary>
        [Fact]
        public void CadastrarDocumentoComAnexo_PortalRefusalIsCollectedInTheNotification()
        {
            var result = Portal().CadastrarDocumentoComAnexo(Document(99, Encoding.ASCII.GetBytes("%PDF-1.4")));

            Assert.True(result.ExistingFailure);
            Assert.Null(result.Value);
            Assert.Contains(result.Notifications, n => n.Key == "Erro na API" && n.Value.Contains("Subpasta não encontrada."));
            Assert.Empty(api.Documents);
        }

        /// <summary>
        /// A refused call leaves nothing on the instance that makes the next valid call fail. Only
        /// the valid document reaches the server.
        /// </summary>
        [Fact]
        public void AnInvalidCallDoesNotRefuseTheNextValidCallOnTheSameInstance()
        {
            var portal = Portal();
            var pdf = Encoding.ASCII.GetBytes("%PDF-1.4 guia");
            var withoutSubject = Document(12, pdf);
            withoutSubject.Assunto = "";

            Assert.True(portal.ConsultaRegistroXml(DateTime.Today, DateTime.Today, "123", DocFiscais.Nfe).ExistingFailure);
            Assert.False(portal.ConsultaRegistroXml(DateTime.Today, DateTime.Today, Cnpj, DocFiscais.Nfe).ExistingFailure);
            Assert.True(portal.CadastrarDocumentoComAnexo(withoutSubject).ExistingFailure);
            Assert.False(portal.CadastrarDocumentoComAnexo(Document(12, pdf)).ExistingFailure);
            Assert.Single(api.Documents);
        }

        /// <summary>
        /// The single notification starts with the integration address (base URL without the
        /// trailing slash, plus "/api") and includes the server's refusal text.
        /// </summary>
        [Fact]
        public void RefusedSignInIsCollectedWithTheIntegrationAddress()
        {
            var result = Portal("unknown-office").ConsultarPastas();

            Assert.True(result.ExistingFailure);
            Assert.Null(result.Value);
            var message = Assert.Single(result.Notifications).Value;
            Assert.StartsWith("URL de integração: " + api.BaseUrl.TrimEnd('/') + "/api", message);
            Assert.Contains("Escritório não autorizado.", message);
        }
    }
}
