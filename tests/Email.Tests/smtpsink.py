# Test helper: a local SMTP server (aiosmtpd) on 127.0.0.1:<port> that writes each message it
# receives to <folder> as text: the headers, then each part decoded (attachments by file name).
# Usage: python3 smtpsink.py <port> <folder>; it stops when its standard input closes.
import email, email.policy, pathlib, sys, uuid
from aiosmtpd.controller import Controller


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


controller = Controller(Save(), hostname="127.0.0.1", port=int(sys.argv[1]))
controller.start()
print("ready", flush=True)
sys.stdin.read()
controller.stop()
