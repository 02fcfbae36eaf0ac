// Stand-in for FacebookMessage.jar (the Facebook chat client the program starts per account); the
// protocol and the message folder are described in ChatClient.java. Facebook's lines:
// "login successfully", "login failed", "logout", "message sent" after a send, and
// "from: -<sender>@chat.facebook.com message: <text>" for a received message (the reader drops the
// two characters before the sender and keeps it up to '@'). A sender holding '@' is kept whole.
public class FacebookMessage extends ChatClient {
    public static void main(String[] args) throws Exception {
        new FacebookMessage().run("fb", args);
    }

    String loggedIn() { return "login successfully"; }
    String failed() { return "login failed"; }
    String loggedOut() { return "logout"; }
    String incoming(String from, String text) {
        return "from: -" + (from.contains("@") ? from : from + "@chat.facebook.com") + " message: " + text;
    }
    String sent() { return "message sent"; }
}
