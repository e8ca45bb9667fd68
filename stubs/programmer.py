#!/usr/bin/env python3
"""Stand-in for the chip-card programmer board (an Arduino with a socket for
I2C EEPROM cards). This is a test double, NOT the real device or its firmware.

Run:  python3 stubs/programmer.py [--port N] [--card FILE] [--eeprom FILE] [--flash FILE]

It opens a pseudo-terminal and links <PROCAP_PORTS>/COM<N> to its slave side
(PROCAP_PORTS defaults to <tempdir>/procap_ports, --port to 3), then prints
"COM<N> -> /dev/pts/X" once ready. The link is removed on exit/SIGTERM/SIGINT.
Files (defaults in the ports folder): carte<N>.bin = card in the socket (absent
means no card, its size is the card size), eeprom<N>.bin = board EEPROM (1024
bytes), flash<N>.bin = MCU flash (32768 bytes); the last two are created 0xFF.

Application protocol (ASCII, decimal fixed-width numbers, mem is C or E):
  V -> "Lect. V1.0"          S<mem> -> 5 digits size, or B (no card)
  W<mem><addr:5><count:2><data> -> A ok, B no card, C out of range, D failed
  R<mem><addr:5><count:5> -> count raw bytes, or B / C
The pair 0x30 0x20 (STK_GET_SYNC, CRC_EOP) enters an STK500v1 bootloader mode,
enough for avrdude -c arduino / stk500v1 / avrisp -p m328p. It goes back to
application mode on STK_LEAVE_PROGMODE or after 2 s without input.
"""
import argparse
import atexit
import os
import select
import signal
import sys
import tempfile
import time
import tty

VERSION = b"Lect. V1.0"
EEPROM_SIZE, FLASH_SIZE = 1024, 32768
SIGNATURE = b"\x1e\x95\x0f"  # ATmega328P
IDLE_RESET = 2.0             # seconds without input: drop partial input, leave bootloader
INSYNC, OK, NOSYNC, UNKNOWN, EOP = 0x14, 0x10, 0x15, 0x12, 0x20
# STK500v1 command -> number of argument bytes (0x45 and 0x64 are variable)
STK_ARGS = {0x30: 0, 0x31: 0, 0x40: 2, 0x41: 1, 0x42: 20, 0x50: 0, 0x51: 0,
            0x52: 0, 0x53: 0, 0x55: 2, 0x56: 4, 0x74: 3, 0x75: 0}
STK_PARAMS = {0x80: 2, 0x81: 4, 0x82: 4}  # HW_VER, SW_MAJOR, SW_MINOR; others 3


def ensure_file(path, size):
    if not os.path.exists(path):
        with open(path, "wb") as f:
            f.write(b"\xff" * size)


def read_at(path, addr, count):
    with open(path, "rb") as f:
        f.seek(addr)
        data = f.read(count)
    return data + b"\xff" * (count - len(data))


def write_at(path, addr, data):
    with open(path, "r+b") as f:
        f.seek(addr)
        f.write(data)
        f.flush()
        os.fsync(f.fileno())


class Board:
    def __init__(self, card, eeprom, flash):
        self.card, self.eeprom, self.flash = card, eeprom, flash
        ensure_file(eeprom, EEPROM_SIZE)
        ensure_file(flash, FLASH_SIZE)
        self.buf = bytearray()
        self.boot = False
        self.addr = 0  # bootloader byte address

    def feed(self, data):
        """Add received bytes, return the answer bytes for complete commands."""
        self.buf += data
        out = bytearray()
        while self.buf:
            used = (self.boot_step if self.boot else self.app_step)(out)
            if not used:
                break  # incomplete command: wait for more bytes
            del self.buf[:used]
        return bytes(out)

    def idle(self):
        self.buf.clear()
        self.boot = False

    # ---- application mode -------------------------------------------------
    def memory(self, mem):
        """(path, size) of memory C or E, or None when no card is inserted."""
        if mem == "E":
            ensure_file(self.eeprom, EEPROM_SIZE)
            return self.eeprom, EEPROM_SIZE
        try:
            st = os.stat(self.card)
        except OSError:
            return None
        return (self.card, st.st_size) if os.path.isfile(self.card) else None

    def app_step(self, out):
        b = self.buf
        cmd = chr(b[0])
        if cmd == "V":
            out += VERSION
            return 1
        if b[0] == 0x30:  # STK_GET_SYNC + CRC_EOP: enter the bootloader
            if len(b) < 2:
                return 0
            if b[1] != EOP:
                return 1
            self.boot = True
            out += bytes([INSYNC, OK])
            return 2
        need = {"S": 2, "W": 9, "R": 12}.get(cmd)
        if need is None:
            return 1  # ignore stray byte
        if len(b) < 2:
            return 0
        if b[1] not in b"CE":
            return 1
        if len(b) < need:
            return 0
        if need > 2 and not bytes(b[2:need]).isdigit():
            return 1
        mem = self.memory(chr(b[1]))
        if cmd == "S":
            out += b"B" if mem is None else b"%05d" % mem[1]
            return 2
        addr = int(b[2:7])
        if cmd == "R":
            count = int(b[7:12])
            if mem is None:
                out += b"B"
            elif addr + count > mem[1]:
                out += b"C"
            else:
                out += read_at(mem[0], addr, count)
            return 12
        count = int(b[7:9])  # "W"
        if len(b) < 9 + count:
            return 0
        out += self.app_write(mem, addr, bytes(b[9:9 + count]))
        return 9 + count

    def app_write(self, mem, addr, data):
        if mem is None:
            return b"B"
        path, size = mem
        if not 1 <= len(data) <= 70 or addr + len(data) > size:
            return b"C"
        try:  # root ignores permissions: honour the file mode bits too
            if not (os.stat(path).st_mode & 0o200 and os.access(path, os.W_OK)):
                return b"D"
            write_at(path, addr, data)
        except OSError:
            return b"D"
        return b"A"

    # ---- bootloader mode (STK500v1) ---------------------------------------
    def boot_step(self, out):
        b = self.buf
        cmd = b[0]
        if cmd in (0x45, 0x64) and len(b) < 3:
            return 0
        if cmd == 0x45:  # SET_DEVICE_EXT: count byte n, then n-1 bytes
            nargs = max(b[1], 1)
        elif cmd == 0x64:  # PROG_PAGE: size hi, size lo, memtype, data
            nargs = 3 + (b[1] << 8 | b[2])
        else:
            nargs = STK_ARGS.get(cmd, 0)
        if len(b) < nargs + 2:
            return 0
        if b[nargs + 1] != EOP:
            out.append(NOSYNC)
            return nargs + 1
        if cmd not in STK_ARGS and cmd not in (0x45, 0x64):
            out.append(UNKNOWN)
            return 2
        a = bytes(b[1:nargs + 1])
        out.append(INSYNC)
        if cmd == 0x31:  # GET_SIGN_ON
            out += b"AVR STK"
        elif cmd == 0x41:  # GET_PARAMETER
            out.append(STK_PARAMS.get(a[0], 3))
        elif cmd == 0x51:  # LEAVE_PROGMODE
            self.boot = False
        elif cmd == 0x52:  # CHIP_ERASE
            self.erase()
        elif cmd == 0x55:  # LOAD_ADDRESS (word address, little-endian)
            self.addr = (a[0] | a[1] << 8) * 2
        elif cmd == 0x56:  # UNIVERSAL
            out.append(self.universal(a))
        elif cmd == 0x64:  # PROG_PAGE
            self.page(a[2], a[3:])
        elif cmd == 0x74:  # READ_PAGE
            out += self.page(a[2], a[0] << 8 | a[1])
        elif cmd == 0x75:  # READ_SIGN
            out += SIGNATURE
        out.append(OK)
        return nargs + 2

    def erase(self):
        ensure_file(self.flash, FLASH_SIZE)
        write_at(self.flash, 0, b"\xff" * FLASH_SIZE)

    def universal(self, a):
        if a[0] == 0xAC and a[1] == 0x80:  # chip erase
            self.erase()
            return 0
        if a[0] == 0x30:  # read signature byte
            return SIGNATURE[a[2] % 3]
        if a[0] in (0x50, 0x58):  # fuse / lock reads
            return 0xFF
        return 0

    def page(self, memtype, data):
        """Write data (bytes) or read data (a count) at the loaded address."""
        path, size = {ord("F"): (self.flash, FLASH_SIZE),
                      ord("E"): (self.eeprom, EEPROM_SIZE)}.get(memtype, (None, 0))
        if path is None or self.addr >= size:
            return b"\xff" * data if isinstance(data, int) else b""
        ensure_file(path, size)
        if isinstance(data, int):
            return read_at(path, self.addr, min(data, size - self.addr)).ljust(data, b"\xff")
        write_at(path, self.addr, data[:size - self.addr])
        return b""


def main():
    ports = os.environ.get("PROCAP_PORTS") or os.path.join(tempfile.gettempdir(), "procap_ports")
    ap = argparse.ArgumentParser(description="Stand-in for the card programmer board.")
    ap.add_argument("--port", type=int, default=3)
    ap.add_argument("--card")
    ap.add_argument("--eeprom")
    ap.add_argument("--flash")
    args = ap.parse_args()
    os.makedirs(ports, exist_ok=True)
    n = args.port
    board = Board(args.card or os.path.join(ports, "carte%d.bin" % n),
                  args.eeprom or os.path.join(ports, "eeprom%d.bin" % n),
                  args.flash or os.path.join(ports, "flash%d.bin" % n))

    master, slave = os.openpty()  # slave stays open all run: master never sees EIO
    tty.setraw(slave)
    slave_name = os.ttyname(slave)
    os.set_blocking(master, False)
    link = os.path.join(ports, "COM%d" % n)

    def unlink():
        try:
            if os.readlink(link) == slave_name:
                os.unlink(link)
        except OSError:
            pass

    atexit.register(unlink)
    for sig in (signal.SIGTERM, signal.SIGINT):
        signal.signal(sig, lambda *_: sys.exit(0))
    tmp = os.path.join(ports, ".link%d.%d" % (n, os.getpid()))  # never "COM*"
    os.symlink(slave_name, tmp)
    os.replace(tmp, link)  # atomically replaces a stale link
    print("COM%d -> %s" % (n, slave_name), flush=True)

    pending = bytearray()
    last = time.monotonic()
    while True:
        busy = board.boot or board.buf
        timeout = max(0.0, last + IDLE_RESET - time.monotonic()) if busy else None
        r, w, _ = select.select([master], [master] if pending else [], [], timeout)
        if r:
            try:
                data = os.read(master, 4096)
            except BlockingIOError:
                data = b""
            if data:
                last = time.monotonic()
                pending += board.feed(data)
        elif busy and time.monotonic() - last >= IDLE_RESET:
            board.idle()
        if pending:
            try:
                del pending[:os.write(master, pending)]
            except BlockingIOError:
                pass


if __name__ == "__main__":
    main()
