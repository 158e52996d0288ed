# Test helper: a local SMTP server (aiosmtpd) on 127.0.0.1:<port> that writes each message it
# receives to <folder> as text: the headers, then each part decoded (attachments by file name).
# Usage: python3 smtpsink.py <port> <folder>; it stops when its standard input closes. It offers
# STARTTLS with a certificate of its own, for mailers that ask for it, and then takes any login.
import email, email.policy, pathlib, ssl, subprocess, sys, tempfile, uuid
from aiosmtpd.controller import Controller
from aiosmtpd.smtp import AuthResult


class Save:
    async def handle_DATA(self, server, session, envelope):
        msg = email.message_from_bytes(envelope.original_content, policy=email.policy.default)
        lines = [f"{k}: {msg[k]}" for k in ("From", "To", "Cc", "Bcc", "Subject") if msg[k]]
        lines.append("Rcpt: " + ", ".join(envelope.rcpt_tos))
        for part in msg.walk():
            if part.is_multipart():
                continue
            name = part.get_filename()
            lines.append(f"--- {'Attachment: ' + name if name else part.get_content_type()}")
            lines.append(part.get_content() if part.get_content_maintype() == "text" else f"({len(part.get_payload(decode=True))} bytes)")
        pathlib.Path(sys.argv[2], uuid.uuid4().hex + ".txt").write_text("\n".join(lines))
        return "250 OK"


keys = tempfile.TemporaryDirectory()
key, cert = pathlib.Path(keys.name, "tls.key"), pathlib.Path(keys.name, "tls.crt")
subprocess.run(["openssl", "req", "-x509", "-newkey", "rsa:2048", "-nodes", "-days", "1", "-subj", "/CN=127.0.0.1",
                "-keyout", str(key), "-out", str(cert)], check=True, capture_output=True)
tls = ssl.create_default_context(ssl.Purpose.CLIENT_AUTH)
tls.load_cert_chain(cert, key)
# Mono's SmtpClient speaks only the older TLS versions and ciphers.
tls.minimum_version = ssl.TLSVersion.TLSv1
tls.set_ciphers("DEFAULT:@SECLEVEL=0")
controller = Controller(Save(), hostname="127.0.0.1", port=int(sys.argv[1]), tls_context=tls,
                        authenticator=lambda *args: AuthResult(success=True))
controller.start()
print("ready", flush=True)
sys.stdin.read()
controller.stop()
