using System.ServiceModel.Channels;
using ModuleComm.Commons.MessageEncryptor;
using Xunit;

namespace CallerService.Tests
{
    /// <summary>
    /// The encrypting encoder (022) with the EncKey and EncIV of App.config.
    /// </summary>
    public class MessageEncryptorTests
    {
        static MessageEncoder Encoder()
        {
            return new MessageEncryptorBindingElement().CreateMessageEncoderFactory().Encoder;
        }

        [Fact]
        public void ReceiverReadsALaterMessageWithoutTheEarlierOnes()
        {
            MessageEncoder sender = Encoder();
            MessageVersion version = sender.MessageVersion;
            sender.WriteMessage(Message.CreateMessage(version, "urn:first"), 4096, BufferManager.CreateBufferManager(65536, 65536), 0);
            var second = sender.WriteMessage(Message.CreateMessage(version, "urn:second"), 4096, BufferManager.CreateBufferManager(65536, 65536), 0);
            Assert.Equal("urn:second", Encoder().ReadMessage(second, BufferManager.CreateBufferManager(65536, 65536), null).Headers.Action);
        }
    }
}
