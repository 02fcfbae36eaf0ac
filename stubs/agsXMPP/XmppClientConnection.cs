// Stand-in for agsXMPP.XmppClientConnection: MainModule only creates two (objXmpp, objXmppGtalk)
// and uses no member of them.
namespace agsXMPP
{
    public class XmppClientConnection
    {
    }
}
