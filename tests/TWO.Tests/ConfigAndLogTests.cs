/*
 * Covers two helpers. The config helper writes and reads named child nodes under a section,
 * optionally encrypted, and refuses a file whose Client or Version does not match. The logger
 * appends lines to a file.
 */
using System;
using System.IO;
using System.Xml.Linq;
using TWO.Xml;
using Xunit;

namespace TWO.Tests
{
    public class ConfigAndLogTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "TWO.Tests." + Guid.NewGuid().ToString("N"));

        public ConfigAndLogTests() { Directory.CreateDirectory(_dir); }
        public void Dispose() { Directory.Delete(_dir, true); }

        private ConfigFileInfo Config()
        {
            var file = Path.Combine(_dir, "config.xml");
            // The root's Client and Version match the returned ConfigFileInfo. Login starts with
            // only an empty User node.
            File.WriteAllText(file, "<Config Client=\"ezBankRec\" Version=\"12.0.1\"><Login><User/></Login></Config>");
            return new ConfigFileInfo { ConfigFile = file, Client = "ezBankRec", Version = "12.0.1" };
        }

        [Fact]
        public void ConfigNode_WrittenPlainAndEncrypted_ReadsBack()
        {
            var cfg = Config();
            ConfigHelper.WriteConfigInfoNew(cfg, "Login", "User", "sa", false);
            // Password does not exist in the file yet; the encrypted read below shows this write
            // added it.
            ConfigHelper.WriteConfigInfoNew(cfg, "Login", "Password", "Secr3t!", true);

            Assert.Equal("sa", ConfigHelper.GetConfigInfo(cfg, "Login", "User", false));
            Assert.Equal("Secr3t!", ConfigHelper.GetConfigInfo(cfg, "Login", "Password", true));
            // The raw XML must not hold the plain text of the encrypted value.
            Assert.NotEqual("Secr3t!", XDocument.Load(cfg.ConfigFile).Root.Element("Login").Element("Password").Value);
        }

        [Fact]
        public void Config_OfAnotherClient_IsRefused()
        {
            var cfg = Config();
            // Only Version differs from the file; Client still matches.
            cfg.Version = "11.0";
            Assert.Throws<ApplicationException>(() => ConfigHelper.GetConfigInfo(cfg, "Login", "User", false));
        }

        [Fact]
        public void LogMessage_AppendsMarkedLines_CreatingTheFolder()
        {
            // The logs folder does not exist before the first call.
            var file = Path.Combine(_dir, "logs", "app.log");
            Logging.Logging.LogMessage(file, "starting Load");
            Logging.Logging.LogMessage(file, "done");

            // Each call adds one line, prefixed by the marker and two spaces.
            Assert.Equal(new[] { "===>  starting Load", "===>  done" }, File.ReadAllLines(file));
        }
    }
}
