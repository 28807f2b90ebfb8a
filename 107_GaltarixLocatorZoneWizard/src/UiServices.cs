namespace Galtarix.Locator.ZoneWizard
{
  using System;
  using System.Windows;
  using System.Windows.Input;
  using System.Windows.Threading;

  /// <summary>
  /// Helper class handling the states and related properties that manage the UI appearance.
  /// </summary>
  public static class UiServices
  {
    /// <summary>
    /// Indicated that the TestMode is running.
    /// </summary>
    public static bool RunningInTestMode { get; set; }

    /// <summary>
    /// Sets the cursor to busy state.
    /// </summary>
    public static void SetBusyState()
    {
      // In test mode the cursor is left alone and no timer is started.
      if (RunningInTestMode)
      {
        return;
      }

      SetBusyState(true);
    }

    /// <summary>
    /// Sets the cursor to given busy state.
    /// </summary>
    /// <param name="busy">Indicates if the cursor should be busy or not.</param>
    private static void SetBusyState(bool busy)
    {
      // Repeated calls while already busy do nothing, so at most one reset timer is pending.
      if (busy != _isBusy)
      {
        _isBusy = busy;
        // OverrideCursor applies to the whole application; null gives each element its own cursor
        // back.
        Mouse.OverrideCursor = busy ? Cursors.Wait : null;

        if (_isBusy)
        {
          // The timer starts when created and fires once the dispatcher reaches ApplicationIdle,
          // after the queued work has run. The dispatcher keeps the running timer alive, so the
          // discarded reference is enough.
          var _ = new DispatcherTimer(TimeSpan.FromSeconds(0), DispatcherPriority.ApplicationIdle, dispatcherTimer_Tick, Application.Current.Dispatcher);
        }
      }
    }

    /// <summary>
    /// Refreshes the busy-cursor.
    /// </summary>
    /// <param name="sender">Not used.</param>
    /// <param name="e">Not used.</param>
    private static void dispatcherTimer_Tick(object sender, EventArgs e)
    {
      var dispatcherTimer = sender as DispatcherTimer;
      if (dispatcherTimer != null)
      {
        SetBusyState(false);
        dispatcherTimer.Stop();
      }
    }

    /// <summary>
    /// Holds the busy state.
    /// </summary>
    private static bool _isBusy;
  }
}
