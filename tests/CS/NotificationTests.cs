/*
 * Checks that EmptyMessage can be used wherever an IMessageType is expected.
 */
using Milarex.Libraries.Notification;
using Xunit;

public class NotificationTests
{
    [Fact]
    public void EmptyMessageIsAMessageType()
    {
        Assert.IsAssignableFrom<IMessageType>(new EmptyMessage());
    }
}
