#!/usr/bin/env python3
"""Stand-in for the 78K0 board and its serial monitor, which is a device: it serves the monitor
on a pseudo-terminal linked at PATH, which the program opens as its serial port.

    python3 stubs/board.py PATH

It keeps a 64 KiB memory image and takes commands ending in CR: an empty line (prompt),
dump ADDR COUNT, wr ADDR VAL, load, flash, jmp ADDR and x. It runs no 78K0 code. Answers other
than dumps and the prompt are short Japanese messages in Shift-JIS, full-width characters only.
"""
import os
import signal
import sys
import time
import tty

PROMPT = b'\r\n> '
FULL_WIDTH = str.maketrans('0123456789ABCDEF', '０１２３４５６７８９ＡＢＣＤＥＦ')


def message(text):
    return b'\r\n' + text.translate(FULL_WIDTH).encode('shift_jis')


class Board:
    def __init__(self, write):
        self.write = write
        self.memory = bytearray(0x10000)
        self.line = b''
        self.begin('command')

    def begin(self, mode):
        """Enters a mode; load and flash count their records and blocks afresh."""
        self.mode, self.record = mode, None
        self.stored = self.records = 0
        self.bad = None
        self.block = 0x2000

    def take(self, data):
        for byte in data:
            c = bytes([byte])
            if self.mode == 'command':
                if c == b'\r':
                    line, self.line = self.line.decode('ascii', 'replace').strip(), b''
                    print('command:', repr(line), flush=True)
                    self.command(line.split())
                elif c == b'\n':
                    print('stray LF ignored', flush=True)
                else:
                    self.line += c
            elif c == b':':
                self.record = ''
            elif self.record is not None:
                self.record += c.decode('latin-1')
                self.check_record()

    def command(self, words):
        name, args = (words[0].lower(), words[1:]) if words else ('', [])
        try:
            numbers = [int(a, 16) for a in args]
        except ValueError:
            numbers = None
        if name == '' and not args:
            self.write(PROMPT)
        elif name == 'dump' and numbers and len(numbers) == 2:
            start, count = numbers
            lines = []
            for at in range(start, start + count, 16):
                row = [self.memory[a & 0xFFFF] for a in range(at, min(at + 16, start + count))]
                lines.append('%04X  %s' % (at & 0xFFFF, ' '.join('%02X' % b for b in row)))
            self.write(b'\r\n' + '\r\n'.join(lines).encode('ascii') + PROMPT)
        elif name == 'wr' and numbers and len(numbers) == 2:
            self.memory[numbers[0] & 0xFFFF] = numbers[1] & 0xFF
            self.write(PROMPT)
        elif name in ('load', 'flash') and not args:
            self.begin(name)
        elif name == 'jmp' and numbers and len(numbers) == 1:
            self.write(message('%04X番地から実行します' % numbers[0]) + PROMPT)
        elif name == 'x' and not args:
            self.write(message('停止しました') + PROMPT)
        else:
            self.write(message('コマンドエラー') + PROMPT)

    def check_record(self):
        """Takes the record once its length field says that all of it has come."""
        text = self.record
        try:
            if len(text) < 2 or len(text) < 10 + 2 * int(text[:2], 16):
                return
            data = bytes.fromhex(text)
        except ValueError:
            data = None
        self.record = None
        self.records += 1
        if data is None or sum(data) & 0xFF:
            print('bad record', self.records, flush=True)
            self.bad = self.bad or self.records
            return
        address, kind, payload = data[1] << 8 | data[2], data[3], data[4:-1]
        if kind == 0:
            for i, b in enumerate(payload):
                self.memory[(address + i) & 0xFFFF] = b
            self.stored += len(payload)
        elif kind == 1 and self.mode == 'load':
            self.mode = 'command'
            if self.bad:
                self.write(message('%d番目のレコードが不正です' % self.bad) + PROMPT)
            else:
                self.write(message('%dバイト書込みました' % self.stored) + PROMPT)
        elif kind == 1:
            time.sleep(0.2)  # programming a block takes the board a moment
            print('block %04X closed' % self.block, flush=True)
            self.write(message('%04Xブロック書込完了' % self.block))
            self.block += 0x400
            if self.block == 0x4000:
                self.mode = 'command'
                self.write(PROMPT)


def main(path):
    master, slave = os.openpty()
    tty.setraw(slave)
    if os.path.lexists(path):
        os.remove(path)
    os.symlink(os.ttyname(slave), path)
    print('board on', path, flush=True)
    signal.signal(signal.SIGTERM, lambda *_: sys.exit(0))
    board = Board(lambda data: os.write(master, data))
    try:
        while True:
            board.take(os.read(master, 4096))
    finally:
        os.remove(path)


if __name__ == '__main__':
    main(sys.argv[1])
