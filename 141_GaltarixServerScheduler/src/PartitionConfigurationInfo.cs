/*
 * Records a target and current EP count taken at a given time.
 */
using System;

namespace Galtarix.Server.Scheduler
{
  public class PartitionConfigurationInfo
  {
    public double TargetEPCount;
    public double CurrentEPCount;
    public DateTime Time;
  }
}
