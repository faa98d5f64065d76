using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.ServiceModel;
using ConfigManager;
using ModuleComm.Commons.DataContracts;
using ModuleProxy;
using Xunit;

namespace EngineProxy.Tests
{
    /// <summary>
    /// The engine link through the project's own client code, against the engine stand-in on 127.0.0.1:11000.
    /// </summary>
    public class EngineLinkTests
    {
        static EngineServiceProxy Engine()
        {
            EngineServiceProxy engine = EngineProxy.GetEngineService("127.0.0.1", "11000");
            engine.Open();
            return engine;
        }

        [Fact]
        public void EngineGivesItsConfigurationAndClock()
        {
            using (EngineServiceProxy engine = Engine())
            {
                SerializableDictionary configuration = engine.GetModuleConfiguration(new SerializableDictionary(new Dictionary<string, string> { { "Type", "Dashboard" } }));
                Assert.Contains("127.0.0.1", configuration["ConnectionString"]);
                Assert.Equal("System.Data.SqlClient", configuration["dbProvider"]);
                Assert.InRange(engine.GetServerClock(), DateTime.UtcNow.AddMinutes(-1), DateTime.UtcNow.AddMinutes(1));
            }
        }

        [Fact]
        public void EveryLicenceCallIsRefused()
        {
            using (EngineServiceProxy engine = Engine())
            {
                Assert.Equal("NoLicense", engine.LicenseMode());
                Assert.False(engine.LicenseAddDashboard("1"));
                Assert.DoesNotContain("successfully", engine.ValidateLicense("any licence text"));
                Assert.Equal(0, engine.TrialDaysLeft());
                Assert.Equal("OutOfLicense", engine.GetToolBox(false, 0));
                Assert.Equal("False", engine.GeneralLicenseDetails()["Valid"]);
            }
        }

        [Fact]
        public void UnreachableEngineGivesNoProxy()
        {
            // Mono's net.tcp channel connects when it is created, so the failure shows as null here
            Assert.Null(EngineProxy.GetEngineService("127.0.0.1", "1"));
        }

        [Fact]
        public void ConfigCollectionIsFilledFromTheEngineWithTheLicenceFlagRefused()
        {
            ConfigCollection.Instance.FillConfiguration("ralroVik");
            Assert.Contains("127.0.0.1", ConfigCollection.Instance["ConnectionString"]);
            Assert.Equal("false", ConfigCollection.Instance["License"]);
            Assert.NotNull(ConfigCollection.Instance["ralroVikBaseUrl"]);
        }

        [Fact]
        public void AlertSentWithInitIsRecordedInTheDatabase()
        {
            string subject = "disk full " + Guid.NewGuid();
            ModuleServiceProxy server = ModuleProxy.ModuleProxy.GetModuleService("127.0.0.1", "11000", "", parameters => "");
            InitData alert = new InitData();
            alert.SetDictionary(new Dictionary<string, string> { { "ReplayMode", "SendingToServer" }, { "ModuleNumber", "999999" }, { "From", "cmd" }, { "To", "admins" }, { "Subject", subject }, { "Body", "C: is at 95%" } });
            // not closed: Mono 6.8 takes a minute to close a duplex session
            SerializableDictionary reply = server.Init(alert);
            Assert.True(reply.ContainsKey("ok"));

            string connectionString;
            using (EngineServiceProxy engine = Engine())
                connectionString = engine.GetConnectionString();
            using (SqlConnection connection = new SqlConnection(connectionString))
            using (SqlCommand command = new SqlCommand("SELECT Direction, ModuleNumber, Body FROM engine_messages WHERE Subject = @subject", connection))
            {
                command.Parameters.AddWithValue("@subject", subject);
                connection.Open();
                using (SqlDataReader reader = command.ExecuteReader())
                {
                    Assert.True(reader.Read());
                    Assert.Equal("in", reader.GetString(0));
                    Assert.Equal(999999, Convert.ToInt32(reader.GetValue(1)));
                    Assert.Equal("C: is at 95%", reader.GetString(2));
                }
            }
        }

        [Fact]
        public void UnreachableModuleGivesNoProxy()
        {
            Assert.Null(ModuleProxy.ModuleProxy.GetModuleService("127.0.0.1", "1", "", parameters => ""));
        }
    }
}
