/*
 * Tests the Config settings singleton: defaults when no file exists, saving to and reloading from
 * settings.xml, case-insensitive lookup by name, and defaults again when the file is corrupt. The
 * constructor builds the file path from the first line of SettingsPath.txt beside the Config
 * assembly, under the common application-data folder. It then remembers the shared instance's
 * connection string and deletes the file. Dispose puts the string back and deletes the file again,
 * so every test starts without a file and later tests see an unchanged Config.Instance.
 */
using System;
using System.IO;
using AppConfig;
using Xunit;

namespace AppConfig.Tests
{
    public class ConfigTests : IDisposable
    {
        // LoadSettings is protected: a fresh load, as Config.Instance makes on first use.
        private class Loader : ConfigurationBase
        {
            public static Config Load() { return LoadSettings<Config>(); }
        }

        private readonly string m_strSettingsFile;
        private readonly string m_strConnection;

        public ConfigTests()
        {
            // Indexing [0] throws if SettingsPath.txt is empty, so every test fails in setup
            // rather than using a wrong folder.
            string folder = File.ReadAllLines(Path.Combine(Path.GetDirectoryName(typeof(Config).Assembly.Location), "SettingsPath.txt"))[0];
            m_strSettingsFile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), folder, "settings.xml");
            // Config.Instance lives for the whole process, so this value is what Dispose restores
            // after SetValueByName calls.
            m_strConnection = Config.Instance.ConnectionString;
            File.Delete(m_strSettingsFile);
        }

        public void Dispose()
        {
            Config.Instance.ConnectionString = m_strConnection;
            File.Delete(m_strSettingsFile);
        }

        [Fact]
        public void LoadWithNoSettingsFileGivesTheDefaults()
        {
            // The expected value comes from a new Config, so the test follows whatever defaults
            // its constructor sets.
            Assert.Equal(new Config().ConnectionString, Loader.Load().ConnectionString);
        }

        [Fact]
        public void ValueSetByNameAndSavedIsReadBackByAFreshLoad()
        {
            Config.Instance.SetValueByName("ConnectionString", "Data Source=saved.db");
            Config.Instance.SaveSettings();

            // Checks the file lands at the path the constructor built, not only that the value
            // survives.
            Assert.True(File.Exists(m_strSettingsFile));
            Assert.Equal("Data Source=saved.db", Loader.Load().ConnectionString);
        }

        [Fact]
        public void NamesMatchInAnyCasing()
        {
            Config.Instance.SetValueByName("CONNECTIONSTRING", "Data Source=upper.db");

            Assert.Equal("Data Source=upper.db", Config.Instance.GetValueByName("connectionstring"));
            Assert.True(Config.Instance.ContainsSetting("connectionString"));
        }

        [Fact]
        public void UnknownNameReadsNothingAndWritesNothing()
        {
            string before = Config.Instance.ConnectionString;
            // An unknown name must neither throw nor touch ConnectionString; the assertion below
            // compares it with the value read first.
            Config.Instance.SetValueByName("NoSuchSetting", "x");

            Assert.Null(Config.Instance.GetValueByName("NoSuchSetting"));
            Assert.False(Config.Instance.ContainsSetting("NoSuchSetting"));
            Assert.Equal(before, Config.Instance.ConnectionString);
        }

        [Fact]
        public void CorruptSettingsFileLoadsTheDefaults()
        {
            Directory.CreateDirectory(Path.GetDirectoryName(m_strSettingsFile));
            // The unclosed element makes the XML unreadable; the load is expected to fall back to
            // defaults instead of throwing.
            File.WriteAllText(m_strSettingsFile, "<Config><ConnectionString>unclosed");

            Assert.Equal(new Config().ConnectionString, Loader.Load().ConnectionString);
        }
    }
}
