/// <summary>
/// Holds one validation message: its source, its message, an optional detail, and the local time
/// the entry was created. The two-argument constructor sets the detail to an empty string. All
/// fields are set once in the constructor and only read afterwards.
/// </summary>
internal sealed class ValidationLogEntry : EventBase
{
	private System.DateTime timestamp;

	private ValidationSource source;

	private string message;

	private string detail;

	public ValidationLogEntry(ValidationSource source, string message)
		: this(source, message, string.Empty)
	{
	}

	public ValidationLogEntry(ValidationSource source, string message, string detail)
	{
		timestamp = System.DateTime.Now;
		this.source = source;
		this.message = message;
		this.detail = detail;
	}

	public System.DateTime GetTimestamp()
	{
		return timestamp;
	}

	public ValidationSource GetSource()
	{
		return source;
	}

	public string GetMessage()
	{
		return message;
	}

	public string GetDetail()
	{
		return detail;
	}
}
