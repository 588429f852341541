/*
 * Owns a single native DataApi instance and destroys it on Dispose or finalization. Attach and
 * op_Assign replace the held instance, destroying the previous one first. get and the implicit
 * conversion hand out the raw pointer without giving up ownership.
 */
using System;

/// <summary>
/// Owning pointer to a native data API instance.
/// </summary>
internal unsafe class DataApiPointer : IDisposable
{
  private Pellenex.DataApi* _ptr;

  public DataApiPointer()
  {
    _ptr = null;
  }

  /// <summary>
  /// Destroys and frees the held instance if there is one.
  /// </summary>
  private void Release()
  {
    Pellenex.DataApi* ptr = _ptr;
    if (ptr != null)
    {
      Pellenex.DataApi.Destroy(ptr);
      NativeHeap.Delete(ptr, 48);
      _ptr = null;
    }
    GC.KeepAlive(this);
  }

  /// <summary>
  /// Returns this object, so assignments can be chained while ownership passes through Attach.
  /// </summary>
  public DataApiPointer op_Assign(Pellenex.DataApi* ptr)
  {
    Attach(ptr);
    return this;
  }

  public Pellenex.DataApi* get()
  {
    return _ptr;
  }

  /// <summary>
  /// The raw pointer stays owned by this object; callers must not destroy it.
  /// </summary>
  public static implicit operator Pellenex.DataApi*(DataApiPointer pointer)
  {
    return pointer._ptr;
  }

  // Takes ownership of a new instance, releasing the one held before.
  public void Attach(Pellenex.DataApi* ptr)
  {
    // A null argument is ignored and the current instance is kept. The same pointer passed again
    // is also ignored, so it is never destroyed while still held.
    if (ptr != null)
    {
      Pellenex.DataApi* current = _ptr;
      if (current != ptr)
      {
        if (current != null)
        {
          Pellenex.DataApi.Destroy(current);
          NativeHeap.Delete(current, 48);
        }
        _ptr = ptr;
      }
    }
  }

  protected virtual void Dispose(bool disposing)
  {
    Release();
  }

  ~DataApiPointer()
  {
    Dispose(false);
  }

  public void Dispose()
  {
    Dispose(true);
    GC.SuppressFinalize(this);
    GC.KeepAlive(this);
  }
}
