// Stand-in for agsXMPP.protocol.client.Message: MainModule only declares AutoReplyGtalk of this type.
namespace agsXMPP.protocol.client
{
    public class Message
    {
    }
}
