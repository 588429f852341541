/*
 * Collects disposable marshalling objects in a list and disposes each of them when the context is
 * disposed. There is no finalizer, so items are disposed only on an explicit Dispose call.
 */
using System;
using System.Collections.Generic;

namespace msclr.interop
{
  internal class marshal_context : IDisposable
  {
    internal readonly LinkedList<object> _clean_up_list = new LinkedList<object>();

    public marshal_context()
    {
    }

    /// <summary>
    /// Disposes items in list order; entries that are not IDisposable are skipped.
    /// </summary>
    protected virtual void Dispose(bool disposing)
    {
      if (disposing)
      {
        // clean up...
        foreach (object item in _clean_up_list)
        {
          IDisposable disposable = item as IDisposable;
          if (disposable != null)
          {
            disposable.Dispose();
          }
        }
        GC.KeepAlive(this);
      }
    }

    public void Dispose()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
      GC.KeepAlive(this);
    }
  }
}
