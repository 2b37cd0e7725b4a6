/*
 * Wraps a Status, and in the generic form a result object of type T as well. Only the constructors
 * set these values, and DtoResult may be null.
 */
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi.Entities;

namespace Vellelia.CWSI.Domain.ClientApi
{
    public class CWSIResponse: ICWSIResponse
    {
        public Status Status { get; private set; }

        public CWSIResponse(Status status)
        {
            Status = status;
        }
    }

    public class CWSIResponse<T> : CWSIResponse, ICWSIResponse<T>
    {
        public T DtoResult { get; private set; }

        public CWSIResponse(Status status, T dto) : base(status)
        {
            DtoResult = dto;
        }
    }
}
