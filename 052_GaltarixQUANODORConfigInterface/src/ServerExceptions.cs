using System.Runtime.Serialization;

namespace Galtarix.QUANODOR.Global
{
  /// <summary>
  /// Detail of the typed faults (FaultException&lt;ServerExceptions&gt;) that the server operations declare.
  /// </summary>
  [DataContract]
  public class ServerExceptions
  {
    [DataMember(Order = 1)]
    public eExceptionType m_ExceptionType;

    [DataMember(Order = 2)]
    public eExceptionClass m_ExceptionClass;

    public ServerExceptions(eExceptionType exceptionType, eExceptionClass exceptionClass = default(eExceptionClass))
    {
      m_ExceptionType = exceptionType;
      m_ExceptionClass = exceptionClass;
    }
  }
}
