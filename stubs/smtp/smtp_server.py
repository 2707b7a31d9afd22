# Stand-in for the mail (SMTP submission) server that the program sends through with MailKit
# (no real mail server here). A small SMTP server on 127.0.0.1, standard library only:
#  - STARTTLS, and implicit TLS on the same port (a connection whose first bytes are a TLS
#    handshake is served over TLS from the start; the program picks one by MAIL_SECURITY),
#    with a certificate for 127.0.0.1 (the mail settings' SMTP_SERVER; as subject name and as
#    subjectAltName address, with no DNS name there: Mono's TLS checks a host given as an address
#    against the subject name, and only when no DNS name is present) signed by a local CA, both
#    made with openssl at start in --certdir (the CA is kept while it exists);
#    start.sh makes the machine and Mono trust that CA;
#  - AUTH PLAIN and AUTH LOGIN (over TLS only) accepting the one account it is given;
#  - each message received is kept as an .eml file (the data as sent, with Return-Path and
#    X-Envelope-To for the envelope) under the mail folder, default /tmp/smtp-standin/.
# Usage: python3 smtp_server.py --port 2525 --user ACCOUNT --password PASS [--dir DIR] [--certdir DIR]
# Started and stopped by start.sh / stop.sh.
import argparse
import base64
import itertools
import os
import select
import socket
import socketserver
import ssl
import subprocess
import sys
import tempfile
import time

ARGS = None
TLS = None
SEQ = itertools.count(1)


def log(msg):
    sys.stdout.write(time.strftime('%H:%M:%S ') + msg + '\n')
    sys.stdout.flush()


def make_tls_context(certdir):
    """A local CA (kept while it exists) and a certificate for 127.0.0.1 signed by it."""
    os.makedirs(certdir, exist_ok=True)
    ca_key = os.path.join(certdir, 'ca.key')
    ca_crt = os.path.join(certdir, 'ca.crt')
    if not (os.path.exists(ca_key) and os.path.exists(ca_crt)):
        subprocess.run(['openssl', 'req', '-x509', '-newkey', 'rsa:2048', '-nodes', '-days', '3650',
                        '-subj', '/CN=MiteRio SMTP stand-in CA', '-keyout', ca_key, '-out', ca_crt,
                        '-addext', 'basicConstraints=critical,CA:TRUE',
                        '-addext', 'keyUsage=critical,keyCertSign,cRLSign'],
                       check=True, capture_output=True)
    key = os.path.join(certdir, 'server.key')
    csr = os.path.join(certdir, 'server.csr')
    crt = os.path.join(certdir, 'server.crt')
    ext = os.path.join(certdir, 'server.ext')
    with open(ext, 'w') as f:
        f.write('basicConstraints=CA:FALSE\nkeyUsage=digitalSignature,keyEncipherment\n'
                'extendedKeyUsage=serverAuth\nsubjectAltName=IP:127.0.0.1\n')
    subprocess.run(['openssl', 'req', '-new', '-newkey', 'rsa:2048', '-nodes', '-subj', '/CN=127.0.0.1',
                    '-keyout', key, '-out', csr], check=True, capture_output=True)
    subprocess.run(['openssl', 'x509', '-req', '-in', csr, '-CA', ca_crt, '-CAkey', ca_key,
                    '-CAcreateserial', '-days', '825', '-sha256', '-extfile', ext, '-out', crt],
                   check=True, capture_output=True)
    ctx = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER)
    ctx.load_cert_chain(crt, key)
    return ctx


class Session(socketserver.StreamRequestHandler):
    timeout = 300

    def setup(self):
        sock = self.request
        # implicit TLS: the client speaks first with a handshake record (0x16)
        self.tls = False
        r, _, _ = select.select([sock], [], [], 1.5)
        if r:
            first = sock.recv(1, socket.MSG_PEEK)
            if first == b'\x16':
                self.request = TLS.wrap_socket(sock, server_side=True)
                self.tls = True
        super().setup()

    def reply(self, line):
        self.wfile.write(line.encode('ascii') + b'\r\n')
        self.wfile.flush()

    def readline(self):
        line = self.rfile.readline(65536)
        if not line:
            raise EOFError
        return line

    def reset(self):
        self.mail_from = None
        self.rcpts = []

    def handle(self):
        self.authed = False
        self.reset()
        try:
            self.reply('220 localhost ESMTP stand-in ready')
            while True:
                raw = self.readline().rstrip(b'\r\n')
                line = raw.decode('utf-8', 'replace')
                verb, _, arg = line.partition(' ')
                verb = verb.upper()
                if verb == 'EHLO':
                    self.reset()
                    ext = ['8BITMIME', 'SIZE 52428800']
                    ext.append('AUTH PLAIN LOGIN' if self.tls else 'STARTTLS')
                    self.reply('250-localhost')
                    for i, e in enumerate(ext):
                        self.reply(('250 ' if i == len(ext) - 1 else '250-') + e)
                elif verb == 'HELO':
                    self.reset()
                    self.reply('250 localhost')
                elif verb == 'STARTTLS':
                    if self.tls:
                        self.reply('503 5.5.1 TLS already active')
                        continue
                    self.reply('220 2.0.0 Ready to start TLS')
                    self.request = TLS.wrap_socket(self.request, server_side=True)
                    self.tls = True
                    self.authed = False
                    self.reset()
                    self.rfile = self.request.makefile('rb')
                    self.wfile = self.request.makefile('wb')
                elif verb == 'AUTH':
                    self.auth(arg)
                elif verb == 'MAIL':
                    if not self.authed:
                        self.reply('530 5.7.0 Authentication required')
                    elif not arg.upper().startswith('FROM:'):
                        self.reply('501 5.5.4 Syntax: MAIL FROM:<address>')
                    else:
                        self.reset()
                        self.mail_from = address(arg[5:])
                        self.reply('250 2.1.0 OK')
                elif verb == 'RCPT':
                    if self.mail_from is None:
                        self.reply('503 5.5.1 MAIL first')
                    elif not arg.upper().startswith('TO:') or not address(arg[3:]):
                        self.reply('501 5.5.4 Syntax: RCPT TO:<address>')
                    else:
                        self.rcpts.append(address(arg[3:]))
                        self.reply('250 2.1.5 OK')
                elif verb == 'DATA':
                    if not self.rcpts:
                        self.reply('503 5.5.1 RCPT first')
                        continue
                    self.reply('354 End data with <CR><LF>.<CR><LF>')
                    self.data()
                elif verb == 'RSET':
                    self.reset()
                    self.reply('250 2.0.0 OK')
                elif verb == 'NOOP':
                    self.reply('250 2.0.0 OK')
                elif verb == 'QUIT':
                    self.reply('221 2.0.0 Bye')
                    return
                else:
                    self.reply('502 5.5.2 Command not recognized')
        except (EOFError, ConnectionError, ssl.SSLError, socket.timeout) as e:
            if not isinstance(e, EOFError):
                log('session ended: %r' % e)

    def auth(self, arg):
        if not self.tls:
            self.reply('530 5.7.0 Must issue a STARTTLS command first')
            return
        if self.authed:
            self.reply('503 5.5.1 Already authenticated')
            return
        mech, _, initial = arg.partition(' ')
        mech = mech.upper()
        try:
            if mech == 'PLAIN':
                resp = initial.strip() or self.challenge('')
                parts = b64(resp).split(b'\0')
                if len(parts) != 3:
                    raise ValueError
                user, password = parts[1], parts[2]
            elif mech == 'LOGIN':
                user = b64(initial.strip()) if initial.strip() else b64(self.challenge('VXNlcm5hbWU6'))
                password = b64(self.challenge('UGFzc3dvcmQ6'))
            else:
                self.reply('504 5.5.4 Unrecognized authentication type')
                return
        except _Cancelled:
            self.reply('501 5.7.0 Authentication cancelled')
            return
        except ValueError:
            self.reply('501 5.5.2 Cannot decode response')
            return
        if user.decode('utf-8', 'replace') == ARGS.user and password.decode('utf-8', 'replace') == ARGS.password:
            self.authed = True
            self.reply('235 2.7.0 Authentication successful')
        else:
            log('AUTH %s refused for %r' % (mech, user))
            self.reply('535 5.7.8 Authentication credentials invalid')

    def challenge(self, text):
        self.reply('334 ' + text)
        resp = self.readline().rstrip(b'\r\n').decode('ascii', 'replace')
        if resp == '*':
            raise _Cancelled
        return resp

    def data(self):
        lines = []
        while True:
            line = self.readline()
            if line in (b'.\r\n', b'.\n'):
                break
            if line.startswith(b'.'):
                line = line[1:]
            lines.append(line)
        head = ('Return-Path: <%s>\r\nX-Envelope-To: %s\r\n' % (self.mail_from, ', '.join(self.rcpts))).encode('utf-8')
        os.makedirs(ARGS.dir, exist_ok=True)
        name = time.strftime('%Y%m%d-%H%M%S-') + '%d-%04d.eml' % (os.getpid(), next(SEQ))
        fd, tmp = tempfile.mkstemp(dir=ARGS.dir, suffix='.part')
        with os.fdopen(fd, 'wb') as f:
            f.write(head)
            f.write(b''.join(lines))
        os.replace(tmp, os.path.join(ARGS.dir, name))
        log('kept %s from <%s> to %s' % (name, self.mail_from, ', '.join(self.rcpts)))
        self.reset()
        self.reply('250 2.0.0 OK queued as ' + name)


class _Cancelled(Exception):
    pass


def b64(text):
    try:
        return base64.b64decode(text, validate=True)
    except Exception:
        raise ValueError


def address(text):
    """The address inside <...> of a MAIL FROM / RCPT TO argument (parameters ignored)."""
    text = text.strip()
    if text.startswith('<'):
        return text[1:text.find('>')] if '>' in text else ''
    return text.split(' ')[0]


class Server(socketserver.ThreadingTCPServer):
    allow_reuse_address = True
    daemon_threads = True


def main():
    global ARGS, TLS
    p = argparse.ArgumentParser()
    p.add_argument('--port', type=int, default=2525)
    p.add_argument('--user', required=True)
    p.add_argument('--password', required=True)
    p.add_argument('--dir', default='/tmp/smtp-standin')
    p.add_argument('--certdir', default='/tmp/smtp-standin-tls')
    ARGS = p.parse_args()
    TLS = make_tls_context(ARGS.certdir)
    os.makedirs(ARGS.dir, exist_ok=True)
    with Server(('127.0.0.1', ARGS.port), Session) as srv:
        log('SMTP stand-in on 127.0.0.1:%d, mail kept in %s' % (ARGS.port, ARGS.dir))
        srv.serve_forever()


if __name__ == '__main__':
    main()
