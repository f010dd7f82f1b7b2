# SMTP sink for the FtpSyncTools tests and README: aiosmtpd (Debian python3-aiosmtpd) on 127.0.0.1:PORT, saving each
# message into the maildir MAILDIR (MAILDIR/new/...). It offers STARTTLS with a throw-away self-signed certificate
# and takes TLS 1.0 too, as Mono's SmtpClient asks for TLS 1.0 only; any AUTH login is accepted.
# usage: /usr/bin/python3 smtp_sink.py PORT MAILDIR
import os, shutil, ssl, subprocess, sys, tempfile, time, warnings
from aiosmtpd.controller import Controller
from aiosmtpd.handlers import Mailbox
from aiosmtpd.smtp import AuthResult

warnings.simplefilter("ignore")
port, maildir = int(sys.argv[1]), sys.argv[2]
for sub in ("tmp", "new", "cur"):
    os.makedirs(os.path.join(maildir, sub), exist_ok=True)
tmp = tempfile.mkdtemp()
cert, key = os.path.join(tmp, "cert.pem"), os.path.join(tmp, "key.pem")
subprocess.run(["openssl", "req", "-x509", "-newkey", "rsa:2048", "-nodes", "-days", "1", "-subj", "/CN=localhost",
                "-keyout", key, "-out", cert], check=True, capture_output=True)
ctx = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER)
ctx.minimum_version = ssl.TLSVersion.TLSv1
ctx.set_ciphers("DEFAULT@SECLEVEL=0")
ctx.load_cert_chain(cert, key)
shutil.rmtree(tmp)
Controller(Mailbox(maildir), hostname="127.0.0.1", port=port, tls_context=ctx, require_starttls=False,
           authenticator=lambda *args: AuthResult(success=True)).start()
print("SMTP sink on 127.0.0.1:%d, messages in %s" % (port, maildir), flush=True)
while True:
    time.sleep(3600)
