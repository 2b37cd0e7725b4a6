using System;

namespace DordaLixInterface
{
  /// <summary>
  /// Exception that's thrown when the communication with the peripheral does not
  /// go according to plan.
  /// </summary>
  [Serializable]
  public class CommunicationException : ApplicationException
  {
    /// <summary>
    /// The status is assigned only in the constructors and has no setter, so it never changes after
    /// the exception is built.
    /// </summary>
    private ComStatus m_status;
    /// <summary>
    /// Creates a new <see cref="CommunicationException"/> instance.
    /// </summary>
    /// <param name="message">The error message.</param>
    public CommunicationException(string message)
      : base(message)
    {
      // The constructors that take no status report ERR_ERROR, so Status is never left at its
      // default.
      m_status = ComStatus.ERR_ERROR;
    }

    /// <summary>
    /// Creates a new <see cref="CommunicationException"/> instance.
    /// </summary>
    /// <param name="message">The error message.</param>
    /// <param name="innerException">Inner exception.</param>
    public CommunicationException(string message, Exception innerException)
      : base(message, innerException)
    {
      m_status = ComStatus.ERR_ERROR;
    }

    /// <summary>
    /// Creates a new <see cref="CommunicationException"/> instance.
    /// </summary>
    /// <param name="message">The error message.</param>
    /// <param name="innerException">Inner exception.</param>
    /// <param name="status">ComStatus error value</param>
    public CommunicationException(string message, Exception innerException, ComStatus status)
      : base(message, innerException)
    {
      m_status = status;
    }

    /// <summary>
    /// Creates a new <see cref="CommunicationException"/> instance.
    /// </summary>
    /// <param name="status">ComStatus error value</param>
    public CommunicationException(ComStatus status)
    {
      // No message is passed to the base class, so Message falls back to the framework's default
      // exception text.
      m_status = status;
    }

    /// <summary>
    /// Creates a new <see cref="CommunicationException"/> instance.
    /// </summary>
    /// <param name="message">Exception message</param>
    /// <param name="status">ComStatus error value</param>
    public CommunicationException(string message, ComStatus status):base(message)
    {
      m_status = status;
    }

    /// <summary>
    /// Gets the ComStatus error value
    /// </summary>
    public ComStatus Status
    {
      get { return m_status; }
    }
  }
}
