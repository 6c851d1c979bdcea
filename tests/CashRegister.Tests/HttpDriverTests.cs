/*
 * Drives each network register driver through PrintReceipt against a listener in the test process.
 * LocalServer covers HTTP and HTTPS, and its handler picks a canned JSON answer by path or by the
 * operationId in the body; a websocket-sharp server covers the websocket driver. The assertions
 * then check the result, the fiscal numbers copied onto the receipt, and the request log the
 * listener kept. The AzerNba tests give Ip as a URL to the listener, and Samples.Model builds
 * BankIp from the same port, so calls under /transaction reach the same handler.
 */
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using WebSocketSharp;
using WebSocketSharp.Server;
using Xunit;

namespace CashRegister.Tests
{
    /// <summary>Each network driver sells the sample receipt to a listener on 127.0.0.1 and maps the answer.</summary>
    public class HttpDriverTests
    {
        /// <summary>
        /// The handler logs in, reports a shift opened now, and accepts the document; the asserts
        /// require document_id, document_number and shift_document_number to land in DocumentID,
        /// ReceiptNumber and ZNumber.
        /// </summary>
        [Fact]
        public void AzerNba_sends_the_sale_as_createDocument_and_keeps_the_document_numbers()
        {
            using (var server = new LocalServer((method, path, body) =>
            {
                switch ((string)JObject.Parse(body)["operationId"])
                {
                    case "toLogin": return "{\"code\":0,\"data\":{\"access_token\":\"tok\"}}";
                    case "getShiftStatus": return "{\"code\":0,\"data\":{\"shift_open\":true,\"shift_open_time\":\"" + DateTime.Now.ToString("s") + "\"}}";
                    case "createDocument": return "{\"code\":0,\"data\":{\"document_id\":\"DOC-1\",\"document_number\":17,\"shift_document_number\":3}}";
                    default: return "{\"code\":0}";
                }
            }))
            {
                var model = Samples.Model(CashRegisterType.AzerNba, "http://127.0.0.1:" + server.Port + "/", server.Port);
                var receipt = Samples.Receipt();
                var result = new AzerNBA.AzerNba(model).PrintReceipt(receipt);

                Assert.True(result.Successful, result.Message);
                Assert.Equal("DOC-1", receipt.DocumentID);
                Assert.Equal(17, receipt.ReceiptNumber);
                Assert.Equal(3, receipt.ZNumber);
                // The createDocument request must carry an item name from the sample receipt and
                // the access token that toLogin returned.
                var sale = server.Requests.Single(r => r.Contains("createDocument"));
                Assert.Contains("Çay", sale);
                Assert.Contains("tok", sale);
            }
        }

        /// <summary>
        /// Each pass fails because createDocument answers the error code on its first ten calls.
        /// Exactly three createDocument requests (one try and two retries) show that the driver
        /// stops long before the eleventh call would succeed, and ErrorNumber must carry that code.
        /// </summary>
        [Fact]
        public void AzerNba_gives_up_after_two_retries_when_createDocument_keeps_answering_503_or_404()
        {
            foreach (var code in new[] { 503, 404 })
            {
                // Declared inside the loop, so the count of error answers starts again at zero for
                // each code.
                int failures = 0;
                using (var server = new LocalServer((method, path, body) =>
                {
                    // Bank calls under /transaction are approved, so every pass gets past the card
                    // step and fails only at the document.
                    if (path.StartsWith("/transaction")) return "{\"status\":\"approved\",\"rrn\":\"RRN1\"}";
                    switch ((string)JObject.Parse(body)["operationId"])
                    {
                        case "toLogin": return "{\"code\":0,\"data\":{\"access_token\":\"tok\"}}";
                        case "getShiftStatus": return "{\"code\":0,\"data\":{\"shift_open\":true,\"shift_open_time\":\"" + DateTime.Now.ToString("s") + "\"}}";
                        // The service answers the code ten times in a row before it takes the document.
                        case "createDocument": return ++failures <= 10 ? "{\"code\":" + code + "}" : "{\"code\":0,\"data\":{\"document_id\":\"DOC-1\"}}";
                        default: return "{\"code\":0}";
                    }
                }))
                {
                    var model = Samples.Model(CashRegisterType.AzerNba, "http://127.0.0.1:" + server.Port + "/", server.Port);
                    // Paid by credit card so that bank calls are made; the six /transaction/start
                    // requests asserted below are three passes of two.
                    var result = new AzerNBA.AzerNba(model).PrintReceipt(Samples.Receipt(PaymentType.CreditCard));

                    Assert.False(result.Successful);
                    Assert.Equal(code, result.ErrorNumber);
                    Assert.Equal(3, server.Requests.Count(r => r.Contains("createDocument")));
                    Assert.Equal(6, server.Requests.Count(r => r.Contains("/transaction/start"))); // each pass charges and voids the card
                }
            }
        }

        /// <summary>
        /// With a cash payment and a document rejected with code 7, the driver must neither raise a
        /// prompt nor call the bank, even though a previous reference is on hand.
        /// </summary>
        [Fact]
        public void AzerNba_cash_receipt_whose_document_fails_sends_no_bank_void()
        {
            using (var server = new LocalServer((method, path, body) =>
            {
                if (path.StartsWith("/transaction")) return "{\"status\":\"approved\",\"rrn\":\"RRN1\"}";
                switch ((string)JObject.Parse(body)["operationId"])
                {
                    case "toLogin": return "{\"code\":0,\"data\":{\"access_token\":\"tok\"}}";
                    case "getShiftStatus": return "{\"code\":0,\"data\":{\"shift_open\":true,\"shift_open_time\":\"" + DateTime.Now.ToString("s") + "\"}}";
                    case "createDocument": return "{\"code\":7,\"message\":\"rejected\"}";
                    default: return "{\"code\":0}";
                }
            }))
            {
                var model = Samples.Model(CashRegisterType.AzerNba, "http://127.0.0.1:" + server.Port + "/", server.Port);
                var receipt = Samples.Receipt();
                bool prompted = false;
                // HoldUp is replaced to record whether any prompt is raised, and DblString answers
                // any query with a stored reference, so the test fails if that reference leads the
                // driver into a bank call.
                receipt.HoldUp = (text, ask) => prompted = true;
                receipt.DblString = sql => "OLD-RRN";
                var result = new AzerNBA.AzerNba(model).PrintReceipt(receipt);

                Assert.False(result.Successful);
                Assert.Equal(7, result.ErrorNumber);
                Assert.False(prompted);
                Assert.DoesNotContain(server.Requests, r => r.Contains("/transaction"));
            }
        }

        /// <summary>
        /// Pairing and CompleteSale succeed over TLS, and any other path returns HasError. SaleUid
        /// must become DocumentID and the first financial document's DocumentNo must be kept. The
        /// one added payment, with StatusId 2 and a CashPayment object, must be read back as cash
        /// and keep ReferansId 7 from the sample payment.
        /// </summary>
        [Fact]
        public void Pelnovan_completes_the_sale_over_https_and_reads_back_document_and_payments()
        {
            using (var server = new LocalServer((method, path, body) =>
            {
                switch (path)
                {
                    case "/Pairing": return "{\"HasError\":false}";
                    case "/CompleteSale":
                        return "{\"HasError\":false,\"Data\":{\"SaleUid\":\"U-9\",\"SaleNumber\":\"S-9\",\"SaleDate\":\"2026-01-02T10:11:12\"," +
                               "\"FinancialDocuments\":[{\"Id\":1,\"DocumentNo\":\"F-5\"}]," +
                               "\"AddedPayments\":[{\"PaymentAmount\":60,\"StatusId\":2,\"CashPayment\":{}}]}}";
                    default: return "{\"HasError\":true,\"Message\":\"yok\"}";
                }
            }, https: true))
            {
                var receipt = Samples.Receipt();
                var result = new Pelnovan507.Pelnovan(Samples.Model(CashRegisterType.Pelnovan, "127.0.0.1", server.Port)).PrintReceipt(receipt);

                Assert.True(result.Successful, result.Message);
                Assert.Equal("U-9", receipt.DocumentID);
                Assert.Equal("F-5", receipt.FinancialDocument.DocumentNo);
                var payment = Assert.Single(receipt.Payments);
                Assert.Equal(PaymentType.Cash, payment.PaymentType);
                Assert.Equal(7, payment.ReferansId);
                // Requests are logged as method, path and body joined by spaces, so the space
                // after the path keeps the match to this exact path.
                Assert.Contains("Kek", server.Requests.Single(r => r.StartsWith("POST /CompleteSale ")));
            }
        }

        /// <summary>
        /// A refund of sale S-9 where every call but Pairing answers HasError with a message: the
        /// result must fail with that message, and no PartialReturn may be posted.
        /// </summary>
        [Fact]
        public void Pelnovan_refund_reports_the_device_error_when_the_sale_is_not_found()
        {
            using (var server = new LocalServer((method, path, body) =>
                path == "/Pairing" ? "{\"HasError\":false}" : "{\"HasError\":true,\"Message\":\"yok\"}", https: true))
            {
                var receipt = Samples.Receipt();
                receipt.ReceiptType = ReceiptType.Expense;
                receipt.OldOrderId = "S-9";
                var result = new Pelnovan507.Pelnovan(Samples.Model(CashRegisterType.Pelnovan, "127.0.0.1", server.Port)).PrintReceipt(receipt);

                Assert.False(result.Successful);
                Assert.Contains("yok", result.Message);
                Assert.DoesNotContain(server.Requests, r => r.StartsWith("POST /PartialReturn "));
            }
        }

        /// <summary>
        /// The token answer, and Status 0 for every other POST, let the basket through; any
        /// non-POST request gets the sale. The card line's amount 6000 is in cents and must be read
        /// back as 60.00, its type 3 must map to CreditCard, and operatorId 62 must become BankId.
        /// </summary>
        [Fact]
        public void Beko_posts_the_basket_and_takes_the_sale_numbers_and_payments_from_it()
        {
            using (var server = new LocalServer((method, path, body) =>
            {
                if (path.EndsWith("/auth/token")) return "{\"Status\":0,\"Result\":{\"AccessToken\":\"tok\",\"ExpiresIn\":3600}}";
                if (method == "POST") return "{\"Status\":0}";
                return "{\"Status\":0,\"Result\":{\"Sale\":{\"ZNo\":4,\"ReceiptNo\":55,\"PaymentItems\":[{\"type\":3,\"amount\":6000,\"operatorId\":62}]}}}";
            }))
            {
                var receipt = Samples.Receipt(PaymentType.CreditCard);
                var result = new Beko.Beko(Samples.Model(CashRegisterType.Beko, "127.0.0.1", server.Port)).PrintReceipt(receipt);

                Assert.True(result.Successful, result.Message);
                Assert.Equal(55, receipt.ReceiptNumber);
                Assert.Equal(4, receipt.ZNumber);
                var payment = Assert.Single(receipt.Payments);
                Assert.Equal(PaymentType.CreditCard, payment.PaymentType);
                Assert.Equal(62, payment.BankId);
                Assert.Equal(60m, payment.Amount);
                // VAT 20 goes out as taxPercent 2000, in hundredths of a percent.
                Assert.Contains("\"taxPercent\":2000", server.Requests.Single(r => r.StartsWith("POST /dtokc/integration/v1/basket ")));
            }
        }

        /// <summary>
        /// One driver sells twice. The first finalize succeeds with receiptNo "42", which must
        /// become both Data and ReceiptNumber 42. Once paperOut is set, finalize answers an error
        /// whose string code "17" must come back as ErrorNumber 17 with its description, and the
        /// open document must be cancelled.
        /// </summary>
        [Fact]
        public void HuginS1_finalizes_the_document_and_turns_a_device_error_into_a_failed_result()
        {
            bool paperOut = false;
            using (var server = new LocalServer((method, path, body) =>
            {
                // Every created document gets the id D7, so the cancel after the failed second
                // sale also targets D7.
                if (path == "/documents") return "{\"status\":\"success\",\"data\":{\"documentId\":\"D7\"}}";
                if (path.EndsWith("/finalize"))
                    return paperOut ? "{\"status\":\"error\",\"error\":{\"code\":\"17\",\"description\":\"Kağıt yok\"}}"
                                    : "{\"status\":\"success\",\"data\":{\"receiptNo\":\"42\"}}";
                return "{\"status\":\"success\",\"data\":{}}";
            }))
            {
                var driver = new HuginS1.HuginS1(Samples.Model(CashRegisterType.HuginS1, "127.0.0.1", server.Port));
                var receipt = Samples.Receipt();
                var result = driver.PrintReceipt(receipt);
                Assert.True(result.Successful, result.Message);
                Assert.Equal("42", result.Data);
                Assert.Equal(42, receipt.ReceiptNumber);
                Assert.Equal("D7", receipt.DocumentID);

                paperOut = true;
                var failed = driver.PrintReceipt(Samples.Receipt());
                Assert.False(failed.Successful);
                Assert.Equal(17, failed.ErrorNumber);
                Assert.Contains("Kağıt yok", failed.Message);
                Assert.Contains(server.Requests, r => r.StartsWith("POST /documents/D7/cancel"));
            }
        }

        /// <summary>
        /// Answers each websocket message by echoing its type with status success and a data
        /// payload chosen by type: departments with VAT 10 and 20, a closed receipt status, receipt
        /// R1 on open, and Z 3 with receipt 42 on payment. Any other type gets an empty object.
        /// </summary>
        private class LandedorDevice : WebSocketBehavior
        {
            protected override void OnMessage(MessageEventArgs e)
            {
                var type = (string)JObject.Parse(e.Data)["type"];
                object data = new { };
                if (type == "get_departments") data = new[] { new { id = 1, tax = 10 }, new { id = 2, tax = 20 } };
                if (type == "receipt_status") data = new { status = "CLOSED" };
                if (type == "open_receipt") data = new { receiptId = "R1" };
                if (type == "payment") data = new { receiptId = "R1", receipt = new { zNo = 3, receiptNo = 42 } };
                Send(JsonConvert.SerializeObject(new { type, status = "success", data }));
            }
        }

        [Fact]
        public void Landedor_sells_over_the_websocket_and_keeps_the_fiscal_numbers()
        {
            // Binding port 0 and stopping at once yields a free port number for the
            // WebSocketServer, which needs a fixed port.
            var free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            int port = ((IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            var server = new WebSocketServer(IPAddress.Loopback, port, false);
            server.AddWebSocketService<LandedorDevice>("/orders");
            server.Start();
            try
            {
                var model = Samples.Model(CashRegisterType.Landedor);
                // The JSON file in AppFolder, named after the IP with dots turned into
                // underscores, gives the driver reconnectUrl pointing at the /orders service
                // above.
                File.WriteAllText(Path.Combine(model.AppFolder, "landedor_127_0_0_1.json"),
                    JsonConvert.SerializeObject(new { reconnectUrl = "ws://127.0.0.1:" + port + "/orders", ip = "127.0.0.1" }));
                var receipt = Samples.Receipt();
                var driver = new Landedor.Landedor(model);
                var result = driver.PrintReceipt(receipt);

                Assert.True(result.Successful, result.Message);
                Assert.Equal(42, receipt.ReceiptNumber);
                Assert.Equal(3, receipt.ZNumber);
                (driver as IDisposable)?.Dispose();
            }
            finally { server.Stop(); }
        }
    }
}
