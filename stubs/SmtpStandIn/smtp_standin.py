#!/usr/bin/env python3
"""Stand-in for the support's SMTP server, which can't be had here: a receiving SMTP server on this
machine that keeps each message it is sent as a .eml file in a folder, so a try shows what was sent
(and, in an X-TLS line, whether it came over TLS).
It offers STARTTLS (the program sends with EnableSsl) over a self-signed certificate made on first
run, and no AUTH, so no credentials are sent to it.
Usage: smtp_standin.py [folder] [port]   (defaults: /tmp/smtp-standin, 587)"""
import os, socketserver, ssl, subprocess, sys, time, warnings

DOSSIER = sys.argv[1] if len(sys.argv) > 1 else "/tmp/smtp-standin"
PORT = int(sys.argv[2]) if len(sys.argv) > 2 else 587
CERT, CLE = os.path.join(DOSSIER, "cert.pem"), os.path.join(DOSSIER, "key.pem")


class Session(socketserver.StreamRequestHandler):
    def reply(self, line):
        self.wfile.write((line + "\r\n").encode())
        self.wfile.flush()

    def handle(self):
        self.reply("220 localhost SMTP stand-in")
        envelope, tls = [], False
        while True:
            raw = self.rfile.readline()
            line = raw.decode("utf-8", "replace").rstrip("\r\n")
            verb = line[:4].upper()
            if not raw or verb == "QUIT":
                self.reply("221 bye") if raw else None
                return
            if verb in ("EHLO", "HELO"):
                self.reply("250-localhost\r\n" + ("" if tls else "250-STARTTLS\r\n") + "250 8BITMIME")
            elif verb == "STAR":
                self.reply("220 go ahead")
                self.request = ssl_context.wrap_socket(self.request, server_side=True)
                self.rfile, self.wfile = self.request.makefile("rb"), self.request.makefile("wb")
                tls = True
            elif verb in ("MAIL", "RCPT"):
                envelope.append(line)
                self.reply("250 ok")
            elif verb == "DATA":
                self.reply("354 end with .")
                data = []
                for raw in iter(self.rfile.readline, b""):
                    if raw in (b".\r\n", b".\n"):
                        break
                    data.append(raw[1:] if raw.startswith(b"..") else raw)
                name = os.path.join(DOSSIER, time.strftime("%Y%m%d-%H%M%S-") + str(time.time_ns() % 10**9) + ".eml")
                with open(name, "wb") as f:
                    f.write(("X-TLS: %s\r\n" % tls + "".join("X-Envelope: " + e + "\r\n" for e in envelope)).encode() + b"".join(data))
                envelope = []
                self.reply("250 kept in " + name)
            elif verb in ("RSET", "NOOP"):
                envelope = [] if verb == "RSET" else envelope
                self.reply("250 ok")
            else:
                self.reply("502 not implemented")


if __name__ == "__main__":
    os.makedirs(DOSSIER, exist_ok=True)
    if not os.path.exists(CERT):
        subprocess.run(["openssl", "req", "-x509", "-newkey", "rsa:2048", "-nodes", "-days", "3650", "-subj", "/CN=localhost/O=SMTP stand-in %d" % time.time_ns(),
                        "-addext", "subjectAltName=DNS:localhost", "-keyout", CLE, "-out", CERT], check=True, capture_output=True)
    ssl_context = ssl.create_default_context(ssl.Purpose.CLIENT_AUTH)
    ssl_context.load_cert_chain(CERT, CLE)
    # Mono's SmtpClient offers TLS 1.0 only.
    warnings.simplefilter("ignore", DeprecationWarning)
    ssl_context.minimum_version = ssl.TLSVersion.TLSv1
    ssl_context.set_ciphers("DEFAULT:@SECLEVEL=0")
    socketserver.ThreadingTCPServer.allow_reuse_address = True
    with socketserver.ThreadingTCPServer(("127.0.0.1", PORT), Session) as server:
        print("SMTP stand-in on 127.0.0.1:%d, messages in %s" % (PORT, DOSSIER), flush=True)
        server.serve_forever()
