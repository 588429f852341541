/*
 * Holds a section modifier option together with its numeric value. The constructor sets both, and
 * Option and Value only read them back. Dispose releases nothing.
 */
using System;
using msclr;

namespace GsaAPI
{
  public class SectionModifierAttribute : IDisposable
  {
    public SectionModifierAttribute(SectionModifierOptionType iOption, double dValue)
    {
      m_iOption = iOption;
      m_dValue = dValue;
    }
    private SectionModifierOptionType m_iOption = SectionModifierOptionType.BY;
    private double m_dValue = 1.0;
  /// <summary>
  /// Keeps the field defaults: option BY and value 1.0.
  /// </summary>
  public SectionModifierAttribute()
  {
  }
  // Option
  public SectionModifierOptionType Option
  {
    get
    {
      return m_iOption;
    }
  }
  // Value
  public double Value
  {
    get
    {
      return m_dValue;
    }
  }
  #region IDisposable members
  protected virtual void Dispose(bool mDisposing)
  {
  }
  public void Dispose()
  {
    this.Dispose(true);
    GC.SuppressFinalize(this);
  }
  #endregion
  }
}
