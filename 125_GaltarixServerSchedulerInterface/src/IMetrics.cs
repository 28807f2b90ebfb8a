namespace Galtarix.Server.Scheduler.Interface
{
    /// <summary>
    /// Common type of the metrics that travel with a SchedulerTask (Times, TaskMetrics,
    /// DocumentMetrics, TrainingResults); MetricsExtensions finds each one by its concrete type.
    /// </summary>
    public interface IMetrics
    {
    }
}
