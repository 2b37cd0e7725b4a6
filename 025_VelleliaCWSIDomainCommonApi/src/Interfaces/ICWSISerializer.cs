/*
 * Converts between byte messages and a MessageMetadata header plus an optional typed or raw
 * payload, and can rebuild a message with new metadata.
 */
using Vellelia.CWSI.Domain.CommonApi.Entities;

namespace Vellelia.CWSI.Domain.CommonApi.Interfaces
{
	public interface ICWSISerializer
	{
		byte[] PackMessage<T>(MessageMetadata metadata, T payload);
		byte[] PackNoPayloadMessage(MessageMetadata metadata);

		byte ServerApiVersion { get; }
		MessageMetadata GetMessageMetadata(byte[] message);
		T GetPayload<T>(byte[] message);
		byte[] GetPayload(byte[] message);

		byte[] RepackMetadata(MessageMetadata metadata, byte[] message);
	}
}
