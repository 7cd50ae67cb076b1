#!/usr/bin/env python3
# Stand-in for the bank's SOAP file service (Corporate File Service, namespaces bxd.fi) that
# Pankkiyhteys.exe (005_Pankkiyhteys) calls: an HTTP endpoint on 127.0.0.1 that answers
# downloadFileList and downloadFile from the files in <folder>/<FileType>/ (the file name is the
# FileReference; a TITO file's T00 record gives the account, ServiceId). A file is NEW until it
# has been downloaded, then DLD. Signatures are not checked. Replies are SOAP 1.1; the body element
# takes the namespace the request's had (Mono's client sends and expects none).
# Usage: python3 stubs/bank_file_service.py <folder> [<port>, default 8891]
import base64
import datetime
import os
import sys
from http.server import BaseHTTPRequestHandler, HTTPServer
from xml.etree import ElementTree as ET
from xml.sax.saxutils import escape

folder = os.path.abspath(sys.argv[1])
port = int(sys.argv[2]) if len(sys.argv) > 2 else 8891
SOAP = "{http://schemas.xmlsoap.org/soap/envelope/}"
MODEL = "{http://model.bxd.fi}"
DATA = "{http://bxd.fi/xmldata/}"
downloaded = set()


def descriptor(file_type, name, target):
    path = os.path.join(folder, file_type, name)
    with open(path, encoding="latin-1") as f:
        first = f.readline()
    account = first[9:23].strip() if first.startswith("T00") else ""
    stamp = datetime.datetime.fromtimestamp(os.path.getmtime(path)).isoformat(timespec="seconds")
    status = "DLD" if (file_type, name) in downloaded else "NEW"
    fields = [("FileReference", name), ("TargetId", target), ("ServiceId", account),
              ("FileType", file_type), ("FileTimestamp", stamp), ("Status", status)]
    return "<c2b:FileDescriptor>%s</c2b:FileDescriptor>" % "".join(
        "<c2b:%s>%s</c2b:%s>" % (k, escape(v), k) for k, v in fields)


def application_response(request):
    get = lambda tag: request.findtext(DATA + tag) or ""
    file_type, target = get("FileType"), get("TargetId")
    type_folder = os.path.join(folder, file_type)
    names = sorted(os.listdir(type_folder)) if file_type and os.path.isdir(type_folder) else []
    content = None
    if get("Command") == "DownloadFileList":
        start, end, status = get("StartDate"), get("EndDate"), get("Status")
        day = lambda n: datetime.date.fromtimestamp(os.path.getmtime(os.path.join(type_folder, n))).isoformat()
        names = [n for n in names if (not start or day(n) >= start) and (not end or day(n) <= end)]
        if status in ("NEW", "DLD"):
            names = [n for n in names if ((file_type, n) in downloaded) == (status == "DLD")]
    elif get("Command") == "DownloadFile":
        wanted = [r.text or "" for r in request.iter(DATA + "FileReference")]
        missing = [n for n in wanted if n not in names]
        if missing:
            return "12", "File not found: " + ", ".join(missing), []
        names, content = wanted, b""
        for n in names:
            with open(os.path.join(type_folder, n), "rb") as f:
                content += f.read()
            downloaded.add((file_type, n))
    else:
        return "30", "Command not supported: " + get("Command"), []
    parts = ["<c2b:FileDescriptors>%s</c2b:FileDescriptors>" % "".join(descriptor(file_type, n, target) for n in names)]
    if content is not None:
        parts.append("<c2b:Content>%s</c2b:Content>" % base64.b64encode(content).decode())
    return "00", "OK.", parts


class Handler(BaseHTTPRequestHandler):
    def do_POST(self):
        envelope = ET.fromstring(self.rfile.read(int(self.headers["Content-Length"])))
        body = envelope.find(SOAP + "Body")[0]
        namespace, _, operation = body.tag[1:].rpartition("}") if body.tag.startswith("{") else ("", "", body.tag)
        header = body.find(MODEL + "RequestHeader")
        request = ET.fromstring(base64.b64decode(body.findtext(MODEL + "ApplicationRequest")))
        if operation in ("downloadFileListin", "downloadFilein"):
            code, text, parts = application_response(request)
        else:
            code, text, parts = "30", "Operation not supported: " + operation, []
        now = datetime.datetime.now().astimezone().isoformat(timespec="milliseconds")
        application = ('<?xml version="1.0" encoding="UTF-8"?><c2b:ApplicationResponse xmlns:c2b="http://bxd.fi/xmldata/">'
                       "<c2b:CustomerId>%s</c2b:CustomerId><c2b:Timestamp>%s</c2b:Timestamp>"
                       "<c2b:ResponseCode>%s</c2b:ResponseCode><c2b:ResponseText>%s</c2b:ResponseText>"
                       "<c2b:Environment>%s</c2b:Environment>%s</c2b:ApplicationResponse>") % (
            escape(request.findtext(DATA + "CustomerId") or ""), now, code, escape(text),
            escape(request.findtext(DATA + "Environment") or ""), "".join(parts))
        response_header = "".join("<%s>%s</%s>" % (k, escape(v), k) for k, v in [
            ("SenderId", header.findtext(MODEL + "ReceiverId") or ""), ("RequestId", header.findtext(MODEL + "RequestId") or ""),
            ("Timestamp", now), ("ResponseCode", code), ("ResponseText", text),
            ("ReceiverId", header.findtext(MODEL + "SenderId") or "")])
        element = operation[:-2] + "out"
        reply = ('<?xml version="1.0" encoding="UTF-8"?><s:Envelope xmlns:s="http://schemas.xmlsoap.org/soap/envelope/"><s:Body>'
                 '<%s xmlns="%s"><ResponseHeader xmlns="http://model.bxd.fi">%s</ResponseHeader>'
                 '<ApplicationResponse xmlns="http://model.bxd.fi">%s</ApplicationResponse></%s></s:Body></s:Envelope>') % (
            element, namespace, response_header, base64.b64encode(application.encode()).decode(), element)
        data = reply.encode()
        self.send_response(200)
        self.send_header("Content-Type", "text/xml; charset=utf-8")
        self.send_header("Content-Length", str(len(data)))
        self.end_headers()
        self.wfile.write(data)

    def log_message(self, format, *args):
        pass


print("Serving %s on http://127.0.0.1:%d/CorporateFileService" % (folder, port), flush=True)
HTTPServer(("127.0.0.1", port), Handler).serve_forever()
