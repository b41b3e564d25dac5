#!/usr/bin/env python3
"""Simulated Bluetooth throttle: a stand-in device, written from what BluetoothThrottle.vb writes and reads.

Listens on a loopback TCP port (the InTheHand.Net stand-in connects there for the serial-port service) and
registers "address name port" in the file named by VALRELIO_BLUETOOTH (default ~/.valrelio-bluetooth).
The address defaults to 0011 and the name's CRC-32: throttles started with different names are two devices.
Host commands: FF 08 p start streaming (p taken as ms between frames), FF 00 poll (reply FF T B),
FF 06 recalibrate, FF 03 name.. 00 rename, FF 07 t idle timeout, FF 02 count duration pause buzzer.
Stream frames: FF T B C, C = CRC-8 (polynomial 7) of T, B. T: bits 0-5 throttle, bit 6 lane change,
bit 7 brake button; B: bits 0-5 brake level, bit 6 clear = brake level is real, bit 7 switch.
Stdin: t N (throttle 0-63), b N (brake 0-63), l 0|1 (lane change), k 0|1 (brake button),
s 0|1 (switch), x N (one stream frame with throttle N and a wrong CRC), q (quit).
"""
import argparse, fcntl, os, select, socket, sys, threading, time, zlib

state = {"t": 0, "b": 10, "l": 0, "k": 0, "s": 0, "bad": None}


def crc8(data):
    c = 0
    for byte in data:
        c ^= byte
        for _ in range(8):
            c = ((c << 1) ^ 7) & 0xFF if c & 0x80 else (c << 1) & 0xFF
    return c


def levels(throttle=None):
    t = (state["t"] if throttle is None else throttle) | state["l"] << 6 | state["k"] << 7
    return bytes([t, state["b"] | state["s"] << 7])


def register(path, address, name, port):
    with open(path + ".lock", "w") as lock:
        fcntl.flock(lock, fcntl.LOCK_EX)
        lines = open(path).read().splitlines() if os.path.exists(path) else []
        lines = [l for l in lines if l.split()[:1] != [address]] + ["%s %s %d" % (address, name, port)]
        with open(path + ".tmp", "w") as f:
            f.write("\n".join(lines) + "\n")
        os.replace(path + ".tmp", path)


def serve(conn, args):
    buf, stream, period, next_frame, talked = bytearray(), False, 0.01, 0.0, False
    while True:
        wait = max(0.0, next_frame - time.monotonic()) if stream else 0.5
        if select.select([conn], [], [], wait)[0]:
            data = conn.recv(256)
            if not data:
                break
            if not talked:
                print("host connected", flush=True)
                talked = True
            buf += data
        while buf:
            if buf[0] != 0xFF:
                del buf[0]
                continue
            if len(buf) < 2:
                break
            cmd, size = buf[1], {0: 2, 8: 3, 6: 2, 7: 3, 2: 5}.get(buf[1])
            if cmd == 3:
                size = buf.find(0, 2) + 1 or None
            if size is None:
                if cmd == 3:
                    break
                print("unknown command %02X" % cmd, flush=True)
                del buf[0:2]
                continue
            if len(buf) < size:
                break
            p = bytes(buf[2:size])
            del buf[0:size]
            if cmd == 0:
                conn.sendall(b"\xff" + levels())
            elif cmd == 8 and not stream and not args.poll:
                stream, period, next_frame = True, max(p[0], 1) / 1000.0, time.monotonic()
                print("streaming every %d ms" % max(p[0], 1), flush=True)
            elif cmd == 6:
                print("recalibrate", flush=True)
            elif cmd == 3:
                args.name = p[:-1].decode("latin-1")
                register(args.file, args.address, args.name, args.port)
                print("renamed to %s" % args.name, flush=True)
            elif cmd == 7:
                print("timeout %d" % p[0], flush=True)
            elif cmd == 2:
                print("buzzer count %d duration %d pause %d" % tuple(p), flush=True)
        if stream and time.monotonic() >= next_frame:
            bad, state["bad"] = state["bad"], None
            frame = levels(bad)
            conn.sendall(b"\xff" + frame + bytes([crc8(frame) ^ (0xFF if bad is not None else 0)]))
            next_frame += period
    if talked:
        print("host disconnected", flush=True)


def listen(server, args):
    while True:
        conn, _ = server.accept()
        try:
            serve(conn, args)
        except OSError:
            print("host disconnected", flush=True)
        conn.close()


def main():
    ap = argparse.ArgumentParser(description="Simulated Bluetooth throttle")
    ap.add_argument("--address", help="12 hex digits; 0011... shows as a throttle (default: from the name)")
    ap.add_argument("--name", default="Throttle-Pro")
    ap.add_argument("--port", type=int, default=0, help="loopback port (0: any free one)")
    ap.add_argument("--poll", action="store_true", help="answer polls only, never stream")
    ap.add_argument("--file", default=os.environ.get("VALRELIO_BLUETOOTH") or os.path.expanduser("~/.valrelio-bluetooth"))
    args = ap.parse_args()
    args.address = (args.address or "0011%08X" % zlib.crc32(args.name.encode())).replace(":", "").upper()
    server = socket.socket()
    server.setsockopt(socket.SOL_SOCKET, socket.SO_REUSEADDR, 1)
    server.bind(("127.0.0.1", args.port))
    server.listen(8)
    args.port = server.getsockname()[1]
    register(args.file, args.address, args.name, args.port)
    print("listening on 127.0.0.1:%d as %s %s (device file %s)" % (args.port, args.address, args.name, args.file), flush=True)
    threading.Thread(target=listen, args=(server, args), daemon=True).start()
    for line in sys.stdin:
        f = line.split()
        try:
            if f[0] == "q":
                break
            n = int(f[1])
            if f[0] in ("t", "b") and 0 <= n <= 63 or f[0] in ("l", "k", "s") and n in (0, 1):
                state[f[0]] = n
            elif f[0] == "x" and 0 <= n <= 63:
                state["bad"] = n
            else:
                raise ValueError
        except (IndexError, ValueError):
            print("t N, b N (0-63); l, k, s 0|1; x N; q", flush=True)
    else:
        threading.Event().wait()


if __name__ == "__main__":
    try:
        main()
    except KeyboardInterrupt:
        pass
