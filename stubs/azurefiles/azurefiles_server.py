# Stand-in for the Azure Files service (no cloud storage here) that the WebReport publishing code
# (114 MDL_FK30_WebReport, 037 FRM_F92_001) reaches through the real WindowsAzure.Storage 9.3.3
# client at https://<account>.file.core.windows.net. A small HTTPS server on 127.0.0.1, standard
# library only, serving the File REST operations those calls send:
#  - shares:      PUT ?restype=share (create), HEAD ?restype=share (properties, Exists,
#                 FetchAttributes), PUT ?restype=share&comp=properties (quota, SetProperties);
#  - directories: PUT ?restype=directory (create), HEAD ?restype=directory (Exists);
#  - files:       PUT with x-ms-type: file (create at x-ms-content-length), PUT ?comp=range
#                 (x-ms-write update/clear), HEAD (Exists, properties), GET (download, with
#                 x-ms-range/Range), DELETE.
# Shares are folders under the data folder (default /tmp/azurefiles-standin/<share>/...), files are
# plain files there; a share's quota is kept beside them in <data>.meta/<share>.quota.
# Every request's Shared Key signature is checked against the account name and key it is given
# (the WebReport settings' ST_USER / ST_KEY); a wrong or missing one gets 403 AuthenticationFailed.
# TLS: a local CA and a certificate for <account>.file.core.windows.net signed by it are made with
# openssl at start (in --certdir); start.sh makes the machine and Mono trust that CA.
# Usage: python3 azurefiles_server.py --account NAME --key BASE64KEY [--port 443] [--dir DIR]
#        [--certdir DIR]        Started and stopped by start.sh / stop.sh.
import argparse
import base64
import email.utils
import hashlib
import hmac
import os
import ssl
import subprocess
import sys
import time
import urllib.parse
import uuid
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer

ARGS = None
API_VERSION = '2018-03-28'


def log(msg):
    sys.stdout.write(time.strftime('%H:%M:%S ') + msg + '\n')
    sys.stdout.flush()


def make_certificates(certdir, host):
    """A local CA (kept while it exists) and a server certificate for host signed by it."""
    os.makedirs(certdir, exist_ok=True)
    ca_key = os.path.join(certdir, 'ca.key')
    ca_crt = os.path.join(certdir, 'ca.crt')
    if not (os.path.exists(ca_key) and os.path.exists(ca_crt)):
        subprocess.run(['openssl', 'req', '-x509', '-newkey', 'rsa:2048', '-nodes', '-days', '3650',
                        '-subj', '/CN=MiteRio Azure Files stand-in CA', '-keyout', ca_key, '-out', ca_crt,
                        '-addext', 'basicConstraints=critical,CA:TRUE',
                        '-addext', 'keyUsage=critical,keyCertSign,cRLSign'],
                       check=True, capture_output=True)
    key = os.path.join(certdir, 'server.key')
    csr = os.path.join(certdir, 'server.csr')
    crt = os.path.join(certdir, 'server.crt')
    ext = os.path.join(certdir, 'server.ext')
    with open(ext, 'w') as f:
        f.write('basicConstraints=CA:FALSE\nkeyUsage=digitalSignature,keyEncipherment\n'
                'extendedKeyUsage=serverAuth\nsubjectAltName=DNS:%s\n' % host)
    subprocess.run(['openssl', 'req', '-new', '-newkey', 'rsa:2048', '-nodes', '-subj', '/CN=' + host,
                    '-keyout', key, '-out', csr], check=True, capture_output=True)
    subprocess.run(['openssl', 'x509', '-req', '-in', csr, '-CA', ca_crt, '-CAkey', ca_key,
                    '-CAcreateserial', '-days', '825', '-sha256', '-extfile', ext, '-out', crt],
                   check=True, capture_output=True)
    return crt, key


def http_date(t):
    return email.utils.formatdate(t, usegmt=True)


def etag_of(path):
    return '"0x%X"' % os.stat(path).st_mtime_ns


class Handler(BaseHTTPRequestHandler):
    protocol_version = 'HTTP/1.1'
    server_version = 'AzureFilesStandIn/1.0'

    def log_message(self, fmt, *args):
        pass

    # ---- request parts -------------------------------------------------------------------------
    def parse(self):
        u = urllib.parse.urlsplit(self.path)
        self.query = {k.lower(): v for k, v in urllib.parse.parse_qsl(u.query, keep_blank_values=True)}
        self.raw_query = urllib.parse.parse_qsl(u.query, keep_blank_values=True)
        self.raw_path = u.path
        parts = [urllib.parse.unquote(p) for p in u.path.split('/') if p != '']
        if any(p in ('.', '..') or '\\' in p for p in parts):
            return False
        self.share = parts[0] if parts else ''
        self.rest = parts[1:]
        length = int(self.headers.get('Content-Length') or 0)
        self.body = self.rfile.read(length) if length else b''
        return True

    def local_path(self):
        return os.path.join(ARGS.dir, self.share, *self.rest)

    def authorized(self):
        auth = self.headers.get('Authorization') or ''
        if not auth.startswith('SharedKey '):
            return False
        account, _, signature = auth[len('SharedKey '):].partition(':')
        if account != ARGS.account:
            return False
        h = self.headers
        length = h.get('Content-Length') or ''
        if length == '0':
            length = ''
        ms = sorted((k.lower().strip(), ' '.join(v.split())) for k, v in h.items()
                    if k.lower().startswith('x-ms-'))
        canon_headers = ''.join('%s:%s\n' % kv for kv in ms)
        resource = '/' + ARGS.account + self.raw_path
        params = {}
        for k, v in self.raw_query:
            params.setdefault(k.lower(), []).append(v)
        for k in sorted(params):
            resource += '\n%s:%s' % (k, ','.join(sorted(params[k])))
        string_to_sign = '\n'.join([
            self.command, h.get('Content-Encoding') or '', h.get('Content-Language') or '', length,
            h.get('Content-MD5') or '', h.get('Content-Type') or '',
            '' if h.get('x-ms-date') else (h.get('Date') or ''),
            h.get('If-Modified-Since') or '', h.get('If-Match') or '', h.get('If-None-Match') or '',
            h.get('If-Unmodified-Since') or '', h.get('Range') or '']) + '\n' + canon_headers + resource
        expected = base64.b64encode(hmac.new(base64.b64decode(ARGS.key), string_to_sign.encode('utf-8'),
                                             hashlib.sha256).digest()).decode()
        return hmac.compare_digest(expected, signature)

    # ---- responses -----------------------------------------------------------------------------
    def reply(self, status, headers=None, body=b''):
        self.send_response(status)
        self.send_header('x-ms-request-id', str(uuid.uuid4()))
        self.send_header('x-ms-version', API_VERSION)
        self.send_header('Date', http_date(time.time()))
        for k, v in (headers or {}).items():
            self.send_header(k, v)
        if 'Content-Length' not in (headers or {}):
            self.send_header('Content-Length', str(len(body)))
        self.end_headers()
        if body and self.command != 'HEAD':
            self.wfile.write(body)
        log('%s %s -> %d' % (self.command, self.path, status))

    def error(self, status, code, message):
        body = ('<?xml version="1.0" encoding="utf-8"?><Error><Code>%s</Code><Message>%s</Message></Error>'
                % (code, message)).encode('utf-8')
        headers = {'x-ms-error-code': code}
        if self.command != 'HEAD':
            headers['Content-Type'] = 'application/xml'
        self.reply(status, headers, body)

    def stamp(self, path):
        st = os.stat(path)
        return {'ETag': etag_of(path), 'Last-Modified': http_date(st.st_mtime)}

    # ---- dispatch ------------------------------------------------------------------------------
    def handle_any(self):
        if not self.parse():
            return self.error(400, 'InvalidResourceName', 'The specified resource name is not valid.')
        if not self.authorized():
            return self.error(403, 'AuthenticationFailed',
                              'Server failed to authenticate the request. Make sure the value of '
                              'Authorization header is formed correctly including the signature.')
        if not self.share:
            return self.error(400, 'InvalidUri', 'The requested URI does not represent any resource.')
        restype = self.query.get('restype')
        share_dir = os.path.join(ARGS.dir, self.share)
        if restype == 'share' and not self.rest:
            return self.do_share(share_dir)
        if not os.path.isdir(share_dir):
            return self.error(404, 'ShareNotFound', 'The specified share does not exist.')
        parent = os.path.dirname(self.local_path()) if self.rest else share_dir
        if restype == 'directory':
            return self.do_directory(parent)
        if not self.rest:
            return self.error(400, 'InvalidUri', 'The requested URI does not represent any resource.')
        return self.do_file(parent)

    def do_share(self, share_dir):
        comp = self.query.get('comp')
        quota_file = os.path.join(ARGS.dir + '.meta', self.share + '.quota')
        if self.command == 'PUT' and comp is None:
            if os.path.isdir(share_dir):
                return self.error(409, 'ShareAlreadyExists', 'The specified share already exists.')
            os.makedirs(share_dir)
            self.write_quota(quota_file, self.headers.get('x-ms-share-quota') or '5120')
            return self.reply(201, self.stamp(share_dir))
        if not os.path.isdir(share_dir):
            return self.error(404, 'ShareNotFound', 'The specified share does not exist.')
        if self.command == 'PUT' and comp == 'properties':
            quota = self.headers.get('x-ms-share-quota')
            if quota:
                self.write_quota(quota_file, quota)
            os.utime(share_dir)
            return self.reply(200, self.stamp(share_dir))
        if self.command == 'HEAD' and comp is None:
            headers = self.stamp(share_dir)
            try:
                with open(quota_file) as f:
                    headers['x-ms-share-quota'] = f.read().strip()
            except OSError:
                headers['x-ms-share-quota'] = '5120'
            return self.reply(200, headers)
        return self.error(400, 'UnsupportedHttpVerb', 'The resource does not support the operation.')

    @staticmethod
    def write_quota(quota_file, quota):
        os.makedirs(os.path.dirname(quota_file), exist_ok=True)
        with open(quota_file, 'w') as f:
            f.write(quota)

    def do_directory(self, parent):
        path = self.local_path()
        if self.command == 'PUT' and self.query.get('comp') is None and self.rest:
            if not os.path.isdir(parent):
                return self.error(404, 'ParentNotFound', 'The specified parent path does not exist.')
            if os.path.exists(path):
                return self.error(409, 'ResourceAlreadyExists', 'The specified resource already exists.')
            os.mkdir(path)
            return self.reply(201, dict(self.stamp(path), **{'x-ms-request-server-encrypted': 'false'}))
        if self.command == 'HEAD' and self.query.get('comp') is None:
            if not os.path.isdir(path):
                return self.error(404, 'ResourceNotFound', 'The specified resource does not exist.')
            return self.reply(200, self.stamp(path))
        return self.error(400, 'UnsupportedHttpVerb', 'The resource does not support the operation.')

    def do_file(self, parent):
        path = self.local_path()
        comp = self.query.get('comp')
        if not os.path.isdir(parent):
            return self.error(404, 'ParentNotFound', 'The specified parent path does not exist.')
        if self.command == 'PUT' and comp is None:
            size = int(self.headers.get('x-ms-content-length') or 0)
            if os.path.isdir(path):
                return self.error(409, 'ResourceTypeMismatch', 'The specified resource type does not match.')
            with open(path, 'wb') as f:
                f.truncate(size)
            return self.reply(201, dict(self.stamp(path), **{'x-ms-request-server-encrypted': 'false'}))
        if not os.path.isfile(path):
            return self.error(404, 'ResourceNotFound', 'The specified resource does not exist.')
        size = os.path.getsize(path)
        if self.command == 'PUT' and comp == 'range':
            rng = (self.headers.get('x-ms-range') or self.headers.get('Range') or '').replace('bytes=', '')
            start, _, end = rng.partition('-')
            start, end = int(start), int(end)
            if end >= size:
                return self.error(416, 'InvalidRange', 'The range specified is invalid for the current size of the resource.')
            update = (self.headers.get('x-ms-write') or 'update').lower() == 'update'
            data = self.body if update else b'\0' * (end - start + 1)
            if len(data) != end - start + 1:
                return self.error(400, 'InvalidHeaderValue', 'The range does not match the content length.')
            with open(path, 'r+b') as f:
                f.seek(start)
                f.write(data)
            headers = self.stamp(path)
            headers['x-ms-request-server-encrypted'] = 'false'
            if data and update:
                headers['Content-MD5'] = base64.b64encode(hashlib.md5(data).digest()).decode()
            return self.reply(201, headers)
        if self.command in ('HEAD', 'GET') and comp is None:
            headers = self.stamp(path)
            headers['x-ms-type'] = 'File'
            headers['Content-Type'] = 'application/octet-stream'
            headers['Accept-Ranges'] = 'bytes'
            headers['x-ms-server-encrypted'] = 'false'
            status, start, end = 200, 0, size - 1
            rng = (self.headers.get('x-ms-range') or self.headers.get('Range') or '').replace('bytes=', '')
            if rng and self.command == 'GET':
                a, _, b = rng.partition('-')
                start = int(a)
                end = min(int(b), size - 1) if b else size - 1
                if start >= size:
                    return self.error(416, 'InvalidRange', 'The range specified is invalid for the current size of the resource.')
                status = 206
                headers['Content-Range'] = 'bytes %d-%d/%d' % (start, end, size)
            if self.command == 'HEAD':
                headers['Content-Length'] = str(size)
                return self.reply(200, headers)
            with open(path, 'rb') as f:
                f.seek(start)
                data = f.read(end - start + 1)
            return self.reply(status, headers, data)
        if self.command == 'DELETE' and comp is None:
            os.remove(path)
            return self.reply(202)
        return self.error(400, 'UnsupportedHttpVerb', 'The resource does not support the operation.')

    do_GET = do_PUT = do_HEAD = do_DELETE = handle_any


def main():
    global ARGS
    p = argparse.ArgumentParser()
    p.add_argument('--account', required=True)
    p.add_argument('--key', required=True)
    p.add_argument('--port', type=int, default=443)
    p.add_argument('--dir', default='/tmp/azurefiles-standin')
    p.add_argument('--certdir', default='/tmp/azurefiles-standin-tls')
    ARGS = p.parse_args()
    ARGS.dir = ARGS.dir.rstrip('/')
    os.makedirs(ARGS.dir, exist_ok=True)
    host = ARGS.account + '.file.core.windows.net'
    crt, key = make_certificates(ARGS.certdir, host)
    ctx = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER)
    ctx.load_cert_chain(crt, key)
    server = ThreadingHTTPServer(('127.0.0.1', ARGS.port), Handler)
    # the TLS handshake runs in each request's thread (on its first read), not in accept()
    server.socket = ctx.wrap_socket(server.socket, server_side=True, do_handshake_on_connect=False)
    log('Azure Files stand-in for %s on https://127.0.0.1:%d, data in %s' % (host, ARGS.port, ARGS.dir))
    server.serve_forever()


if __name__ == '__main__':
    main()
