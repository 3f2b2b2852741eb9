#!/usr/bin/python3
# Stand-in for the Modbus TCP device that 020 ModBus and 035 MDC3G poll: a slave on 127.0.0.1 run by Debian's
# python3-pymodbus, its coils, discrete inputs, holding and input registers seeded from a file that is read again
# whenever it changes, so a run or a test sets what the device reports. Addresses not in the file get the
# "illegal data address" exception reply. With --unit N only unit N answers (requests to others get no reply).
#   usage: modbus_slave.py <seed file> [--port 5020] [--unit N]
# Seed file, one item a line (a line starting with "#" is a comment), the value is the rest of the line:
#   coil|input <address> <0|1> [<0|1> ...]                 bits from <address> on
#   holding|inputreg <address> word <n> [<n> ...]          16-bit words
#   holding|inputreg <address> dword|float|double[:ORDER] <number>
#   holding|inputreg <address> string[:ORDER] <text>       NUL-terminated, two characters a register
# ORDER names the bytes sent for each group of len(ORDER) bytes, A being the first (most significant) byte of the
# big-endian value: float:ABCD is big-endian, float:DCBA little-endian, double:GHEFCDAB words low first,
# string:BA low byte first. Default: big-endian (string: high byte first).
import argparse
import os
import struct

from pymodbus.datastore import ModbusServerContext, ModbusSlaveContext, ModbusSparseDataBlock
from pymodbus.server import StartTcpServer

TABLES = {"coil": "c", "input": "d", "holding": "h", "inputreg": "i"}


def register_words(kind, text):
    kind, _, order = kind.partition(":")
    if kind == "word":
        return [int(v, 0) & 0xFFFF for v in text.split()]
    if kind == "string":
        data = text.encode("latin-1") + b"\0"
    elif kind == "dword":
        data = struct.pack(">I", int(text, 0) & 0xFFFFFFFF)
    else:
        data = struct.pack({"float": ">f", "double": ">d"}[kind], float(text))
    if len(data) % 2:
        data += b"\0"
    if order:
        size = len(order)
        data += b"\0" * (-len(data) % size)
        data = bytes(data[i + ord(c) - ord("A")] for i in range(0, len(data), size) for c in order)
    return [data[i] << 8 | data[i + 1] for i in range(0, len(data), 2)]


def load(path):
    tables = {key: {} for key in TABLES.values()}
    with open(path, encoding="utf-8") as seed:
        for line in seed:
            line = line.strip()
            if not line or line.startswith("#"):
                continue
            table, address, rest = line.split(None, 2)
            address = int(address, 0)
            if table in ("coil", "input"):
                values = [v != "0" for v in rest.split()]
            else:
                kind, _, text = rest.partition(" ")
                values = register_words(kind, text)
            for offset, value in enumerate(values):
                tables[TABLES[table]][address + offset] = value
    return tables


class SeededContext(ModbusSlaveContext):
    """The four tables of the seed file, loaded again when the file's time stamp changes."""

    def __init__(self, path):
        super().__init__(zero_mode=True)
        self.path = path
        self.stamp = None
        self.reload()

    def reload(self):
        stamp = os.stat(self.path).st_mtime_ns
        if stamp != self.stamp:
            for key, values in load(self.path).items():
                self.store[key] = ModbusSparseDataBlock(values)
            self.stamp = stamp

    def validate(self, fc_as_hex, address, count=1):
        self.reload()
        return super().validate(fc_as_hex, address, count)


def main():
    parser = argparse.ArgumentParser(description="Modbus TCP slave seeded from a file")
    parser.add_argument("seed")
    parser.add_argument("--port", type=int, default=5020)
    parser.add_argument("--unit", type=int)
    args = parser.parse_args()
    slave = SeededContext(args.seed)
    context = ModbusServerContext(slaves={args.unit: slave}, single=False) if args.unit is not None \
        else ModbusServerContext(slaves=slave, single=True)
    StartTcpServer(context=context, address=("127.0.0.1", args.port))


if __name__ == "__main__":
    main()
