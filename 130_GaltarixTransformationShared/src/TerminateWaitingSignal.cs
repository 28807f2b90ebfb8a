/*
 * Holds one flag that stays true from Set until Reset. Check only reads it.
 */
namespace Galtarix.Transformation.Shared
{
  public class TerminateWaitingSignal
  {
    private bool _signal;

    public void Set()
    {
      _signal = true;
    }

    public void Reset()
    {
      _signal = false;
    }

    public bool Check()
    {
      return _signal;
    }
  }
}
