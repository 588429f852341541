using System;
using StandardLibrary;

namespace GsaAPI
{
  public sealed partial class StartupController : System.IDisposable
  {
    /// <summary>
    /// One count is shared by every instance. The engine controllers are freed only when it falls
    /// to zero.
    /// </summary>
    private static int m_ReferencesCount = 0;

    private bool m_controllersReleased = false;

    private static unsafe HINSTANCE__* m_assemblyModule;
    private static unsafe Pellenex.GwDat.CStartupController* m_gwdatStartupController;
    private static unsafe Pellenex.GsaAnalysisManager.CStartupController* m_gsaanalysismanagerStartupController;
    internal StartupController(System.String application, System.Reflection.Assembly assembly)
    {
      Initialise(
        application: application, 
        assembly: assembly);
    }

    private void DisposeManaged()
    {
      ReleaseControllers();
    }

    private unsafe void ReleaseControllers()
    {
      if (m_controllersReleased)
      {
        return;
      }
      m_controllersReleased = true;
      m_ReferencesCount = m_ReferencesCount - 1;
      if (m_ReferencesCount == 0)
      {
        // The analysis manager controller is torn down before the GwDat one. Each is skipped if
        // null.
        Pellenex.GsaAnalysisManager.CStartupController* analysisManagerController = m_gsaanalysismanagerStartupController;
        if (analysisManagerController != null)
        {
          Module1.ets(analysisManagerController);
          Module1.delete((void*)analysisManagerController, (ulong)1);
        }
        Pellenex.GwDat.CStartupController* gwdatController = m_gwdatStartupController;
        if (gwdatController != null)
        {
          Module1.ett(gwdatController);
          Module1.delete((void*)gwdatController, (ulong)8);
        }
      }
    }

    /// <summary>
    /// Both branches end in ReleaseControllers, which decrements the shared count at most once per
    /// instance, so a repeated Dispose has no further effect.
    /// </summary>
    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
    protected void Dispose([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
    {
      if (disposing)
      {
        DisposeManaged();
      }
      else
      {
        ReleaseControllers();
      }
    }

    public void Dispose()
    {
      Dispose(
        disposing: true);
      // Skips finalization so the count is not decremented a second time for this instance.
      System.GC.SuppressFinalize(obj: this);
    }
  }
}
