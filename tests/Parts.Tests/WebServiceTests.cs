/*
 * Exercises a WebService client against a KmsHost that xUnit creates once for the test class. Its
 * settings hold one account and name it as the master id. The tests check the session state after
 * sign-in, the refusal of a wrong password, and adding, finding, editing and deleting a mail
 * notification record. Each successful sign-in is followed by Logout in a finally block.
 */
using System;
using System.Linq;
using GalleVio;
using GalleVio.SqlServerModel;
using KmsServer;
using Ralvero.Valvario.TORDAVEX;
using Xunit;

namespace Parts.Tests
{
    /// <summary>The stand-in KMS server on this machine, shared by the WebService tests.</summary>
    public sealed class KmsServerFixture : IDisposable
    {
        /// <summary>
        /// The tests reach the server only through this constant, never through the injected
        /// fixture instance.
        /// </summary>
        public const string Address = "http://127.0.0.1:18731/KMS";

        public KmsHost Host { get; }

        public KmsServerFixture()
        {
            var settings = new KmsSettings() { Address = Address, MasterId = "ADMIN", Company = "Ralvero" };
            // SignIn's OperationUser and its default password match this ADMIN entry.
            settings.Accounts["ADMIN"] = "admin";
            Host = new KmsHost(settings);
        }

        /// <summary>
        /// xUnit disposes the fixture after every test in the class has run.
        /// </summary>
        public void Dispose() => Host.Dispose();
    }

    /// <summary>018's WebService against the stand-in server, as the viewer signs in and keeps its data.</summary>
    public class WebServiceTests : IClassFixture<KmsServerFixture>
    {
        /// <summary>
        /// The caller owns the returned session and must call Logout.
        /// </summary>
        static WebService SignIn(string password = "admin")
        {
            var service = new WebService();
            service.Login(KmsServerFixture.Address, new LoginArgs() { OperationUser = "ADMIN" }, password);
            return service;
        }

        [Fact]
        public void SignsInWithTheConfiguredAccount()
        {
            var service = SignIn();
            try
            {
                Assert.True(service.IsConnected);
                Assert.False(string.IsNullOrEmpty(service.LoginKey));
                Assert.Equal("Ralvero", service.UserCompany);
                Assert.True(service.IsMasterId());
            }
            finally
            {
                service.Logout();
            }
            // This check sits outside the finally block, so it runs only after the asserts inside
            // the try block have passed.
            Assert.False(service.IsConnected);
        }

        [Fact]
        public void AWrongPasswordIsRefusedWithTheClientsMessage()
        {
            var service = new WebService();
            // ThrowsAny accepts any exception type, so only the message is checked: it must
            // contain resource 1 of the WebService resource group.
            var ex = Assert.ThrowsAny<Exception>(() =>
                service.Login(KmsServerFixture.Address, new LoginArgs() { OperationUser = "ADMIN" }, "wrong"));
            Assert.Contains(ClientApp.ResStr.Get("WebService", 1), ex.Message);
            Assert.False(service.IsConnected);
        }

        [Fact]
        public void AnAddedMailNotificationIsFoundUntilDeleted()
        {
            var service = SignIn();
            try
            {
                var data = new MailNotificationData() { Remarks = "line 1" };
                data.TargetMcIdList.Add("MC001");
                data.MailAddressList.Add("operator@example.com");
                service.AddMailNotificationData(data);

                // Single throws unless the shared server holds exactly one record.
                var found = service.GetMailNotificationDatas().Single();
                Assert.Equal(data.Id, found.Id);
                Assert.Equal("line 1", found.Remarks);
                Assert.Equal(new[] { "MC001" }, found.TargetMcIdList);
                Assert.Equal(new[] { "operator@example.com" }, found.MailAddressList);

                found.Remarks = "line 2";
                service.EditMailNotificationData(found);
                Assert.Equal("line 2", service.GetMailNotificationDatas().Single().Remarks);

                // Deleting must leave the list empty for the shared server.
                service.DeleteMailNotificationData(found);
                Assert.Empty(service.GetMailNotificationDatas());
            }
            finally
            {
                service.Logout();
            }
        }
    }
}
