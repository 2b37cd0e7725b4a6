/*
 * Checks that a MessageMetadata keeps its ends, client method, calibrator id and status through a
 * protobuf-net write and read on a memory stream. It then checks that the received copy can be
 * turned into an error reply addressed back to the sender. The reply helpers run on the
 * deserialized object, so the check also covers state that comes back from the wire rather than
 * from the constructor.
 */
using System.IO;
using ProtoBuf;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Xunit;

namespace Interfaces.Tests
{
    public class CommonApiTests
    {
        [Fact]
        public void MessageMetadataSurvivesProtobufRoundTrip()
        {
            var sent = new MessageMetadata
            {
                Source = "11111111-1111-1111-1111-111111111111",
                Destination = "22222222-2222-2222-2222-222222222222",
                ClientMethod = ClientMethod.GetCalibratorInfo,
                CalibratorId = "CAL-7",
                Status = new Status { Code = HttpStatusCode.NotFound, Message = "missing" },
            };

            MessageMetadata received;
            using (var stream = new MemoryStream())
            {
                Serializer.Serialize(stream, sent);
                // Serialize leaves the position at the end of what it wrote; without the rewind
                // Deserialize would start at the end, find no fields and return a default object.
                stream.Position = 0;
                received = Serializer.Deserialize<MessageMetadata>(stream);
            }

            // The two ends are compared through their Guid properties, so both sides must parse
            // the same identifiers.
            Assert.Equal(sent.SourceGuid, received.SourceGuid);
            Assert.Equal(sent.DestinationGuid, received.DestinationGuid);
            Assert.Equal(ClientMethod.GetCalibratorInfo, received.ClientMethod);
            Assert.Equal("CAL-7", received.CalibratorId);
            Assert.Equal(HttpStatusCode.NotFound, received.Status.Code);
            Assert.Equal("missing", received.Status.Message);

            // An error reply turns the odd request into its even callback and swaps the ends.
            received.SetCallbackForClientErrorReturn();
            received.BounceBack();
            Assert.Equal(ClientMethod.GetCalibratorInfoCb, received.ClientMethod);
            Assert.Equal(sent.Source, received.Destination);
        }
    }
}
