#!/usr/bin/env python3
"""Stand-in for the GSM modem a Recharge modem channel reads its SIM's messages from.

A fake modem on a pseudo-terminal: the pty's slave is linked to a fixed path (first argument, default
/tmp/recharge-modem0), which is the port name a channel's cominfo row gives. Mono's SerialPort opens it
with ioctl_preload.so (LD_PRELOAD), beside this file.

Messages the SIM receives: every *.txt file dropped into the folder named by the second argument
(default <link>.inbox), holding "sender<TAB or newline>text", is stored on the SIM as an unread message
and deleted, in name order.

AT commands answered (each ends with CR), every other command gets ERROR:
  AT, ATE0/ATE1 (echo off/on; on at start), AT+CMGF=0|1 (PDU or text mode; text at start),
  AT+CMGL=<stat> (list: text mode "REC UNREAD", "REC READ" or "ALL", PDU mode 0, 1 or 4; listed unread
  messages become read), AT+CMGD=<index> (delete).
PDU mode lists each message as a real SMS-DELIVER PDU (with a service centre address): the sender as an
international, national or alphanumeric address, the time stamp, and the text in the GSM 7-bit default
alphabet, or UCS2 when it holds a character outside that alphabet.
"""
import datetime
import os
import select
import sys
import tty

GSM = ("@£$¥èéùìòÇ\nØø\rÅåΔ_ΦΓΛΩΠΨΣΘΞ\x1bÆæßÉ !\"#¤%&'()*+,-./0123456789:;<=>?"
       "¡ABCDEFGHIJKLMNOPQRSTUVWXYZÄÖÑÜ§¿abcdefghijklmnopqrstuvwxyzäöñüà")
GSM_EXT = {"^": 0x14, "{": 0x28, "}": 0x29, "\\": 0x2F, "[": 0x3C, "~": 0x3D, "]": 0x3E, "|": 0x40, "€": 0x65}
SMSC = "+919810000000"


def septets(text):
    """GSM default alphabet codes of text, or None when a character is outside it."""
    out = []
    for c in text:
        if c in GSM_EXT:
            out += [0x1B, GSM_EXT[c]]
        elif c in GSM:
            out.append(GSM.index(c))
        else:
            return None
    return out


def pack7(codes):
    """Packs septets into octets, lowest bits first."""
    bits, n, out = 0, 0, bytearray()
    for c in codes:
        bits |= c << n
        n += 7
        while n >= 8:
            out.append(bits & 0xFF)
            bits >>= 8
            n -= 8
    if n:
        out.append(bits)
    return bytes(out)


def semi_octets(digits):
    """Swapped-nibble BCD: "12345" -> 0x21 0x43 0xF5."""
    digits += "F" * (len(digits) % 2)
    return bytes(int(digits[i + 1] + digits[i], 16) for i in range(0, len(digits), 2))


def address(number):
    """Length, type of address and value of an originating address."""
    digits = number.lstrip("+")
    if digits.isdigit():
        return bytes([len(digits), 0x91 if number.startswith("+") else 0x81]) + semi_octets(digits)
    codes = septets(number[:11]) or septets("?")
    return bytes([(len(codes) * 7 + 3) // 4, 0xD0]) + pack7(codes)


def timestamp(t):
    quarters = int(t.utcoffset().total_seconds() // 900)
    tz = semi_octets("%02d" % abs(quarters))[0] | (0x08 if quarters < 0 else 0)
    return semi_octets(t.strftime("%y%m%d%H%M%S")) + bytes([tz])


def deliver_pdu(sender, text, t):
    """SMSC part and SMS-DELIVER TPDU as hex, and the TPDU's length in octets."""
    smsc = semi_octets(SMSC.lstrip("+"))
    smsc = bytes([len(smsc) + 1, 0x91]) + smsc
    codes = septets(text[:160])
    if codes is not None and len(codes) <= 160:
        dcs, udl, ud = 0x00, len(codes), pack7(codes)
    else:
        ud = text[:70].encode("utf-16-be")
        dcs, udl = 0x08, len(ud)
    tpdu = bytes([0x04]) + address(sender) + bytes([0x00, dcs]) + timestamp(t) + bytes([udl]) + ud
    return (smsc + tpdu).hex().upper(), len(tpdu)


class Modem:
    def __init__(self, inbox):
        self.inbox, self.echo, self.pdu, self.sim, self.next = inbox, True, False, {}, 1

    def take_inbox(self):
        for name in sorted(os.listdir(self.inbox)):
            path = os.path.join(self.inbox, name)
            if not name.endswith(".txt"):
                continue
            with open(path, encoding="utf-8") as f:
                s = f.read().strip()
            cut = s.find("\t") if "\t" in s else s.find("\n")
            if cut < 0:
                continue
            t = datetime.datetime.now().astimezone().replace(microsecond=0)
            self.sim[self.next] = [0, s[:cut].strip(), s[cut + 1:].strip(), t]
            self.next += 1
            os.remove(path)

    def answer(self, cmd):
        """Reply text (without the leading echo) to one command line."""
        up = cmd.upper()
        if up in ("AT", "ATZ"):
            return "OK"
        if up in ("ATE0", "ATE1"):
            self.echo = up == "ATE1"
            return "OK"
        if up in ("AT+CMGF=0", "AT+CMGF=1"):
            self.pdu = up == "AT+CMGF=0"
            return "OK"
        if up.startswith("AT+CMGL"):
            arg = up.partition("=")[2].strip('"') or ("4" if self.pdu else "ALL")
            names = ["REC UNREAD", "REC READ"]
            want = {"4": None, "ALL": None, "0": 0, "1": 1, names[0]: 0, names[1]: 1}
            if arg not in want or arg.isdigit() != self.pdu:
                return "ERROR"
            lines = []
            for i, m in sorted(self.sim.items()):
                if want[arg] not in (None, m[0]):
                    continue
                if self.pdu:
                    hexpdu, n = deliver_pdu(m[1], m[2], m[3])
                    lines += ["+CMGL: %d,%d,,%d" % (i, m[0], n), hexpdu]
                else:
                    zone = "%+03d" % (m[3].utcoffset().total_seconds() // 900)
                    lines += ['+CMGL: %d,"%s","%s",,"%s%s"' % (i, names[m[0]], m[1], m[3].strftime("%y/%m/%d,%H:%M:%S"), zone),
                              m[2]]
                m[0] = 1
            return "\r\n".join(lines + ["", "OK"]) if lines else "OK"
        if up.startswith("AT+CMGD=") and up[8:].split(",")[0].isdigit():
            self.sim.pop(int(up[8:].split(",")[0]), None)
            return "OK"
        return "ERROR"


def main():
    link = sys.argv[1] if len(sys.argv) > 1 else "/tmp/recharge-modem0"
    inbox = sys.argv[2] if len(sys.argv) > 2 else link + ".inbox"
    os.makedirs(inbox, exist_ok=True)
    master, slave = os.openpty()
    tty.setraw(slave)
    if os.path.lexists(link):
        os.remove(link)
    os.symlink(os.ttyname(slave), link)
    print("modem on %s, inbox %s" % (link, inbox), flush=True)
    modem, buf = Modem(inbox), b""
    while True:
        modem.take_inbox()
        if not select.select([master], [], [], 0.3)[0]:
            continue
        buf += os.read(master, 4096)
        while b"\r" in buf:
            line, _, buf = buf.partition(b"\r")
            cmd = line.decode("latin-1").strip()
            if not cmd:
                continue
            reply = (cmd + "\r" if modem.echo else "") + "\r\n" + modem.answer(cmd) + "\r\n"
            os.write(master, reply.encode("utf-8"))


if __name__ == "__main__":
    main()
