/*
 * Saves mail server settings through one accessor and reads them back through a second accessor
 * opened on the same folder, so the test passes only if the settings reach CmaxsMail.db on disk.
 */
using System;
using System.IO;
using ExchangeDataAccessLib;
using Xunit;

namespace SPICS.Tests.Exchange
{
    public class MailServerInfoTests
    {
        [Fact]
        public void SavedMailServerInfoLoadsBackFromTheLiteDbFile()
        {
            string dir = Path.Combine(Path.GetTempPath(), "spics-mail-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            var accessor = new ExchangeDataAccessor();
            accessor.Initialize(dir);

            Assert.True(accessor.SaveMailServerInfo(new MailServerInfo
            {
                ID = 1, ACCOUNT_NAME = "office", SEND_PROTOCOL = MailProtocol.SMTP,
                SEND_SERVER = "127.0.0.1", SEND_PORT = 2525, INTERVAL = 10,
            }));

            var loaded = new ExchangeDataAccessor();
            loaded.Initialize(dir);
            MailServerInfo info = loaded.LoadMailServerInfo();
            Assert.True(File.Exists(Path.Combine(dir, "CmaxsMail.db")));
            Assert.Equal("127.0.0.1", info.SEND_SERVER);
            // SEND_PORT is a ushort, so the expected value is cast to match its type.
            Assert.Equal((ushort)2525, info.SEND_PORT);
            Assert.Equal(MailProtocol.SMTP, info.SEND_PROTOCOL);
            // With no record saved under ID 2 the load returns null instead of throwing, while the
            // call without an argument found the record saved with ID 1.
            Assert.Null(loaded.LoadMailServerInfo(2));
        }
    }
}
