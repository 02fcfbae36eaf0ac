/*
 * StandIn runs a Python server script on a free loopback port and makes it the process-wide
 * default proxy, so every WebClient request the providers make reaches that script whatever host
 * the URL names. RechargeLogicTests shares one StandIn across all its tests. It builds a fixed
 * sample DTO, calls a RechargeLogic method picked by name through reflection, and checks the
 * Status, RechargeId and Reason that come back. Because the proxy setting is global, the one test
 * that swaps in its own listener must put the StandIn proxy back afterwards.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using GateWayLogic.DTO;
using GateWayLogic.Logic;
using Xunit;

namespace GateWayLogic.Tests
{
    /// <summary>
    /// Starts stubs/GatewayProviders/server.py on a free port and sends every request through it as the proxy,
    /// as the start command does with http_proxy.
    /// </summary>
    public class StandIn : IDisposable
    {
        private readonly Process server;

        public StandIn()
        {
            string dir = AppDomain.CurrentDomain.BaseDirectory;
            // Walks up through parent directories from the test binary's folder until the script
            // is found. BaseDirectory ends with a slash, so without TrimEnd, GetDirectoryName
            // would only drop that slash and never move up a level.
            while (!File.Exists(Path.Combine(dir, "stubs/GatewayProviders/server.py")))
                dir = Path.GetDirectoryName(dir.TrimEnd('/'));

            // Port 0 lets the OS pick a free port. The listener is stopped straight away so the
            // script can bind that port itself.
            TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();

            server = Process.Start(new ProcessStartInfo("python3", Path.Combine(dir, "stubs/GatewayProviders/server.py") + " " + port)
            { UseShellExecute = false, RedirectStandardError = true });
            // Reading the redirected stderr in the background keeps the child process from
            // stalling on a full pipe.
            server.BeginErrorReadLine();
            // Tries to connect every 100 ms until the server answers. The attempt with index 100
            // rethrows, so startup gets about ten seconds.
            for (int i = 0; ; i++)
            {
                try { new TcpClient("127.0.0.1", port).Close(); break; }
                catch (SocketException) { if (i == 100) throw; Thread.Sleep(100); }
            }
            // WebClient uses this default proxy and sends the absolute request URL to it, so
            // recharge.example is never resolved.
            WebRequest.DefaultWebProxy = new WebProxy("127.0.0.1", port);
        }

        public void Dispose()
        {
            // Waiting after Kill makes sure the port is released before the test run goes on.
            server.Kill();
            server.WaitForExit();
        }
    }

    /// <summary>
    /// The constructor parameter is unused. The class fixture alone makes xUnit start the server
    /// once for the whole class.
    /// </summary>
    public class RechargeLogicTests : IClassFixture<StandIn>
    {
        public RechargeLogicTests(StandIn standIn) { }

        // Form1's sample recharge, sent through the RechargeLogic method named.
        private static RechargeResponseDTO Send(string method, string mobile = "9000000000", decimal amount = 10,
            string password = "PASSWORD_PLACEHOLDER", string rechargeType = "1")
        {
            // Transid 12 fills slot {5} and RechargeType fills {6} of the provider formats, next
            // to the mobile, amount and password the tests vary.
            RechargeAndGatewayDTO rechargeObj = new RechargeAndGatewayDTO
            {
                Transid = 12, DistributorName = "testdistributor", RechargeType = rechargeType, Amount = amount,
                MobileNo = mobile, ServiceName = "Docomo", UserName = "testuser", Password = password,
                Logic = "Brasatix", URL = "recharge.example"
            };
            // GetMethod finds the public instance method by its exact name. An exception thrown
            // inside it reaches the test wrapped in a TargetInvocationException.
            return (RechargeResponseDTO)typeof(RechargeLogic).GetMethod(method).Invoke(new RechargeLogic(), new object[] { rechargeObj });
        }

        private static void Check(RechargeResponseDTO r, int status, string idPattern, string reason)
        {
            Assert.Equal(status, r.Status);
            // A null idPattern requires RechargeId to be null, while "^$" requires it to be an
            // empty string. The two cases are checked apart.
            if (idPattern == null) Assert.Null(r.RechargeId); else Assert.Matches(idPattern, r.RechargeId);
            Assert.Equal(reason, r.Reason);
        }

        // Form1's load routes its sample (Logic "Brasatix") to BrasatixLogic and shows ResponseText.
        [Fact]
        public void Form1SampleGetsTheProvidersReply()
        {
            RechargeResponseDTO r = Send("BrasatixLogic");
            Assert.StartsWith("http://recharge.example/api/recharge.aspx?", r.RequestUrl);
            Assert.Contains("mobile=9000000000&amount=10", r.RequestUrl);
            // The reply carries the same id that was parsed into RechargeId, which ties the parsed
            // value back to the raw text.
            Assert.Equal("Success,Recharge done,TxId:" + r.RechargeId, r.ResponseText);
            Check(r, 2, @"^\d+$", null);
        }

        // Each provider's successful recharge, read into Status, RechargeId and Reason.
        [Theory]
        [InlineData("BrasatixLogic", 2, @"^\d+$", null)]
        [InlineData("BrasatixDesktop", 0, @"^\d+$", null)]
        [InlineData("BrasatixWebApi", 2, @"^\d+$", null)]
        [InlineData("BrasatixLucky1", 2, @"^\d+$", null)]
        [InlineData("GoProcessingLogic", 2, @"^OP\d+$", null)]
        [InlineData("BonrixtestLogic", 2, null, null)]
        [InlineData("PreRecharge", 2, null, null)]
        [InlineData("ecxpress", 2, null, null)]
        [InlineData("CyberPlate", 2, @"^\d+$", null)]
        [InlineData("smsachariya", 2, @"^\d+$", null)]
        [InlineData("GeneralLogic", 0, "^$", null)]
        [InlineData("joinrecharge", 2, @"^\d+$", "Recharge successful")]
        public void RechargeSucceeds(string method, int status, string idPattern, string reason)
        {
            Check(Send(method), status, idPattern, reason);
        }

        [Fact]
        public void PreRechargeAndEcxpressReplaceTheReplyOnSuccess()
        {
            Assert.Equal("Successful", Send("PreRecharge").ResponseText);
            Assert.Equal("Successful", Send("ecxpress").ResponseText);
        }

        // The stand-in answers pending above 500; the id comes from the pending reply (GoProcessing: trans_id).
        [Theory]
        [InlineData("BrasatixLogic", null)]
        [InlineData("BrasatixWebApi", null)]
        [InlineData("BrasatixLucky1", null)]
        [InlineData("GoProcessingLogic", null)]
        [InlineData("smsachariya", null)]
        [InlineData("joinrecharge", "Recharge queued")]
        public void LargeRechargeIsPending(string method, string reason)
        {
            Check(Send(method, amount: 600), 0, @"^\d+$", reason);
        }

        [Theory]
        // failed with an id: the reason is the first field up to its colon
        [InlineData("BrasatixLogic", "12345", 10, "PASSWORD_PLACEHOLDER", 1, @"^\d+$", "Invalid mobile number")]
        [InlineData("BrasatixDesktop", "9000000000", 0, "PASSWORD_PLACEHOLDER", 1, @"^\d+$", "Invalid amount")]
        [InlineData("joinrecharge", "12345", 10, "PASSWORD_PLACEHOLDER", 1, @"^\d+$", "Invalid mobile number")]
        [InlineData("GeneralLogic", "12345", 10, "PASSWORD_PLACEHOLDER", 0, "^$", null)]
        // failed without an id: the whole reply, or the fields after the second comma, is the reason
        [InlineData("BrasatixLogic", "9000000000", 10, "", 1, null, "Invalid login")]
        [InlineData("BrasatixWebApi", "9000000000", 10, "", 1, null, "Invalid login")]
        [InlineData("GeneralLogic", "9000000000", 10, "", 0, null, "Failed: Invalid login")]
        [InlineData("smsachariya", "12345", 10, "PASSWORD_PLACEHOLDER", 1, null, "Invalid mobile number")]
        [InlineData("joinrecharge", "9000000000", 10, "", 1, "^$", "Invalid login")]
        [InlineData("GoProcessingLogic", "12345", 10, "PASSWORD_PLACEHOLDER", 1, null, "ERR Invalid mobile number")]
        [InlineData("BonrixtestLogic", "12345", 10, "PASSWORD_PLACEHOLDER", 1, null, "Recharge Failed: Invalid mobile number")]
        [InlineData("PreRecharge", "9000000000", 0, "PASSWORD_PLACEHOLDER", 1, null, "Error: Invalid amount")]
        [InlineData("ecxpress", "12345", 10, "PASSWORD_PLACEHOLDER", 1, null, "ERR|Invalid mobile number")]
        [InlineData("CyberPlate", "9000000000", 10, "", 1, null, "Recharge Failed*ERROR=Invalid login")]
        public void RejectedRechargeFails(string method, string mobile, int amount, string password, int status, string idPattern, string reason)
        {
            Check(Send(method, mobile, amount, password), status, idPattern, reason);
        }

        // A failure reply of only an id and its status word (the stand-in always gives a reason, so a
        // listener here answers in its place): the failure is read, with the whole reply as its reason.
        [Fact]
        public void SmsachariyaFailureWithoutReasonFails()
        {
            TcpListener provider = new TcpListener(IPAddress.Loopback, 0);
            provider.Start();
            IWebProxy standIn = WebRequest.DefaultWebProxy;
            // Only this test's requests go to the raw listener. It accepts one connection, so it
            // answers exactly one request.
            WebRequest.DefaultWebProxy = new WebProxy("127.0.0.1", ((IPEndPoint)provider.LocalEndpoint).Port);
            ThreadPool.QueueUserWorkItem(_ =>
            {
                using (TcpClient client = provider.AcceptTcpClient())
                using (NetworkStream stream = client.GetStream())
                {
                    StreamReader request = new StreamReader(stream);
                    // Reads and drops the request line and headers up to the blank line before
                    // writing the reply.
                    while (!string.IsNullOrEmpty(request.ReadLine())) { }
                    // Content-Length 13 matches the 13 bytes of "100001,FAILED". HTTP/1.0 lets the
                    // connection close once that body is sent.
                    byte[] reply = System.Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK\r\nContent-Length: 13\r\n\r\n100001,FAILED");
                    stream.Write(reply, 0, reply.Length);
                }
            });
            try
            {
                Check(Send("smsachariya"), 1, null, "100001,FAILED");
            }
            finally
            {
                // Restoring the proxy in finally keeps later tests going to the StandIn server
                // even when the check above fails.
                WebRequest.DefaultWebProxy = standIn;
                provider.Stop();
            }
        }

        [Fact]
        public void SmsachariyaLeavesRechargeType6Unparsed()
        {
            // With RechargeType 6, the expected result is Status 0 with neither an id nor a
            // reason.
            Check(Send("smsachariya", "12345", rechargeType: "6"), 0, null, null);
        }
    }
}
