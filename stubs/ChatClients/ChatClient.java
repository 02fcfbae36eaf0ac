// Stand-in for the chat clients YahooMessage.jar and FacebookMessage.jar (their shared part; the two
// services are gone). Started as `java -jar <jar> <id> <password>`, it speaks the line protocol that
// the program's readers (YahooRead*, FbRead*) and writers (Yahoo.vb, FbWrite*) use:
//   stdout: a login line, or a failure line when the id is empty or the password is "wrong";
//           one line per message the account receives; a logout line after `logout`.
//   stdin:  `send <to> <text>` (appended as "<to><TAB><text>" to sent.log in the account's folder),
//           `logout <id> Loggout` (prints the logout line and ends), `EXIT` (ends).
// Messages the account receives: every *.txt file dropped into $RECHARGE_CHAT_DIR/<kind>/<id>/
// (default base /tmp/recharge-chat; kind yahoo or fb), holding "sender<TAB or newline>text", is printed
// in the client's format and deleted, in name order.
import java.io.*;
import java.nio.charset.StandardCharsets;
import java.nio.file.*;
import java.util.*;

abstract class ChatClient {
    final PrintStream out = new PrintStream(new FileOutputStream(FileDescriptor.out), true, StandardCharsets.UTF_8);
    Path dir;

    abstract String loggedIn();
    abstract String failed();
    abstract String loggedOut();
    abstract String incoming(String from, String text);
    abstract String sent();

    void run(String kind, String[] args) throws Exception {
        String id = args.length > 0 ? args[0] : "", pwd = args.length > 1 ? args[1] : "";
        String base = System.getenv("RECHARGE_CHAT_DIR");
        dir = Paths.get(base == null || base.isEmpty() ? "/tmp/recharge-chat" : base, kind, id);
        boolean on = !id.isEmpty() && !pwd.equals("wrong");
        if (on) {
            Files.createDirectories(dir);
            say(loggedIn());
            Thread w = new Thread(this::watch);
            w.setDaemon(true);
            w.start();
        } else {
            say(failed());
        }
        BufferedReader in = new BufferedReader(new InputStreamReader(System.in, StandardCharsets.UTF_8));
        for (String line; (line = in.readLine()) != null; ) {
            String[] p = line.trim().split(" ", 3);
            if (p[0].equals("EXIT")) break;
            if (p[0].equals("logout")) { say(loggedOut()); break; }
            if (on && p[0].equals("send") && p.length == 3) {
                Files.write(dir.resolve("sent.log"), (p[1] + "\t" + p[2] + "\n").getBytes(StandardCharsets.UTF_8),
                        StandardOpenOption.CREATE, StandardOpenOption.APPEND);
                if (sent() != null) say(sent());
            }
        }
        System.exit(0);
    }

    synchronized void say(String line) {
        out.println(line);
    }

    void watch() {
        while (true) {
            try {
                File[] files = dir.toFile().listFiles((d, n) -> n.endsWith(".txt"));
                if (files != null) {
                    Arrays.sort(files);
                    for (File f : files) {
                        String s = new String(Files.readAllBytes(f.toPath()), StandardCharsets.UTF_8).trim();
                        int cut = s.indexOf('\t') >= 0 ? s.indexOf('\t') : s.indexOf('\n');
                        if (cut < 0) continue;
                        say(incoming(s.substring(0, cut).trim(), s.substring(cut + 1).trim().replaceAll("\\s*\\r?\\n\\s*", " ")));
                        f.delete();
                    }
                }
                Thread.sleep(500);
            } catch (Exception e) {
                System.err.println(e);
            }
        }
    }
}
