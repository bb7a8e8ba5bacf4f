# Stand-in for the site's mail server: Debian's aiosmtpd on 127.0.0.1:25, storing each message it
# receives as a file in the Maildir named by the first argument (<folder>/new/).
import sys
import aiosmtpd.main
import aiosmtpd.smtp

# Mono writes mail bodies with bare LF line ends, so aiosmtpd sees a whole body as one line.
aiosmtpd.smtp.SMTP.line_length_limit = 1 << 24
sys.argv[1:] = ["-n", "-l", "127.0.0.1:25", "-c", "aiosmtpd.handlers.Mailbox", sys.argv[1]]
aiosmtpd.main.main()
