#!/usr/bin/env python3
"""Stand-in for the outside recharge gateway providers that 001_GateWayLogic's Logic classes call
(Brasatix, BrasatixDesktop, BrasatixWebApi, BrasatixLucky1, GoProcessing, Bonrixtest, PreRecharge,
ecxpress, CyberPlate, smsachariya, GeneralLogic, joinRecharge).

One HTTP server on 127.0.0.1, used as the program's proxy (http_proxy=http://127.0.0.1:PORT): it takes
absolute-URL request lines as well as plain paths, picks the provider by the path, and answers in the
format that provider's RechargeLogic method parses. Every answer follows from the request's own values:
  1. user name or password empty          -> failed "Invalid login", with no transaction id
  2. mobile number not exactly ten digits -> failed "Invalid mobile number", with a new transaction id
  3. amount not a number above zero       -> failed "Invalid amount", with a new transaction id
     (in 2 and 3 the id is left out where the format has no place for it on a failure)
  4. amount above 500                     -> pending with a new transaction id, where the provider's
                                             format has a pending answer (otherwise as 5)
  5. otherwise                            -> success with a new transaction id
Transaction ids count up from 100001 while the server runs.
Port: first argument, else $PORT, else 8089.
"""
import itertools
import os
import sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import parse_qs, urlsplit

ids = itertools.count(100001)


def brasatix(pend, tx, why, marker="TxId", pending="Processed"):
    if why and not tx:
        return why
    if why:
        return f"{why},Request rejected,{marker}:{tx}"
    if pend:
        return f"{pending},Request accepted,{marker}:{tx}"
    return f"Success,Recharge done,{marker}:{tx}"


def goprocessing(pend, tx, why):
    status = "Failed" if why else "Pending" if pend else "Success"
    code, msg = ("ERR", " " + why) if why else ("0", " Accepted")
    tid = "" if why else f"<trans_id>{tx}</trans_id>"  # the parser appends trans_id to a failure's reason
    opr = f"<opr_transid>OP{tx}</opr_transid>" if status == "Success" else ""
    return (f'<?xml version="1.0"?>\n<response>\n<nodes>\n<status>{status}</status>\n{tid}{opr}\n'
            f"<response_code>{code}</response_code>\n<Message>{msg}</Message>\n</nodes>\n</response>")


def smsachariya(pend, tx, why):
    if why:
        return f"{tx or 0},FAILED,{why}"
    return f"{tx},{'PENDING' if pend else 'SUCCESS'},Recharge {'queued' if pend else 'done'}"


def general(pend, tx, why):
    if why:
        return f"Failed: {why}, TxId {tx}" if tx else f"Failed: {why}"
    return f"{'Processed' if pend else 'Success'}: request taken, TxId {tx}"


def joinrecharge(pend, tx, why):
    status = "FAILED" if why else "PENDING" if pend else "SUCCESS"
    desc = "" if why else "Recharge queued" if pend else "Recharge successful"
    return (f"<Response><Data><Status>{status}</Status><OrderId>{tx or ''}</OrderId>"
            f"<OperatorTxnId>{'OP' + str(tx) if status == 'SUCCESS' else ''}</OperatorTxnId>"
            f"<Description>{desc}</Description><Error>{why}</Error></Data></Response>")


# path -> (query names of user, password, mobile, amount; reply builder; has a pending answer)
PROVIDERS = {
    "/api/recharge.aspx": ("uid pwd mobile amount", brasatix, True),
    "/desktop/recharge.aspx": ("username password mobileno amt",
                               lambda *a: brasatix(*a, marker="Transcation Id"), True),
    "/webapi/api/recharge": ("user pass number amount", lambda *a: brasatix(*a, pending="pending"), True),
    "/lucky1/recharge.aspx": ("login pin msisdn rs", lambda *a: brasatix(*a, pending="Request pending"), True),
    "/goprocessing/api.php": ("goid apikey mobile amount", goprocessing, True),
    "/bonrix/RechargeAPI.aspx": ("UserID Password MobileNo Amount",
                                 lambda p, tx, why: f"Recharge Failed: {why}" if why
                                 else f"Recharge Successful, Ref {tx}", False),
    "/prerecharge/recharge.php": ("userid pass rechargeno amount",
                                  lambda p, tx, why: f"Error: {why}" if why
                                  else f"Recharged Successfully, Order {tx}", False),
    "/ecxpress/Service.asmx/Recharge": ("LoginId Pin Number RechargeAmount",
                                        lambda p, tx, why: f"ERR|{why}" if why
                                        else f"1200|Transaction successful|{tx}", False),
    "/cyberplat/pay.cgi": ("login passwd NUMBER AMOUNT",
                           lambda p, tx, why: f"Recharge Failed*ERROR={why}" if why
                           else f"Recharge Successfull*TRANSID={tx}*STATUS=0", False),
    "/smsachariya/api/recharge.aspx": ("username pwd mobile amount", smsachariya, True),
    "/general/recharge": ("user password mobile amount", general, True),
    "/joinrecharge/api/RechargeRequest": ("UserId Token Mobile Amount", joinrecharge, True),
}


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        url = urlsplit(self.path)  # "http://host/path?q" from a proxy client, or "/path?q"
        if url.path not in PROVIDERS:
            return self.answer(404, "Unknown provider path " + url.path)
        names, reply, has_pending = PROVIDERS[url.path]
        query = parse_qs(url.query)
        user, password, mobile, amount = (query.get(n, [""])[0] for n in names.split())
        try:
            amount = float(amount)
        except ValueError:
            amount = 0
        tx, why = None, ""
        if not user or not password:
            why = "Invalid login"
        else:
            tx = next(ids)
            if not (len(mobile) == 10 and mobile.isdigit()):
                why = "Invalid mobile number"
            elif not amount > 0:
                why = "Invalid amount"
        self.answer(200, reply(has_pending and amount > 500, tx, why))

    def answer(self, code, text):
        body = text.encode()
        self.send_response(code)
        self.send_header("Content-Type", "text/plain; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


if __name__ == "__main__":
    port = int(sys.argv[1] if len(sys.argv) > 1 else os.environ.get("PORT", 8089))
    ThreadingHTTPServer(("127.0.0.1", port), Handler).serve_forever()
