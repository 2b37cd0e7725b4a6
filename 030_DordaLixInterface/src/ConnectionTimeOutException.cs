using System;

namespace DordaLixInterface
{
  /// <summary>
  /// Exception that's thrown when a timeout occurs while communicating
  /// with the peripheral.
  /// </summary>
  [Serializable]
  public class ConnectionTimeOutException : ApplicationException
  {
    /// <summary>
    /// Creates a new <see cref="ConnectionTimeOutException"/> instance.
    /// </summary>
    /// <param name="message">The error message.</param>
    public ConnectionTimeOutException(string message)
      : base(message)
    {
    }

    /// <summary>
    /// Creates a new <see cref="ConnectionTimeOutException"/> instance.
    /// </summary>
    /// <param name="message">The error message.</param>
    /// <param name="innerException">Inner exception.</param>
    public ConnectionTimeOutException(string message,  Exception innerException)
      : base(message, innerException)
    {
    }
  }
}
