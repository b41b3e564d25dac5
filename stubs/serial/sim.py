#!/usr/bin/env python3
"""Stand-ins for the program's serial devices, written from this program's calls (Powerbase.vb, PBPro.vb,
PitBase.vb, ScorpiusIF.vb, LapTower.vb, Lights.vb, BitHandling.vb): each device opens a pseudo-terminal,
links its slave as /dev/ttyUSBn (or any path) and speaks the protocol as that code reads and writes it.
Usage: sim.py [--no-auto] [--lap S] DEVICE[=N|=PATH] ...   DEVICE: c7042 pbpro pitpro c7030 scorpius laptower arduino
Without --no-auto, handsets 1 and 2 drive steadily (Scorpius: handset 1, and car 1 passes sensor 1 every 5 s);
pit hits come from `pit N` only. Each lap's length varies by about 0.5%, so laps at steady power differ by a
few hundredths of a second.
Commands on stdin, sent to every device or to one when prefixed by its name: see HELP."""
import os, sys, tty, time, select, threading, random, struct, signal

HELP = """h N L [B [S [F]]]  handset N level L (0-63; Scorpius 0-255 throttle, brake B, switch S, byte6 F;
                 C7042: B 1 brake, S 1 lane change); h N off
lap N            car N crosses the line now          power on|off   track power (C7042)
b BUTTON         C7042: start right up enter left down (pressed 0.3 s); PB Pro: start stop
tc N             PB Pro track call: car 1-6, 7/8 general, 0 clears
pit N            pit lane hit for car N              loc S N        car N passes locator sensor S
sw N             Scorpius switch toggle              quit"""
LOCK = threading.RLock()
AUTO = True
LAP = 4.0  # seconds per lap at full power (63)


def crc8(data):
    c = 0
    for b in data:
        c ^= b
        for _ in range(8):
            c = ((c << 1) ^ 0x07) & 0xFF if c & 0x80 else c << 1
    return c


class Port:
    """pty master; the slave is linked at `link`. `up` is True while the program has the slave open."""
    def __init__(self, link):
        self.m, s = os.openpty()
        tty.setraw(s)
        self.slave = os.ttyname(s)
        os.close(s)
        os.set_blocking(self.m, False)
        if os.path.islink(link):
            os.unlink(link)
        os.symlink(self.slave, link)
        self.link, self.up = link, False

    def read(self, timeout):
        if not select.select([self.m], [], [], timeout)[0]:
            self.up = True
            return b''
        try:
            d = os.read(self.m, 4096)
            self.up = True
            return d
        except BlockingIOError:
            return b''
        except OSError:  # EIO: no process has the slave open
            self.up = False
            time.sleep(0.02)
            return b''

    def write(self, data):
        end = time.time() + 0.05
        while data and self.up and time.time() < end:
            try:
                data = data[os.write(self.m, data):]
            except BlockingIOError:
                time.sleep(0.001)
            except OSError:
                return


class Cars:
    """Six cars; speed follows power (0-63), a lap when the distance passes 1.0, give or take about 0.5%."""
    def __init__(self):
        self.dist, self.last, self.t = [0.0] * 7, [0] * 7, time.monotonic()

    def advance(self, powers, now):
        dt, self.t, laps = min(0.5, now - self.t), now, []
        for k in range(1, 7):
            v = powers[k] / 63 / LAP
            self.dist[k] += v * dt
            if self.dist[k] >= 1.0:
                self.dist[k] -= 1.0
                laps.append((now - self.dist[k] / v, k))
                self.dist[k] -= random.gauss(0, 0.005)  # the next lap's length varies a little
        return sorted(laps)


class Device:
    period = 0.005

    def __init__(self, name, link):
        self.name, self.port, self.buf, self.hand = name, Port(link), b'', {}
        self.say('%s -> %s' % (link, self.port.slave))

    def say(self, text):
        print('%s: %s' % (self.name, text), flush=True)

    def run(self):
        while True:
            d = self.port.read(self.period)
            with LOCK:
                if d:
                    self.buf += d
                    self.feed()
                self.tick(time.monotonic())

    def feed(self):
        pass

    def tick(self, now):
        pass

    def command(self, w):
        if w[0] == 'h' and len(w) >= 3:
            if w[2] == 'off':
                self.hand.pop(int(w[1]), None)
            else:
                self.hand[int(w[1])] = [int(x) for x in w[2:6]]
            return True
        return False


class C7042(Device):
    """Answers each 9-byte packet with the 15-byte report."""
    BUTTONS = ['start', 'right', 'up', 'enter', 'left', 'down']

    def __init__(self, name, link):
        super().__init__(name, link)
        self.cars, self.queue, self.power, self.t0, self.running = Cars(), [], True, time.monotonic(), True
        self.pressed, self.seen, self.drive = {}, {}, [0] * 7
        if AUTO:
            self.hand = {1: [40], 2: [34]}

    def feed(self):
        while len(self.buf) >= 9:
            p = self.buf[:9]
            if p[0] in (0xFF, 0xBF) and crc8(p[:8]) == p[8]:
                self.buf = self.buf[9:]
                self.packet(p)
            else:
                self.buf = self.buf[1:]

    def show(self, key, text):
        if self.seen.get(key) != text:
            self.seen[key] = text
            self.say(text)

    def packet(self, p):
        now, drive = time.monotonic(), self.drive
        if p[0] == 0xBF:
            self.show('aux', 'aux packet: analog %d, aux transmit %d, aux bytes %s' % (p[7] >> 7, p[7] >> 6 & 1, bytes(x ^ 0xFF for x in p[1:7]).hex(' ')))
        elif p[7] & 0xC0 == 0x40:
            self.say('ID packet for car %d' % ((p[7] & 0x3F).bit_length()))
        else:
            drive = [0] + [(x ^ 0xFF) & 0x3F if not (x ^ 0xFF) & 0x80 else 0 for x in p[1:7]]
            self.show('led', 'car LEDs %s' % format(p[7] & 0x3F, '06b')[::-1])
            run = p[7] & 0xC0 == 0x80
            if not (run and self.running):
                self.t0 = now
            if run != self.running:
                self.say('timer %s' % ('running' if run else 'stopped and reset'))
            self.running = run
        for t, k in self.cars.advance(self.drive if self.power else [0] * 7, now):
            if self.running:
                self.queue.append((t, k))
        self.drive = drive
        self.reply(now)

    def reply(self, now):
        r = bytearray(15)
        r[0] = self.power | sum(1 << k for k in self.hand if 1 <= k <= 6)
        for k in range(1, 7):
            h = self.hand.get(k, [0]) + [0, 0]
            r[k] = (h[0] & 0xFF | bool(h[1]) << 7 | bool(h[2]) << 6) ^ 0xFF
        r[7] = min(255, 10 + sum(self.drive)) if self.power else 0
        if self.queue:
            t, k = self.queue.pop(0)
            r[8] = k * 8
            self.say('lap car %d at %.3f s' % (k, t - self.t0))
        else:
            t = now
        r[9:13] = struct.pack('<i', int(max(0, t - self.t0) / 6.4e-6) if self.running else 0)
        r[13] = 0xFF & ~sum(1 << i for i, b in enumerate(self.BUTTONS) if self.pressed.get(b, 0) > now)
        r[14] = crc8(r[:14])
        self.port.write(bytes(r))

    def command(self, w):
        if w[0] == 'b' and len(w) > 1 and w[1] in self.BUTTONS:
            self.pressed[w[1]] = time.monotonic() + 0.3
        elif w[0] == 'power' and len(w) > 1:
            self.power = w[1] == 'on'
        elif w[0] == 'lap' and len(w) > 1:
            self.queue.append((time.monotonic(), int(w[1])))
        else:
            return super().command(w)
        return True


def status_frame(status, tc, records):
    """A2 01 02 status tc + six 6-byte records (flags, Int32 LE ms, handset byte)."""
    f = bytearray([0xA2, 0x01, 0x02, status, tc])
    for flags, ms, hand in records:
        f += struct.pack('<BiB', flags, ms, hand)
    return bytes(f)


class PBPro(Device):
    """Status packets every 100 ms; the base drives the race state and obeys the host's commands."""
    STATES = {0: 'free practice', 5: 'starting', 4: 'running', 9: 'ended'}

    def __init__(self, name, link):
        super().__init__(name, link)
        self.cars, self.state, self.call, self.next = Cars(), 0, 0, 0
        self.t0 = self.green = time.monotonic()
        self.laps, self.maps, self.enabled, self.pace, self.scale = {}, {}, {k: True for k in range(1, 7)}, {}, {}
        if AUTO:
            self.hand = {1: [40], 2: [34]}

    def set_state(self, s, now):
        self.state = s
        if s in (0, 4):
            self.t0 = now
        self.green = now + (5 * 0.75 + random.uniform(1, 3) if s == 5 else 10)
        self.say('race state %d (%s)' % (s, self.STATES[s]))

    def power(self, k):
        if not self.enabled[k] or self.call or self.state not in (0, 4):
            return 0
        if k in self.pace:
            return self.pace[k] & 0x3F
        lvl = self.hand.get(k, [0])[0] & 0x3F
        if k in self.maps:
            lvl = self.maps[k][min(15, round(lvl * 13 / 63))]
        return lvl * self.scale.get(k, 1)

    def tick(self, now):
        for t, k in self.cars.advance([0] + [self.power(k) for k in range(1, 7)], now):
            self.laps[k] = max(1, int((t - self.t0) * 1000))
            self.say('lap car %d at %.3f s' % (k, self.laps[k] / 1000))
        if self.state == 5 and now >= self.green:
            self.set_state(4, now)
        if self.state == 9 and now >= self.green:
            self.set_state(0, now)
        if now >= self.next:
            self.next = max(self.next + 0.1, now - 0.1)
            tc = {7: 0x40, 8: 0x80}.get(self.call, 0)
            recs = [(2 if self.call == k else 0, self.laps.pop(k, 0), self.hand.get(k, [0])[0] & 0xFF) for k in range(1, 7)]
            self.port.write(status_frame(self.state, tc, recs))

    def feed(self):
        while self.buf:
            b = self.buf[0]
            n = 3 if b >> 4 == 0xB else 6 if b == 0xC0 else 19 if b >> 4 == 0xC else 1
            if len(self.buf) < n:
                return
            p, self.buf = self.buf[:n], self.buf[n:]
            if n > 1:
                self.host(p, b & 0xF, time.monotonic())

    def host(self, p, k, now):
        c, v = p[1], p[2]
        if p[0] == 0xC0:
            self.say('race config: type %d, flags %s, time %02x %02x' % (c, format(p[3], '08b'), p[4], p[5]))
        elif p[0] >> 4 == 0xC:
            self.maps[k] = list(p[3:19])
            self.say('throttle map car %d: %s' % (k, ' '.join(map(str, p[3:19]))))
        elif k == 0 and c == 1:
            self.say('host: start race')
            if self.state == 0:
                self.set_state(5, now)
        elif k == 0 and c == 2:
            self.say('host: stop race')
            if self.state in (5, 4):
                self.set_state(9, now)
        elif k == 0 and c in (3, 4):
            self.say('host: %s' % ('pause' if c == 3 else 'resume'))
            self.call = 7 if c == 3 and not self.call else 0 if c == 4 else self.call
        elif k == 0 and c == 0x0A:
            e = bytearray(191)
            for car, m in self.maps.items():
                e[94 + (car - 1) * 16:110 + (car - 1) * 16] = bytes(m)
            self.port.write(b'\x53\xCA' + bytes(e))
        elif k == 0:
            self.say('host: setting %02x = %02x' % (c, v))
        elif c == 0x0E:
            self.enabled[k] = v == 0
            self.say('car %d %s' % (k, 'enabled' if v == 0 else 'disabled'))
        elif c == 0x0B:
            if v & 0x80:
                self.pace[k] = 0
            else:
                self.pace.pop(k, None)
            self.say('car %d pace car %s' % (k, 'on' if v & 0x80 else 'off'))
        elif c == 0x0F:
            if k in self.pace:
                self.pace[k] = v
        elif c == 0x05:
            self.scale[k] = {0: 1, 1: 0.5, 2: 0.75, 3: 0.88}.get(v & 7, 1)
            self.say('car %d throttle config %s' % (k, format(v, '08b')))

    def command(self, w):
        now = time.monotonic()
        if w[0] == 'b' and len(w) > 1 and w[1] == 'start':
            self.set_state({0: 5, 9: 0}.get(self.state, self.state), now)
        elif w[0] == 'b' and len(w) > 1 and w[1] == 'stop':
            if self.state in (5, 4):
                self.set_state(9, now)
        elif w[0] == 'tc' and len(w) > 1:
            self.call = int(w[1])
        elif w[0] == 'lap' and len(w) > 1:
            self.laps[int(w[1])] = max(1, int((now - self.t0) * 1000))
        else:
            return super().command(w)
        return True


class Pit(Device):
    """Pit-Pro: one-byte car hits out, one-byte light commands in. C7030: status frames with a time for a hit."""
    def __init__(self, name, link, c7030):
        super().__init__(name, link)
        self.c7030, self.hits, self.next, self.due, self.t0 = c7030, [], 0, None, time.monotonic()
        self.lights, self.main = {k: '...' for k in range(1, 7)}, 'red off, green off'

    def feed(self):
        for b in self.buf:
            k, flash = b & 7, ['off', 'slow', 'medium', 'fast'][b >> 6]
            if k == 0:
                self.main = 'red %s, green %s, flash %s' % ('on' if b & 8 else 'off', 'on' if b & 16 else 'off', flash)
            else:
                self.lights[k] = ''.join('X' if b & m else '.' for m in (32, 16, 8)) + ('' if flash == 'off' else '~' + flash)
        self.buf = b''
        self.due = time.monotonic() + 0.02

    def tick(self, now):
        if self.due and now >= self.due:
            self.due = None
            self.say('lights: ' + ' '.join('%d[%s]' % kv for kv in self.lights.items()) + '; main ' + self.main)
        if not self.c7030:
            for k in self.hits:
                self.port.write(bytes([k]))
            self.hits = []
        elif now >= self.next:
            self.next = max(self.next + 0.1, now - 0.1)
            ms = max(1, int((now - self.t0) * 1000))
            self.port.write(status_frame(0, 0, [(0, ms if k in self.hits else 0, 0) for k in range(1, 7)]))
            self.hits = []

    def command(self, w):
        if w[0] == 'pit' and len(w) > 1:
            self.hits.append(int(w[1]))
            self.say('pit hit car %s' % w[1])
            return True
        return False


class Scorpius(Device):
    """After 'Z' and the 'E' 'S' 'P' 'C' set-up: throttle frames ('S' 'T') or locator frames ('L')."""
    def __init__(self, name, link):
        super().__init__(name, link)
        self.mode, self.next, self.once, self.auto = None, 0, {}, 0
        if AUTO:
            self.hand = {1: [128, 0, 0, 0]}

    def feed(self):
        while self.buf:
            if self.buf[0] == 0x5A:
                self.mode, self.buf = None, self.buf[1:]
                self.say('reset')
            elif self.buf[0] == 0x45:
                if len(self.buf) < 8:
                    return
                p, self.buf = self.buf[:8], self.buf[8:]
                self.mode = 'locator' if (p[5], p[7]) == (8, 55) else 'throttle' if p[5] == 10 else None
                self.say('set-up %s: port %d, ident %d -> %s' % (p.hex(' '), p[5], p[7], self.mode or 'unknown'))
                if self.mode == 'throttle':
                    self.say('throttle channel %d' % (p[7] - 27))
            else:
                self.buf = self.buf[1:]

    def tick(self, now):
        if self.mode == 'throttle' and now >= self.next:
            self.next = now + 0.05
            for k, v in self.hand.items():
                v = (v + [0, 0, 0])[:4]
                f = self.once.pop(k, v[3])
                self.port.write(b'ST' + bytes([k % 100, k // 100, v[0] & 255, v[1] & 255, v[2] & 255, 0, f & 255, 0]))
        if self.mode == 'locator' and AUTO and now >= self.auto:
            self.auto = now + 5
            self.command(['loc', '1', '1'])

    def command(self, w):
        if w[0] == 'loc' and len(w) > 2 and self.mode == 'locator':
            # The host parses only while more than 8 bytes wait, so 8 filler bytes follow each frame.
            self.port.write(bytes([0x4C, int(w[1]), int(w[2])]) + bytes(13))
            self.say('car %s at sensor %s' % (w[2], w[1]))
        elif w[0] == 'sw' and len(w) > 1:
            self.once[int(w[1])] = 2
        else:
            return super().command(w)
        return True


class LapTower(Device):
    def feed(self):
        while len(self.buf) >= 5:
            if self.buf[:2] != b'\xA2\x01' or self.buf[2] not in (1, 2):
                self.buf = self.buf[1:]
                continue
            n = 5 if self.buf[2] == 1 else 41
            if len(self.buf) < n:
                return
            f, self.buf = self.buf[:n], self.buf[n:]
            times = [struct.unpack_from('<I', f, 6 + k * 6)[0] for k in range(6)] if n == 41 else []
            if n == 5:
                self.say({5: 'start race', 9: 'end race'}.get(f[3], 'frame %s' % f.hex(' ')))
            elif any(times):
                self.say('%s lap: ' % ('race' if f[3] == 4 else 'practice') + ', '.join('car %d %.3f s' % (k + 1, t / 1000) for k, t in enumerate(times) if t))
            else:
                self.say({0: 'free practice', 4: 'run race'}.get(f[3], 'frame %s' % f.hex(' ')))


class Arduino(Device):
    def feed(self):
        for b in self.buf:
            self.say('lights %02X: ' % b + ' '.join(n if b >> i & 1 else '.' * len(n) for i, n in enumerate(['G1', 'R1', 'R2', 'R3', 'R4', 'R5', 'A1', 'A2'])))
        self.buf = b''


KINDS = {'c7042': C7042, 'pbpro': PBPro, 'pitpro': lambda n, l: Pit(n, l, False), 'c7030': lambda n, l: Pit(n, l, True),
         'scorpius': Scorpius, 'laptower': LapTower, 'arduino': Arduino}


def main(args):
    global AUTO, LAP
    devs, used = [], set()
    while args and args[0].startswith('--'):
        a = args.pop(0)
        if a == '--no-auto':
            AUTO = False
        elif a == '--lap':
            LAP = float(args.pop(0))
    if not args or any(a.split('=')[0] not in KINDS for a in args):
        sys.exit(__doc__ + '\n' + HELP)
    for a in args:
        kind, _, where = a.partition('=')
        if not where or where.isdigit():
            n = int(where) if where else 0
            while not where and (n in used or (os.path.exists('/dev/ttyUSB%d' % n) and not os.path.islink('/dev/ttyUSB%d' % n))):
                n += 1
            used.add(n)
            where = '/dev/ttyUSB%d' % n
        name = kind if sum(b.split('=')[0] == kind for b in args) == 1 else '%s@%s' % (kind, os.path.basename(where))
        devs.append(KINDS[kind](name, where))

    def stop(*_):
        for d in devs:
            if os.path.islink(d.port.link):
                os.unlink(d.port.link)
        os._exit(0)
    signal.signal(signal.SIGTERM, stop)
    signal.signal(signal.SIGINT, stop)
    signal.signal(signal.SIGHUP, stop)
    for d in devs:
        threading.Thread(target=d.run, daemon=True).start()
    print('ready', flush=True)
    for line in sys.stdin:
        w = line.lower().split()
        if not w:
            continue
        if w[0] == 'quit':
            stop()
        to = [d for d in devs if d.name == w[0] or d.name.split('@')[0] == w[0]]
        if to:
            w = w[1:]
        try:
            with LOCK:
                if w and not [d for d in to or devs if d.command(w)]:
                    print(HELP, flush=True)
        except (ValueError, IndexError):
            print(HELP, flush=True)
    if sys.stdin.isatty():
        stop()
    while True:  # stdin closed (background run): serve until a signal
        signal.pause()


if __name__ == '__main__':
    main(sys.argv[1:])
