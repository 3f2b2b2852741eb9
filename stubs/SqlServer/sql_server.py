#!/usr/bin/python3
# Stand-in for the Microsoft SQL Server that 009 SQLServer polls and 005 FanucBackup's "SQL Server" output writes
# to (no SQL Server is served here): a plain TDS server on 127.0.0.1 for Mono's System.Data.SqlClient that hands each
# statement on to a SQLite database file (python3's sqlite3), so T-SQL's [bracketed] names pass as they are.
# - PRELOGIN answers encryption "not supported", so no TLS follows.
# - LOGIN7 of the one user and password given on the command line is acknowledged; any other login gets SQL Server's
#   "Login failed" error (18456).
# - A SQL batch, or an RPC sp_executesql with int, float, nvarchar and NULL parameters (bound to SQLite by name),
#   runs one statement: its rows come back as NVARCHAR, INTN or FLTN columns chosen from the values, a command
#   gives its row count, and a statement SQLite refuses gives an error (50000, SQLite's message).
# The database is a plain SQLite file: seed it with sqlite3 before the start. Prints each login and statement.
#   usage: sql_server.py <database file> [--port 1433] [--user sa] [--password secret]
import argparse
import socketserver
import sqlite3
import struct

PRELOGIN, LOGIN7, BATCH, RPC, REPLY = 0x12, 0x10, 0x01, 0x03, 0x04
DONE, DONEPROC = 0xFD, 0xFE
DONE_ERROR, DONE_COUNT = 0x02, 0x10
# SQL_Latin1_General_CP1_CI_AS: sent at login (SqlClient needs one before it sends a string parameter) and with
# each NVARCHAR column.
COLLATION = bytes.fromhex("0904d00034")
INTN, FLTN, NVARCHAR = 0x26, 0x6D, 0xE7


def b_varchar(text):
    data = text.encode("utf-16-le")
    return bytes([len(data) // 2]) + data


def token(kind, body):
    return bytes([kind]) + struct.pack("<H", len(body)) + body


def done(kind, count=-1, status=0, command=0):
    return struct.pack("<BHHq", kind, status | (DONE_COUNT if count >= 0 else 0), command, max(count, 0))


def error(number, text, state=1, severity=16):
    data = text.encode("utf-16-le")
    return token(0xAA, struct.pack("<iBBH", number, state, severity, len(data) // 2) + data
                 + b_varchar("sqlite") + b_varchar("") + struct.pack("<i", 1))


def column_type(values):
    present = [v for v in values if v is not None]
    if present and all(isinstance(v, int) for v in present):
        return INTN
    if present and all(isinstance(v, (int, float)) for v in present):
        return FLTN
    return NVARCHAR


def column_value(kind, value):
    if value is None:
        return b"\xff\xff" if kind == NVARCHAR else b"\0"
    if kind == INTN:
        return b"\x08" + struct.pack("<q", value)
    if kind == FLTN:
        return b"\x08" + struct.pack("<d", value)
    data = str(value).encode("utf-16-le")
    return struct.pack("<H", len(data)) + data


def parameter(data, pos):
    """One RPC parameter (name, status, TYPE_INFO, value) at pos: (name, value, next position)."""
    name = data[pos + 1:pos + 1 + 2 * data[pos]].decode("utf-16-le")
    pos += 2 + 2 * data[pos]
    kind = data[pos]
    if kind in (INTN, FLTN):
        length = data[pos + 2]
        raw = data[pos + 3:pos + 3 + length]
        pos += 3 + length
        if not length:
            return name, None, pos
        if kind == INTN:
            return name, int.from_bytes(raw, "little", signed=True), pos
        return name, struct.unpack("<d" if length == 8 else "<f", raw)[0], pos
    if kind != NVARCHAR or data[pos + 1:pos + 3] == b"\xff\xff":  # nvarchar(max) and other types are not taken
        raise ValueError("parameter type 0x%02X is not supported" % kind)
    length = struct.unpack_from("<H", data, pos + 8)[0]
    if length == 0xFFFF:
        return name, None, pos + 10
    return name, data[pos + 10:pos + 10 + length].decode("utf-16-le"), pos + 10 + length


class Session(socketserver.StreamRequestHandler):
    packet_size = 4096

    def receive(self):
        """The message of one or more packets up to the one with the end-of-message status: (type, data)."""
        kind, data = None, b""
        while True:
            header = self.rfile.read(8)
            if len(header) < 8:
                return None, None
            kind, status, length = struct.unpack(">BBH", header[:4])
            data += self.rfile.read(length - 8)
            if status & 0x01:
                return kind, data

    def send(self, data):
        size, packets = self.packet_size - 8, []
        for number, start in enumerate(range(0, max(len(data), 1), size)):
            chunk = data[start:start + size]
            last = start + size >= len(data)
            packets.append(struct.pack(">BBHHBB", REPLY, int(last), len(chunk) + 8, 0, (number + 1) % 256, 0) + chunk)
        self.wfile.write(b"".join(packets))

    def handle(self):
        database = None
        while True:
            kind, data = self.receive()
            if kind is None:
                return
            if kind == PRELOGIN:
                options = [(0, bytes([15, 0, 0, 0, 0, 0])), (1, b"\x02"), (2, b"\0"), (4, b"\0")]
                offset, head, body = 5 * len(options) + 1, b"", b""
                for option, value in options:
                    head += struct.pack(">BHH", option, offset + len(body), len(value))
                    body += value
                self.send(head + b"\xff" + body)
            elif kind == LOGIN7:
                database = self.login(data)
            elif database and kind == BATCH:
                self.send(self.run(database, data[struct.unpack_from("<I", data)[0]:].decode("utf-16-le"), {}, DONE))
            elif database and kind == RPC:
                self.send(self.rpc(database, data))
            else:
                return

    def field(self, data, offset):
        start, count = struct.unpack_from("<HH", data, offset)
        return data[start:start + 2 * count]

    def login(self, data):
        user = self.field(data, 40).decode("utf-16-le")
        password = bytes((b ^ 0xA5) >> 4 | ((b ^ 0xA5) & 0x0F) << 4 for b in self.field(data, 44)).decode("utf-16-le")
        name = self.field(data, 68).decode("utf-16-le") or "master"
        print("login %s to %s: %s" % (user, name, "ok" if (user, password) == self.server.login else "refused"), flush=True)
        if (user, password) != self.server.login:
            self.send(error(18456, "Login failed for user '%s'." % user, severity=14) + done(DONE, status=DONE_ERROR))
            return None
        size = struct.unpack_from("<I", data, 8)[0] or 4096
        self.send(token(0xE3, b"\x01" + b_varchar(name) + b_varchar("master"))
                  + token(0xE3, b"\x07\x05" + COLLATION + b"\0")
                  + token(0xE3, b"\x04" + b_varchar(str(size)) + b_varchar(str(self.packet_size)))
                  + token(0xAD, b"\x01" + data[4:8][::-1] + b_varchar("sqlite") + bytes([15, 0, 0, 0]))
                  + done(DONE))
        self.packet_size = size
        return sqlite3.connect(self.server.path, isolation_level=None, timeout=10)

    def rpc(self, database, data):
        pos = struct.unpack_from("<I", data)[0]
        length = struct.unpack_from("<H", data, pos)[0]
        if length == 0xFFFF:
            procedure, pos = struct.unpack_from("<H", data, pos + 2)[0], pos + 6
        else:
            procedure, pos = data[pos + 2:pos + 2 + 2 * length].decode("utf-16-le"), pos + 4 + 2 * length
        if procedure not in (10, "sp_executesql"):
            return error(2812, "Could not find stored procedure '%s'." % procedure) + done(DONEPROC, status=DONE_ERROR)
        values = []
        try:
            while pos < len(data):
                name, value, pos = parameter(data, pos)
                values.append((name, value))
        except ValueError as ex:
            return error(50000, str(ex)) + done(DONEPROC, status=DONE_ERROR)
        return self.run(database, values[0][1], {name.lstrip("@"): value for name, value in values[2:]}, DONEPROC)

    def run(self, database, statement, parameters, end):
        print("%s %s" % (statement, parameters or ""), flush=True)
        try:
            cursor = database.execute(statement, parameters)
            rows = cursor.fetchall()
        except (sqlite3.Error, sqlite3.Warning) as ex:
            return error(50000, str(ex)) + done(end, status=DONE_ERROR)
        if cursor.description is None:
            return done(end, cursor.rowcount)
        kinds = [column_type(values) for values in zip(*rows)] or [NVARCHAR] * len(cursor.description)
        reply = b"\x81" + struct.pack("<H", len(kinds))
        for (name, *_), kind in zip(cursor.description, kinds):
            info = bytes([kind]) + (struct.pack("<H", 8000) + COLLATION if kind == NVARCHAR else b"\x08")
            reply += struct.pack("<IH", 0, 0x0001) + info + b_varchar(name)
        for row in rows:
            reply += b"\xd1" + b"".join(column_value(kind, value) for kind, value in zip(kinds, row))
        return reply + done(end, len(rows), command=0xC1)


def main():
    parser = argparse.ArgumentParser(description="TDS server handing SQL on to a SQLite database file")
    parser.add_argument("database")
    parser.add_argument("--port", type=int, default=1433)
    parser.add_argument("--user", default="sa")
    parser.add_argument("--password", default="secret")
    args = parser.parse_args()
    socketserver.ThreadingTCPServer.allow_reuse_address = True
    server = socketserver.ThreadingTCPServer(("127.0.0.1", args.port), Session)
    server.daemon_threads = True
    server.path, server.login = args.database, (args.user, args.password)
    print("listening on 127.0.0.1:%d" % args.port, flush=True)
    server.serve_forever()


if __name__ == "__main__":
    main()
