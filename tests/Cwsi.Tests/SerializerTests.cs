/*
 * Checks that ProtobufNetSerializer packs message metadata and a payload into one byte array and
 * reads both back. The number given to the serializer's constructor becomes byte 0 of a packed
 * message, and the tests check which number survives when the metadata is replaced. Every test's
 * metadata comes from the Metadata helper, with fresh GUIDs and sequence number 7.
 */
using System;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Vellelia.CWSI.Infrastructure.Serialization;
using Xunit;

namespace Cwsi.Tests
{
    public class SerializerTests
    {
        private static MessageMetadata Metadata(ClientMethod method) => new MessageMetadata
        {
            SourceGuid = Guid.NewGuid(),
            DestinationGuid = Guid.NewGuid(),
            ClientMethod = method,
            SequenceNumber = 7
        };

        [Fact]
        public void PackedMessageUnpacksToItsMetadataAndPayload()
        {
            var serializer = new ProtobufNetSerializer(3);
            var metadata = Metadata(ClientMethod.GetCalibratorInfo);
            var payload = new ClientListRequest { ClientType = ClientType.Calibrator, UserId = "user" };

            var message = serializer.PackMessage(metadata, payload);

            // The constructor's 3 lands in byte 0. Source and destination, set through SourceGuid
            // and DestinationGuid, are compared through Source and Destination after the round
            // trip.
            Assert.Equal(3, message[0]);
            var unpacked = serializer.GetMessageMetadata(message);
            Assert.Equal(metadata.Source, unpacked.Source);
            Assert.Equal(metadata.Destination, unpacked.Destination);
            Assert.Equal(ClientMethod.GetCalibratorInfo, unpacked.ClientMethod);
            Assert.Equal(7, unpacked.SequenceNumber);
            var unpackedPayload = serializer.GetPayload<ClientListRequest>(message);
            Assert.Equal(ClientType.Calibrator, unpackedPayload.ClientType);
            Assert.Equal("user", unpackedPayload.UserId);
        }

        [Fact]
        public void RepackingReplacesTheMetadataAndKeepsVersionAndPayload()
        {
            var message = new ProtobufNetSerializer(3).PackMessage(Metadata(ClientMethod.GetCalibratorInfo), new ClientListRequest { UserId = "user" });
            var answer = Metadata(ClientMethod.GetCalibratorInfo);
            answer.SetCallbackForClientErrorReturn();

            // Repacked by a serializer built with 9, the message still starts with 3, the byte of
            // the message it was given. The new metadata, switched by
            // SetCallbackForClientErrorReturn to the callback method, replaces the old, and the
            // payload is kept.
            var repacked = new ProtobufNetSerializer(9).RepackMetadata(answer, message);

            Assert.Equal(3, repacked[0]);
            // A serializer whose number differs from the message's byte 0 still reads the message.
            var serializer = new ProtobufNetSerializer(9);
            Assert.Equal(ClientMethod.GetCalibratorInfoCb, serializer.GetMessageMetadata(repacked).ClientMethod);
            Assert.Equal("user", serializer.GetPayload<ClientListRequest>(repacked).UserId);
        }

        [Fact]
        public void MessageWithoutPayloadGivesNoPayloadAndABadHeaderIsRefused()
        {
            var serializer = new ProtobufNetSerializer(1);
            var message = serializer.PackNoPayloadMessage(Metadata(ClientMethod.ReserveCalibrator));

            // With no payload, the raw payload is empty and the typed read gives null rather than
            // throwing.
            Assert.Empty(serializer.GetPayload(message));
            Assert.Null(serializer.GetPayload<ClientListRequest>(message));

            // Byte 0 is left unchanged, so the refusal below comes from the overwritten byte 1
            // alone.
            message[1] = 0xFF;
            Assert.Throws<ArgumentException>(() => serializer.GetMessageMetadata(message));
        }
    }
}
