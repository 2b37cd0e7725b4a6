using Vellelia.CWSI.Domain.ClientApi.Assembly;

// The client API (DTO) version that this build of the entities follows; CWSIClientConfiguration
// reads it, and a device is compared with it part by part.
[assembly: ClientApiVersion("1.0")]
