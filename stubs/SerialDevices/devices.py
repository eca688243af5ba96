#!/usr/bin/env python3
"""Stand-in for the RS485 devices of the machine (Modbus RTU slaves): Delta DTC temperature controllers,
ST03D/ST06D weighing units, NT60 stepper drives, RS485 encoders and EPV proportional valves.

Usage: devices.py [--until-eof] PORT=KIND:SLAVE[,KIND:SLAVE...] [PORT=...]
  --until-eof: stop when standard input closes (for a parent process such as the tests).
  KIND is dtc, st03d, st06d, nt60, enc or epv. For each PORT, socat makes a pseudo-terminal pair: the
  program opens PORT, the devices answer on PORT.dev. Slaves on one port share the line; a slave given
  two kinds answers the registers of both. Functions 3 (read holding registers) and 6 (write register).
Under Mono the program needs MONO_CONFIG from mono-config.sh (SerialPort.Open sets DTR/RTS, which a
pseudo-terminal refuses). Register maps: the comments of each class below and of RS485.vb, ST03D.vb,
ST06D.vb, NT60_Modbus.vb and Encoder_EPV.vb.
"""
import os, select, signal, subprocess, sys, termios, time, tty


def crc16(data):
    crc = 0xFFFF
    for b in data:
        crc ^= b
        for _ in range(8):
            crc = (crc >> 1) ^ 0xA001 if crc & 1 else crc >> 1
    return bytes([crc & 0xFF, crc >> 8])


def words32(v):
    v &= 0xFFFFFFFF
    return [v >> 16, v & 0xFFFF]


def s32(hi, lo):
    v = (hi << 16) | lo
    return v - (1 << 32) if v & 0x80000000 else v


class Regs:
    """Plain register file: reads give the stored value (0 if never set), writes store."""
    def __init__(self, regs=()):
        self.regs = dict(regs)

    def read(self, reg):
        return self.regs.get(reg, 0)

    def write(self, reg, value):
        self.regs[reg] = value


class Dtc(Regs):
    """DTC: 4096 PV (25.3 C, in tenths), 4097 SV, 4114 output, 4118 offset, 4132/4133 alarm band,
    4138 output lamps (OUT1), 4139 CT current, 4142 status (RUN), 4151/4152 output limits, 4153 CT alarm."""
    def __init__(self):
        super().__init__({4096: 253, 4097: 300, 4114: 500, 4118: 0, 4132: 50, 4133: 50, 4138: 0x40,
                          4139: 12, 4142: 0x01, 4151: 1000, 4152: 0, 4153: 0})


class St03d(Regs):
    """ST03D: 32-bit measured value at 0-1 (high word first)."""
    def __init__(self):
        super().__init__(dict(zip((0, 1), words32(1234))))


class St06d(Regs):
    """ST06D: six 32-bit channel values at 0-11, channel n = 100 * (n + 1)."""
    def __init__(self):
        super().__init__({r: w for n in range(6) for r, w in zip((2 * n, 2 * n + 1), words32(100 * (n + 1)))})


class Encoder(Regs):
    """Single-turn encoder, 1024 counts: register 0 (and &H19) turns at 2048 counts/s, CW up, CCW down;
    write 8 := 1 makes the present position zero, 9 := 0/1 sets CW/CCW."""
    def __init__(self):
        super().__init__()
        self.t0, self.offset, self.dir = time.monotonic(), 0, 0

    def count(self):
        c = int((time.monotonic() - self.t0) * 2048)
        return ((-c if self.dir else c) - self.offset) % 1024

    def read(self, reg):
        return self.count() if reg in (0, 0x19) else super().read(reg)

    def write(self, reg, value):
        if reg == 8 and value == 1:
            self.offset = (self.offset + self.count()) % 1024
        elif reg == 9:
            self.dir = value & 1
        super().write(reg, value)


class Epv(Regs):
    """EPV valve: register 0 pressure set point, read back as the pressure; write 3 := 1 zeroes it."""
    def write(self, reg, value):
        if reg == 3 and value == 1:
            self.regs[0] = 0
        super().write(reg, value)


class Nt60(Regs):
    """NT60 drive (map in NT60_Modbus.vb): 0 status, 1 alarm, 2 bus voltage 0.1 V, 3-4 command pos,
    5-6 actual pos, 7-8 encoder pos, 9-10 speed; &H20 command 1 servo on, 2 off, 3 jog+, 4 jog-, 5 stop,
    6 home, 7 save; &H21-22 jog speed. Homing runs towards 0 at the home high speed (&H49-4A)."""
    def __init__(self):
        super().__init__({2: 240})
        self.pos, self.vel, self.servo, self.homing, self.home_ok, self.t = 0.0, 0.0, False, False, False, time.monotonic()

    def step(self):
        now = time.monotonic(); dt, self.t = now - self.t, now
        if self.homing:
            v = max(abs(s32(self.regs.get(0x49, 0), self.regs.get(0x4A, 0))), 1000)
            if abs(self.pos) <= v * dt:
                self.pos, self.vel, self.homing, self.home_ok = 0.0, 0.0, False, True
            else:
                self.vel = -v if self.pos > 0 else v
        self.pos += self.vel * dt

    def read(self, reg):
        self.step()
        if reg == 0:
            moving = self.vel != 0
            return (self.servo | (not moving) << 1 | self.home_ok << 5 | moving << 6 | self.homing << 7
                    | (self.vel > 0 and not self.homing) << 8 | (self.vel < 0 and not self.homing) << 9)
        if 3 <= reg <= 10:
            p = int(round(self.pos))
            return words32((p, p, p, int(self.vel))[(reg - 3) // 2])[(reg - 3) % 2]
        return super().read(reg)

    def write(self, reg, value):
        self.step(); super().write(reg, value)
        if reg != 0x20:
            return
        if value in (1, 2):
            self.servo = value == 1
            if not self.servo:
                self.vel, self.homing = 0.0, False
        elif value in (3, 4) and self.servo:
            v = abs(s32(self.regs.get(0x21, 0), self.regs.get(0x22, 0)))
            self.vel, self.homing = (v if value == 3 else -v), False
        elif value == 5:
            self.vel, self.homing = 0.0, False
        elif value == 6 and self.servo:
            self.homing, self.home_ok = True, False


KINDS = {'dtc': Dtc, 'st03d': St03d, 'st06d': St06d, 'nt60': Nt60, 'enc': Encoder, 'epv': Epv}


class Line:
    """One RS485 line: the device end of a socat pty pair and the slaves on it."""
    def __init__(self, port, spec):
        self.slaves, self.buf = {}, b''
        for item in spec.split(','):
            kind, slave = item.split(':')
            self.slaves.setdefault(int(slave), []).append(KINDS[kind]())
        for p in (port, port + '.dev'):
            if os.path.lexists(p):
                os.unlink(p)
        self.socat = subprocess.Popen(['socat', 'pty,raw,echo=0,link=' + port, 'pty,raw,echo=0,link=' + port + '.dev'])
        while not os.path.exists(port + '.dev'):
            time.sleep(0.02)
        self.fd = os.open(port + '.dev', os.O_RDWR | os.O_NOCTTY)
        tty.setraw(self.fd)

    def device(self, slave, reg):
        devs = self.slaves.get(slave, [])
        return next((d for d in devs if reg in d.regs or not isinstance(d, (Dtc, St03d, St06d))), devs[0] if devs else None)

    def feed(self, data):
        self.buf += data
        while len(self.buf) >= 8:
            frame = self.buf[:8]
            if crc16(frame[:6]) != frame[6:]:
                self.buf = self.buf[1:]
                continue
            self.buf = self.buf[8:]
            slave, fun, reg, val = frame[0], frame[1], frame[2] << 8 | frame[3], frame[4] << 8 | frame[5]
            if not self.device(slave, reg):
                continue
            if fun == 3:
                body = bytes([slave, 3, 2 * val]) + b''.join(
                    (self.device(slave, reg + i).read(reg + i) & 0xFFFF).to_bytes(2, 'big') for i in range(val))
            elif fun == 6:
                self.device(slave, reg).write(reg, val)
                body = frame[:6]
            else:
                body = bytes([slave, fun | 0x80, 1])
            os.write(self.fd, body + crc16(body))


def main(args):
    eof = args[:1] == ['--until-eof']
    lines = [Line(*a.split('=', 1)) for a in args[eof:]]
    stop = lambda *_: (_ for _ in ()).throw(SystemExit)
    signal.signal(signal.SIGTERM, stop)
    print('ready', flush=True)
    try:
        while True:
            ready, _, _ = select.select([l.fd for l in lines] + [0] * eof, [], [], 1)
            if 0 in ready and not os.read(0, 256):
                break
            for l in lines:
                if l.fd in ready:
                    l.feed(os.read(l.fd, 256))
    except (SystemExit, KeyboardInterrupt):
        pass
    finally:
        for l in lines:
            l.socat.terminate(); l.socat.wait()


if __name__ == '__main__':
    main(sys.argv[1:])
