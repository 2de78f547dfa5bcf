/*
 * Tests IntegrationPluggTo against an in-process PluggToApiServer. xUnit creates one instance of
 * the class per test, so each test gets a fresh server with one registered account and disposes it
 * at the end. Each test builds a client aimed at that server, calls one operation, and checks the
 * returned notification together with what the server recorded: logins, products, orders, stock
 * and uploaded XMLs.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using IntegradorPluggTo.Entities.Config;
using IntegradorPluggTo.Entities.Order;
using IntegradorPluggTo.Entities.Product;
using IntegradorPluggTo.Enums;
using IntegradorPluggTo.ValueObjects;
using Newtonsoft.Json.Linq;
using PluggToApi;
using Xunit;

namespace IntegradorPluggTo.Tests
{
    public class IntegrationPluggToTests : IDisposable
    {
        readonly PluggToApiServer hub = new PluggToApiServer();

        public IntegrationPluggToTests()
        {
            // Hub() sends these same credentials, so any other password makes the server refuse
            // the token request.
            hub.AddAccount("client-1", "secret-1", "loja@exemplo.example", "senha-1");
        }

        public void Dispose() => hub.Dispose();

        /// <summary>
        /// Both hub addresses point at the same local server, so token, product, order, stock and
        /// XML calls all reach it.
        /// </summary>
        IntegrationPluggTo Hub(string password = "senha-1") =>
            new IntegrationPluggTo(new DataAccess(new Client("client-1", "secret-1"), new User("loja@exemplo.example", password))
            {
                UrlApi1 = hub.BaseUrl,
                UrlApi2 = hub.BaseUrl
            });

        /// <summary>
        /// The shipment id is "S-" followed by the order id, for example "S-P1", which is the id
        /// the invoice update and XmlIntegrator refer to.
        /// </summary>
        static JObject NewOrder(string id) =>
            new JObject { ["id"] = id, ["status"] = "approved", ["shipments"] = new JArray(new JObject { ["id"] = "S-" + id }) };

        [Fact]
        public void Token_IsRequestedWithTheClientAndUserCredentials()
        {
            var result = Hub().GetAllOrders();

            Assert.False(result.ExistingFailure);
            // A single recorded login shows that one token request covered the whole order
            // listing.
            Assert.Equal(new[] { "loja@exemplo.example" }, hub.Logins);
        }

        [Fact]
        public void RefusedToken_EndsInANotificationAndSendsNothing()
        {
            // The wrong password makes the token call fail, so the only notification carries the
            // server's "invalid_client" text and no product reaches the server.
            var result = Hub("wrong").ProductIntegrator(new { name = "Caneca" }, "SKU-1");

            Assert.True(result.ExistingFailure);
            Assert.Null(result.Value);
            Assert.Contains("invalid_client", Assert.Single(result.Notifications).Value);
            Assert.Empty(hub.Products);
        }

        [Fact]
        public void ProductIntegrator_WritesTheSkuAndReplacesItOnTheNextCall()
        {
            var pluggTo = Hub();
            Assert.False(pluggTo.ProductIntegrator(new { name = "Caneca", price = 20.5m, color = "azul" }, "SKU-1").ExistingFailure);

            // The checks after this second write to SKU-1 show the stored product is replaced
            // rather than merged: the price is 25 and the "color" from the first call is gone.
            var result = pluggTo.ProductIntegrator(new { name = "Caneca grande", price = 25m }, "SKU-1");

            Assert.False(result.ExistingFailure);
            Assert.Equal("Caneca grande", (string)((JObject)((ProductResponse)result.Value).Product)["name"]);
            var stored = Assert.Single(hub.Products).Value;
            Assert.Equal(25m, (decimal)stored["price"]);
            Assert.Null(stored["color"]);
        }

        [Fact]
        public void GetAllOrders_ReadsEveryPageAndResumesAfterTheLastOrder()
        {
            // 150 orders is enough that the listing needs more than one page, and the assertion
            // below expects every order in insertion order.
            for (int i = 1; i <= 150; i++) hub.AddOrder(NewOrder("P" + i));
            var pluggTo = Hub();

            var first = (List<Result>)pluggTo.GetAllOrders().Value;
            Assert.Equal(Enumerable.Range(1, 150).Select(i => "P" + i), first.Select(r => r.Order.Id));

            hub.AddOrder(NewOrder("P151"));
            // Called again on the same instance after one more order is added, the listing holds
            // all 151 orders and ends with P151.
            var second = (List<Result>)pluggTo.GetAllOrders().Value;
            Assert.Equal(151, second.Count);
            Assert.Equal("P151", second.Last().Order.Id);
        }

        [Fact]
        public void GetAllOrders_CalledAgainWithAStartingId_ReturnsOnlyTheOrdersAfterIt()
        {
            for (int i = 1; i <= 3; i++) hub.AddOrder(NewOrder("P" + i));
            var pluggTo = Hub();
            pluggTo.GetAllOrders();

            // After a full listing, passing "P1" as the starting id returns only the orders after
            // it, P2 and P3.
            var later = (List<Result>)pluggTo.GetAllOrders("P1").Value;

            Assert.Equal(new[] { "P2", "P3" }, later.Select(r => r.Order.Id));
        }

        [Fact]
        public void OrderUpdates_ChangeTheOrderAtTheHub()
        {
            hub.AddOrder(NewOrder("P1"));
            hub.AddOrder(NewOrder("P2"));
            var pluggTo = Hub();

            var invoice = pluggTo.UpdateOrderInvoice(new { shipments = new[] { new { id = "S-P2", nfe_key = "3524", nfe_number = "123" } } }, "P2");
            Assert.Equal("P2", ((Order)invoice.Value).Id);
            Assert.False(pluggTo.UpdateOrderStatus(EStatusOrder.invoiced, "P2").ExistingFailure);
            Assert.False(pluggTo.UpdateOrderReceiptConfirmation("P2", "4711").ExistingFailure);

            // Index 1 is P2 by insertion order, and the check on index 0 shows that P1 keeps its
            // "approved" status, so only the addressed order changed.
            var order = hub.Orders[1];
            Assert.Equal("123", (string)order["shipments"][0]["nfe_number"]);
            Assert.Equal("invoiced", (string)order["status"]);
            Assert.Equal("4711", (string)order["order_id_mivorio"]);
            Assert.True((bool)order["receipt"]);
            Assert.Equal("approved", (string)hub.Orders[0]["status"]);

            var missing = pluggTo.UpdateOrderStatus(EStatusOrder.canceled, "P9");
            Assert.True(missing.ExistingFailure);
            // For an unknown order id, the server's "order not found" text ends up in the first
            // notification.
            Assert.Contains("order not found", missing.Notifications[0].Value);
        }

        [Fact]
        public void StockIntegrator_SetsTheStockOfTheSkuInTheBranch()
        {
            var pluggTo = Hub();
            // SKU-1 is written before its stock is set; SKU-9 is never written, so its stock call
            // fails and no "SKU-9/BR01" entry is stored.
            pluggTo.ProductIntegrator(new { name = "Caneca" }, "SKU-1");

            Assert.False(pluggTo.StockIntegrator(new { quantity = 7 }, "SKU-1", "BR01").ExistingFailure);
            Assert.Equal(7, (int)hub.Stock["SKU-1/BR01"]["quantity"]);

            var unknown = pluggTo.StockIntegrator(new { quantity = 1 }, "SKU-9", "BR01");
            Assert.True(unknown.ExistingFailure);
            Assert.False(hub.Stock.ContainsKey("SKU-9/BR01"));
        }

        [Fact]
        public void XmlIntegrator_UploadsTheInvoiceXmlOfTheShipment()
        {
            hub.AddOrder(NewOrder("P1"));
            // The XML contains non-ASCII characters, so the byte comparison at the end checks that
            // the upload keeps the bytes unchanged.
            var xml = Encoding.UTF8.GetBytes("<?xml version=\"1.0\"?><nfeProc>ção</nfeProc>");

            var result = Hub().XmlIntegrator(xml, "nfe-123.xml", "P1", "S-P1");

            // The notification messages are joined into the assertion message so that a failure
            // shows why.
            Assert.False(result.ExistingFailure, string.Join("; ", result.Notifications.Select(n => n.Value)));
            Assert.Equal("P1", ((Order)result.Value).Id);
            // InvoiceXmls is keyed "order/shipment" and holds the file name as Key and the bytes
            // as Value.
            Assert.Equal("nfe-123.xml", hub.InvoiceXmls["P1/S-P1"].Key);
            Assert.Equal(xml, hub.InvoiceXmls["P1/S-P1"].Value);
        }
    }
}
