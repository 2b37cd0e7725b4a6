using System;
using System.IO;
using Vellelia.CWSI.Domain.CommonApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Vellelia.CWSI.Domain.CommonApi.Extensions;
using ProtoBuf;

namespace Vellelia.CWSI.Infrastructure.Serialization
{
    /// <summary>
    /// Serializer implementation using protobuf.net
    /// </summary>
    /// <example>
    /// Message packets using this serializer are formed like this:
    /// HeaderData|MetaData|Payload
    /// where
    /// HeaderData == ServerApiVersion (1 byte) + MetadataLength (3 bytes)
    /// MetaData = serialized MessageMetadata object (protobuf binary format)
    /// Payload = serialized payload object (protobuf binary format)
    /// </example>
    public class ProtobufNetSerializer : ICWSISerializer
    {
        /// <summary>
        /// Written as the first byte of every packet this instance packs; RepackMetadata keeps the
        /// version byte of the incoming message instead.
        /// </summary>
        private readonly byte _version;
        /// <summary>
        /// One version byte plus three length bytes. Metadata always starts at offset 4 and the
        /// payload right after it.
        /// </summary>
        private const int HeaderLength = 4;

        /// <summary>
        /// ServerApi version that is used to pack CWSI packets
        /// </summary>
        public byte ServerApiVersion
        {
            get { return _version; }
        }


        /// <summary>
        /// Parameterized constructor
        /// </summary>
        /// <param name="version">Version of packets that storage service uses</param>
        public ProtobufNetSerializer(byte version)
        {
            _version = version;

            //Call prepareserializer for MessageMetadata since they are very often used types on mobile side.
            Serializer.PrepareSerializer<MessageMetadata>();
        }


        /// <summary>
        /// Packs the specified object
        /// </summary>
        /// <param name="metadata">Message metadata to pack into byte[]</param>
        /// <param name="payload">Payload information to pack into byte[]</param>
        /// <typeparam name="T"></typeparam>
        /// <returns></returns>
        public byte[] PackMessage<T>(MessageMetadata metadata, T payload)
        {
            using (MemoryStream messageStream = new MemoryStream())
            {
                //Version
                messageStream.WriteByte(_version);

                //MetadataLength and Metadata
                using (MemoryStream metadataBufferStream = new MemoryStream())
                {
                    Serializer.Serialize<MessageMetadata>(metadataBufferStream, metadata);
                    byte[] buffer = metadataBufferStream.ToArray();
                    // GetBytes returns four bytes, least significant first on little-endian hosts.
                    // Only the low three are written, so metadata length must stay within
                    // 16,777,215 bytes. For example, 300 bytes gives 2C 01 00 00 and the header
                    // gets 2C 01 00.
                    byte[] metadataLength = BitConverter.GetBytes(buffer.Length);
                    // The fourth, most significant byte is dropped; readers rebuild it as zero.
                    messageStream.Write(metadataLength, 0, HeaderLength - 1); //Skip an extra byte
                    messageStream.Write(buffer, 0, buffer.Length);
                }

                //Payload
                using (MemoryStream dataBufferStream = new MemoryStream())
                {
                    // The payload has no length field of its own. Its length is whatever remains
                    // after the metadata, so it must come last.
                    Serializer.Serialize<T>(dataBufferStream, payload);
                    byte[] buffer = dataBufferStream.ToArray();
                    messageStream.Write(buffer, 0, buffer.Length);
                }

                return messageStream.ToArray();
            }
        }

        /// <summary>
        /// Repacks new metadata to the message
        /// </summary>
        /// <param name="metadata">Message metadata to replace in current message</param>
        /// <param name="message">Input message that might have old metadata version</param>
        /// <remarks>
        /// 1) No any type checking is performed for updated metadata and/or payload
        /// then make sure that you know what you are doing!!! 
        /// 2) Metadata follows after the header, hence we don't examine the current metadata object
        /// in message to proceed with repacking message.
        /// </remarks>
        /// <returns>Repacked message</returns>
        public byte[] RepackMetadata(MessageMetadata metadata, byte[] message)
        {
            //Get current metadataLength
            byte[] bufferLen = new byte[HeaderLength];
            // Bytes 1 to 3 hold the little-endian metadata length.
            byte[] headerBuffer = message.GetBytes(1, HeaderLength - 1); //Skip the serverVersion
            bufferLen[0] = 0;
            // The three bytes fill positions 0 to 2 and position 3 stays zero from allocation, so
            // ToInt32 reads the 24-bit value. For example, 2C 01 00 becomes 2C 01 00 00, which is
            // 300.
            Array.Copy(headerBuffer, 0, bufferLen, 0, HeaderLength - 1);
            int currentMetaDataLength = BitConverter.ToInt32(bufferLen, 0);
            // Rejects negative lengths and lengths running past the end, so payloadLength below is
            // never negative.
            CheckMetadataLength(message, currentMetaDataLength);
            // For example, a 1000-byte message with 300 bytes of metadata has 1000 - 300 - 4 = 696
            // payload bytes.
            int payloadLength = message.Length - currentMetaDataLength - HeaderLength;

            // Only the metadata is replaced. The version byte and the payload bytes are copied
            // unchanged, whatever their type.
            using (MemoryStream messageStream = new MemoryStream())
            {
                //Version
                messageStream.Write(message, 0, 1); //byte[0]

                //MetadataLength and Metadata
                using (MemoryStream metadataBufferStream = new MemoryStream())
                {
                    Serializer.Serialize<MessageMetadata>(metadataBufferStream, metadata);
                    byte[] buffer = metadataBufferStream.ToArray();
                    byte[] metadataLength = BitConverter.GetBytes(buffer.Length);
                    messageStream.Write(metadataLength, 0, HeaderLength - 1); //Skip an extra byte
                    messageStream.Write(buffer, 0, buffer.Length);
                }

                //Payload
                messageStream.Write(message, currentMetaDataLength + HeaderLength, payloadLength);

                return messageStream.ToArray();
            }
        }

        /// <summary>
        /// Packs the message with no payload
        /// </summary>
        /// <param name="metadata">Message metadata</param>
        /// <returns>Serialized message with no payload information</returns>
        public byte[] PackNoPayloadMessage(MessageMetadata metadata)
        {
            // Produces header and metadata only. GetPayload on the result returns an empty array
            // and GetPayload<T> returns default(T).
            using (MemoryStream messageStream = new MemoryStream())
            {
                //Version
                messageStream.WriteByte(_version);

                //MetadataLength and Metadata
                using (MemoryStream metadataBufferStream = new MemoryStream())
                {
                    Serializer.Serialize<MessageMetadata>(metadataBufferStream, metadata);
                    byte[] buffer = metadataBufferStream.ToArray();
                    byte[] metadataLength = BitConverter.GetBytes(buffer.Length);
                    messageStream.Write(metadataLength, 0, HeaderLength - 1); //Skip an extra byte
                    messageStream.Write(buffer, 0, buffer.Length);
                }

                return messageStream.ToArray();
            }
        }

        /// <summary>
        /// Gets the message metadata
        /// </summary>
        /// <param name="message">The CWSI compatible message</param>
        /// <returns>Message metadata</returns>
        public MessageMetadata GetMessageMetadata(byte[] message)
        {
            // Same 24-bit length decoding as RepackMetadata.
            byte[] bufferLen = new byte[4];
            byte[] headerBuffer = message.GetBytes(1, HeaderLength - 1); //Skip the serverVersion

            bufferLen[0] = 0;
            Array.Copy(headerBuffer, 0, bufferLen, 0, HeaderLength - 1);
            int metaDataLength = BitConverter.ToInt32(bufferLen, 0);
            // Must run before the metadata slice is taken so a corrupt header fails with
            // ArgumentException.
            CheckMetadataLength(message, metaDataLength);

            MessageMetadata metadata;
            // Metadata occupies bytes 4 to 4 + length - 1.
            using (MemoryStream metadataStream = new MemoryStream(message.GetBytes(4, metaDataLength)))
            {
                metadata = Serializer.Deserialize<MessageMetadata>(metadataStream);
            }

            return metadata;
        }

        /// <summary>
        /// Gets the payload information of the specified message
        /// </summary>
        /// <param name="message">The CWSI message that contains payload information.</param>
        /// <typeparam name="T">The payload data type</typeparam>
        /// <returns>The payload information of </returns>
        public T GetPayload<T>(byte[] message)
        {
            byte[] payload = GetPayload(message);

            //Return empty payload
            if (payload == null || payload.Length == 0)
                return default(T);

            T data;
            using (MemoryStream dataStream = new MemoryStream(payload))
            {
                data = Serializer.Deserialize<T>(dataStream);
            }

            return data;
        }

        /// <summary>
        /// Gets the payload information of the specified message
        /// </summary>
        /// <param name="message">The CWSI message that contains payload information.</param>
        /// <returns>The payload information of </returns>
        public byte[] GetPayload(byte[] message)
        {
            byte[] bufferLen = new byte[4];
            byte[] headerBuffer = message.GetBytes(1, HeaderLength - 1); //Skip the serverVersion

            bufferLen[0] = 0;
            Array.Copy(headerBuffer, 0, bufferLen, 0, HeaderLength - 1);
            // dataLen is the offset where the payload starts. For example, 300 bytes of metadata
            // puts it at 304.
            int dataLen = BitConverter.ToInt32(bufferLen, 0) + HeaderLength;
            // Checks the bare metadata length, so dataLen is at most message.Length and the
            // remaining count below is never negative.
            CheckMetadataLength(message, dataLen - HeaderLength);

            return message.GetBytes(dataLen, message.Length - dataLen);
        }

        /// <summary>
        /// Ensures that the metadata length from the header fits inside the message
        /// </summary>
        /// <param name="message">The CWSI message</param>
        /// <param name="metadataLength">Metadata length read from the message header</param>
        private static void CheckMetadataLength(byte[] message, int metadataLength)
        {
            // The upper bound leaves room for the 4-byte header. A message shorter than the header
            // gives a negative bound, so any length is rejected.
            if (metadataLength < 0 || metadataLength > message.Length - HeaderLength)
                throw new ArgumentException("Metadata length in the header exceeds the message size.", "message");
        }
    }
}
