namespace Syveza.BatchFlow4.Updater
{
	/// <summary>
	/// The outcome of an action: its status and the entity it produced.
	/// </summary>
	public class ActionResult<T>
	{
		public ActionResult(T entity, ActionResultStatus status)
		{
			Entity = entity;
			Status = status;
		}

		public T Entity { get; private set; }
		public ActionResultStatus Status { get; private set; }
	}
}
