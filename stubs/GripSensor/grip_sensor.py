#!/usr/bin/python3
# Stand-in for the wireless grip-force sensor that 019 LanleRio reads on a serial port (a device: not rebuilt). It
# opens a pseudo-terminal, links its slave as the first free /dev/ttyUSB<N> (or the name given with --link), prints
# that name and speaks the sensor's protocol as 019's code uses it, until killed:
#   - a command "C<5 digits>M<5 digits>V<5 digits>E" + CR is answered by "R<same>M<same>V<value>E" + CR. Command 26
#     reads register M (the sensor info: the value given in the data file, else 00000); the others answer with the V
#     they were sent: 2 sets the force unit (V 00001 N, 00002 kgf, 00000 lbf), 1 the mode (V 00001: streaming, any
#     other: quiet), 11 is zero set (the force sent last counts as zero from then on), any other changes nothing.
#   - in the streaming mode (the mode it starts in) one A-line every --interval milliseconds (default 100):
#     "A" + force code + " " + RPM + CR, 12 characters, the force code being 32768 + force / 10 in the set unit,
#     each number 5 digits.
#   usage: grip_sensor.py <data file> [--link /dev/ttyUSB7] [--interval 100]
# Data file, one item a line (a line starting with "#" is a comment):
#   <force in N> <RPM>       a pair sent as one A-line; the pairs go out in turn, and the file is read again after
#                            its last pair, so each pass sends what the file holds then
#   M<5 digits>=<5 digits>   a register that command 26 reads (read again on every command)
import argparse
import os
import re
import select
import signal
import sys
import time
import tty

UNITS = {"00001": 1.0, "00002": 1 / 9.80665, "00000": 1 / 4.44822}


def read_data(path):
    pairs, registers = [], {}
    with open(path) as data:
        for line in data:
            line = line.strip()
            if line.startswith("M") and "=" in line:
                name, value = line.split("=", 1)
                registers[name.strip()[1:]] = value.strip()
            elif line and not line.startswith("#"):
                force, rpm = line.replace(",", " ").split()[:2]
                pairs.append((float(force), int(rpm)))
    return pairs, registers


def main():
    parser = argparse.ArgumentParser()
    parser.add_argument("data")
    parser.add_argument("--link")
    parser.add_argument("--interval", type=int, default=100)
    args = parser.parse_args()
    master, slave = os.openpty()
    tty.setraw(slave)
    os.set_blocking(master, False)
    link = args.link or next(n for n in ("/dev/ttyUSB%d" % i for i in range(100)) if not os.path.lexists(n))
    os.symlink(os.ttyname(slave), link)
    signal.signal(signal.SIGTERM, lambda *_: sys.exit(0))
    print(link, flush=True)
    try:
        serve(master, args)
    finally:
        os.remove(link)


def serve(master, args):
    received, pairs, force = b"", [], 0.0
    streaming, unit, zero = True, UNITS["00001"], 0.0
    due = time.monotonic()
    while True:
        if select.select([master], [], [], max(0.0, due - time.monotonic()))[0]:
            received += os.read(master, 1024)
            *lines, received = received.split(b"\r")
            for line in lines:
                command = re.fullmatch(r"C(\d{5})M(\d{5})V(\d{5})E", line.decode("ascii", "replace").strip())
                if not command:
                    continue
                code, register, value = command.groups()
                if code == "00026":
                    value = read_data(args.data)[1].get(register, "00000")
                elif code == "00002" and value in UNITS:
                    unit = UNITS[value]
                elif code == "00001":
                    streaming = value == "00001"
                elif code == "00011":
                    zero = force
                send(master, "R%sM%sV%sE" % (code, register, value))
        if time.monotonic() >= due:
            due += args.interval / 1000
            if not pairs:
                pairs = read_data(args.data)[0]
            if streaming and pairs:
                force, rpm = pairs.pop(0)
                send(master, "A%05d %05d" % (32768 + round((force - zero) * unit / 10), rpm))


def send(master, line):
    try:
        os.write(master, line.encode("ascii") + b"\r")
    except BlockingIOError:
        pass  # nobody reads the port: the line is lost, as on a serial line


if __name__ == "__main__":
    main()
