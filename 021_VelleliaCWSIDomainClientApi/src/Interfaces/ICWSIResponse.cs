using Vellelia.CWSI.Domain.CommonApi.Entities;

namespace Vellelia.CWSI.Domain.ClientApi.Interfaces {
    /// <summary>
    /// Response from WEB API
    /// </summary>
    public interface ICWSIResponse {
        /// <summary>
        /// Status of the response
        /// </summary>
        Status Status { get; }
    }
    /// <summary>
    /// Generic response from WEB API
    /// </summary>
    /// <typeparam name="T"></typeparam>
    public interface ICWSIResponse<out T> : ICWSIResponse {
        /// <summary>
        /// The DTO result
        /// </summary>
        T DtoResult { get; }
    }
}
