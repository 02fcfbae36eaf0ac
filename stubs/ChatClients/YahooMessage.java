// Stand-in for YahooMessage.jar (the Yahoo Messenger client the program starts per account); the
// protocol and the message folder are described in ChatClient.java. Yahoo's lines: "Connected",
// "Login Failed", "Logout", and "message > <sender> <text>" for a received message (the reader takes
// the third space-separated word as the sender and the text after it). Sending prints nothing.
public class YahooMessage extends ChatClient {
    public static void main(String[] args) throws Exception {
        new YahooMessage().run("yahoo", args);
    }

    String loggedIn() { return "Connected"; }
    String failed() { return "Login Failed"; }
    String loggedOut() { return "Logout"; }
    String incoming(String from, String text) { return "message > " + from + " " + text; }
    String sent() { return null; }
}
