using Vellelia.CWSI.Domain.CommonApi.Entities;

namespace Vellelia.CWSI.Domain.ClientApi.Interfaces
{
    /// <summary>
    /// The status codes that callers compare an ICWSIResponse's Status.Code with.
    /// </summary>
    public static class ResponseStatusCode
    {
        public const HttpStatusCode OK = HttpStatusCode.Ok;
    }
}
