using System;

namespace GsaAPI
{
  public class GsaApiException : System.Exception
  {
    private ApiExceptionCode m_exceptionCode;
    private string m_extraInformation;

    public GsaApiException(ApiExceptionCode exceptionCode, string message, string extraInformation) : base(message)
    {
      m_exceptionCode = exceptionCode;
      m_extraInformation = extraInformation;
    }

    /// <summary>
    /// ExtraInformation stays null with this constructor.
    /// </summary>
    public GsaApiException(ApiExceptionCode exceptionCode, string message) : base(message)
    {
      m_exceptionCode = exceptionCode;
    }

    /// <summary>
    /// Code keeps the enum's default value and ExtraInformation stays null.
    /// </summary>
    public GsaApiException(string message) : base(message)
    {
    }

    public ApiExceptionCode Code
    {
      get
      {
        return m_exceptionCode;
      }
    }

    public string ExtraInformation
    {
      get
      {
        return m_extraInformation;
      }
    }
  }
}
